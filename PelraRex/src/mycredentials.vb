' Holds one user name and password in shared fields and stores them in the XML file at
' SETTINGSFILE. The password is passed through Crypto.Encrypt on save and through Crypto.Decrypt
' on load. HasCredentials only checks that the file exists, not what it holds.
Imports System.IO
Imports System.Xml.Linq

Public Class MyCredentials

    Private Shared usr, pwd As String

    Public Shared Property UserName() As String
        Get
            Return usr
        End Get
        Set(ByVal value As String)
            usr = value
        End Set
    End Property

    Public Shared Property Password() As String
        Get
            Return pwd
        End Get
        Set(ByVal value As String)
            pwd = value
        End Set
    End Property

    Public Shared Sub Save()
        If Not Directory.Exists(Path.GetDirectoryName(SETTINGSFILE)) Then
            Directory.CreateDirectory(Path.GetDirectoryName(SETTINGSFILE))
        End If
        ' The old file is removed first. The new file has a credentials root with username and
        ' password children.
        DeleteCredentials()
        Dim myXML As XDocument = New XDocument()
        Dim X As XElement = New XElement("credentials")
        X.Add(New XElement("username", usr))
        X.Add(New XElement("password", Crypto.Encrypt(pwd)))
        myXML.Add(X)
        myXML.Save(SETTINGSFILE)
    End Sub

    Public Shared Function HasCredentials() As Boolean
        Return File.Exists(SETTINGSFILE)
    End Function

    Public Shared Sub DeleteCredentials()
        If File.Exists(SETTINGSFILE) Then
            File.Delete(SETTINGSFILE)
        End If
    End Sub

    ''' <summary>
    ''' Throws if the file is missing, and throws on .Value if either element is missing, so check
    ''' HasCredentials first.
    ''' </summary>
    Public Shared Sub LoadCredentials()
        Dim myXML = XDocument.Load(SETTINGSFILE)
        Dim root = myXML.Element("credentials")
        usr = root.Element("username").Value
        pwd = Crypto.Decrypt(root.Element("password").Value)
    End Sub
End Class
