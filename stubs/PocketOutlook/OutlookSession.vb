' Stand-in for Windows Mobile's Pocket Outlook (Microsoft.WindowsMobile.PocketOutlook), which does
' not exist off the phone. Only what the program calls is here: the address book is read from the
' XML file that the environment variable POCKETOUTLOOK_CONTACTS names, one <contact> element a
' contact, its fields as attributes. With no such setting the address book is empty.

Public Class OutlookSession
    Implements IDisposable
    Private ReadOnly _contacts As New ContactFolder

    ''' <summary>
    ''' The address book is read whole when the session opens, so there is nothing to release.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    Public ReadOnly Property Contacts() As ContactFolder
        Get
            Return _contacts
        End Get
    End Property
End Class

Public Class ContactFolder
    Private ReadOnly _items As New ContactCollection

    Public ReadOnly Property Items() As ContactCollection
        Get
            Return _items
        End Get
    End Property
End Class

Public Class ContactCollection
    Private ReadOnly list As New List(Of Contact)

    Friend Sub New()
        Dim file As String = Environment.GetEnvironmentVariable("POCKETOUTLOOK_CONTACTS")
        If String.IsNullOrEmpty(file) Then Return
        For Each c In XDocument.Load(file).Root.Elements("contact")
            list.Add(New Contact(c))
        Next
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return list.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As Contact
        Get
            Return list(index)
        End Get
    End Property
End Class

Public Class Contact
    Private ReadOnly data As XElement

    Friend Sub New(ByVal data As XElement)
        Me.data = data
    End Sub

    ''' <summary>
    ''' A field the file leaves out reads as an empty string, as on the phone.
    ''' </summary>
    Private Function Field(ByVal name As String) As String
        Dim a = data.Attribute(name)
        If a Is Nothing Then Return ""
        Return a.Value
    End Function

    Public ReadOnly Property FirstName() As String
        Get
            Return Field("FirstName")
        End Get
    End Property
    Public ReadOnly Property LastName() As String
        Get
            Return Field("LastName")
        End Get
    End Property
    Public ReadOnly Property MobileTelephoneNumber() As String
        Get
            Return Field("MobileTelephoneNumber")
        End Get
    End Property
    Public ReadOnly Property HomeTelephoneNumber() As String
        Get
            Return Field("HomeTelephoneNumber")
        End Get
    End Property
    Public ReadOnly Property Home2TelephoneNumber() As String
        Get
            Return Field("Home2TelephoneNumber")
        End Get
    End Property
    Public ReadOnly Property AssistantTelephoneNumber() As String
        Get
            Return Field("AssistantTelephoneNumber")
        End Get
    End Property
    Public ReadOnly Property Business2TelephoneNumber() As String
        Get
            Return Field("Business2TelephoneNumber")
        End Get
    End Property
    Public ReadOnly Property BusinessTelephoneNumber() As String
        Get
            Return Field("BusinessTelephoneNumber")
        End Get
    End Property
    Public ReadOnly Property CarTelephoneNumber() As String
        Get
            Return Field("CarTelephoneNumber")
        End Get
    End Property
    Public ReadOnly Property CompanyTelephoneNumber() As String
        Get
            Return Field("CompanyTelephoneNumber")
        End Get
    End Property
    Public ReadOnly Property RadioTelephoneNumber() As String
        Get
            Return Field("RadioTelephoneNumber")
        End Get
    End Property
End Class
