' Contract for objects that paint themselves with a ResourceManager and have a size.
Imports ResourceControl.Management

Public Interface IDrawable
    Sub Paint(ByVal g As Graphics, ByVal r As ResourceManager)
    Property Size() As Size
    Property Width() As Integer
    Property Height() As Integer
End Interface
