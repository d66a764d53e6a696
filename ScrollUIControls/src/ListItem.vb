Imports ResourceControl.Management

''' <summary>
''' Base of the rows a KineticListBox holds. Location is the row's top on the list's surface.
''' </summary>
Public MustInherit Class ListItem
    Implements IListItem, IDrawable

    ''' <summary>
    ''' Holds the state a KineticListBox keeps for each row and leaves the drawing and touch
    ''' handling to subclasses. When a row is added, the list sets Parent and Index and calls Init.
    ''' Each time it restacks, it sets Location, Width and ParentHeight and adds up the rows'
    ''' Heights. When ContentChanged is raised, the list calls Update and restacks every row. Mouse
    ''' calls carry y relative to the row's top, and only rows whose Visible is true get Paint.
    ''' </summary>
    Public Event ContentChanged(ByVal sender As IListItem, ByVal c As Object) Implements IListItem.ContentChanged

    ''' <summary>
    ''' _parentHeight is the list's Height as last passed in by PlaceItems, and Visible compares
    ''' against it.
    ''' </summary>
    Private _location, _index, _parentHeight As Integer
    Private _selected As Boolean
    Private _parent As KineticListBox
    Private _size As Size

    Public Property Location() As Integer Implements IListItem.Location
        Get
            Return _location
        End Get
        Set(ByVal value As Integer)
            _location = value
        End Set
    End Property

    Public Property Index() As Integer Implements IListItem.Index
        Get
            Return _index
        End Get
        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property

    Public Property Selected() As Boolean Implements IListItem.Selected
        Get
            Return _selected
        End Get
        Set(ByVal value As Boolean)
            _selected = value
        End Set
    End Property

    Public Property Parent() As KineticListBox Implements IListItem.Parent
        Get
            Return _parent
        End Get
        Set(ByVal value As KineticListBox)
            _parent = value
        End Set
    End Property

    ''' <summary>
    ''' True when any part of the row lies between the list's top and its height.
    ''' </summary>
    Public ReadOnly Property Visible() As Boolean Implements IListItem.Visible
        Get
            ' A row with Location -30 and Height 40 gives 10 > 0, so it still paints while partly
            ' scrolled above the top; a row whose Location equals the list's height is skipped.
            Return Location + Height > 0 AndAlso Location < _parentHeight
        End Get
    End Property

    Public WriteOnly Property ParentHeight() As Integer Implements IListItem.ParentHeight
        Set(ByVal value As Integer)
            _parentHeight = value
        End Set
    End Property

    Public Property Size() As Size Implements IDrawable.Size
        Get
            Return _size
        End Get
        Set(ByVal value As Size)
            _size = value
        End Set
    End Property

    Public Property Width() As Integer Implements IDrawable.Width
        Get
            Return _size.Width
        End Get
        Set(ByVal value As Integer)
            _size.Width = value
        End Set
    End Property

    Public Property Height() As Integer Implements IDrawable.Height
        Get
            Return _size.Height
        End Get
        Set(ByVal value As Integer)
            ' Init or Update must set this, because PlaceItems adds Height to find the next row's
            ' top; a height of zero puts the next row over this one.
            _size.Height = value
        End Set
    End Property

    Public MustOverride Sub Init(ByVal r As ResourceManager) Implements IListItem.Init
    Public MustOverride Sub Update(ByVal r As ResourceManager) Implements IListItem.Update
    Public MustOverride Sub Paint(ByVal g As Graphics, ByVal r As ResourceManager) Implements IDrawable.Paint
    Public MustOverride Sub MouseDown(ByVal x As Integer, ByVal y As Integer) Implements IListItem.MouseDown
    Public MustOverride Sub MouseMove(ByVal x As Integer, ByVal y As Integer) Implements IListItem.MouseMove
    Public MustOverride Sub MouseUp() Implements IListItem.MouseUp
End Class
