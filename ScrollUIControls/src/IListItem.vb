' Contract for an item of a KineticListBox: it holds its vertical location, index and selection
' state, takes mouse input and reports content changes through ContentChanged.
Imports ResourceControl.Management

Public Interface IListItem
    Event ContentChanged(ByVal sender As IListItem, ByVal c As Object)
    Property Location() As Integer
    Property Index() As Integer
    Property Selected() As Boolean
    Property Parent() As KineticListBox
    ReadOnly Property Visible() As Boolean
    WriteOnly Property ParentHeight() As Integer
    Sub Init(ByVal r As ResourceManager)
    Sub Update(ByVal r As ResourceManager)
    Sub MouseDown(ByVal x As Integer, ByVal y As Integer)
    Sub MouseMove(ByVal x As Integer, ByVal y As Integer)
    Sub MouseUp()
End Interface
