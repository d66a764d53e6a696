' Matches numbers from the call history against the phone numbers of Pocket Outlook contacts,
' building a shared list of number-and-name pairs. Load first collects the distinct call-history
' numbers. It then walks every contact and records at most one pair per contact, trying the
' contact's phone fields in a fixed order and comparing them with NumberComparator. The list is
' replaced on each Load and read through SimpleContacts.
Imports System.Collections.Generic
Imports Microsoft.WindowsMobile.PocketOutlook


Public Class SimpleContactStore

    Public Structure SimpleContact
        Dim number As String
        Dim name As String
    End Structure

    Private Shared dictionary As List(Of SimpleContact)

    ''' <summary>
    ''' Returns Nothing until Load has run. Otherwise it returns the stored list itself.
    ''' </summary>
    Public Shared ReadOnly Property SimpleContacts() As List(Of SimpleContact)
        Get
            Return dictionary
        End Get
    End Property

    Public Shared Sub Load(ByVal l As List(Of CallHistoryItem))
        dictionary = New List(Of SimpleContact)()
        Dim nums As New List(Of String)
        For Each c In l
            ' Duplicates are removed by exact string match only. Differently formatted copies of
            ' one number stay separate here, which doesn't change the later Contains result.
            If Not nums.Contains(c.FromOrTo) AndAlso c.FromOrTo <> APN Then
                nums.Add(c.FromOrTo)
            End If
        Next
        Dim ncomp As New NumberComparator()
        ' Contacts are read by index, from 0 to Count - 1, through this one session, which is
        ' disposed after the loop.
        Dim session = New OutlookSession()
        Dim j As Integer = session.Contacts.Items.Count()

        For i = 0 To j - 1
            Dim c = session.Contacts.Items(i)
            Dim sc As SimpleContact
            ' So much code duplication...
            ' mobiel
            Dim found As Boolean = GetSC(nums, ncomp, c.MobileTelephoneNumber, c, sc)
            If Not found Then
                found = GetSC(nums, ncomp, c.HomeTelephoneNumber, c, sc)
            End If
            If Not found Then
                found = GetSC(nums, ncomp, c.Home2TelephoneNumber, c, sc)
            End If

            If Not found Then
                found = GetSC(nums, ncomp, c.AssistantTelephoneNumber, c, sc)
            End If
            If Not found Then
                found = GetSC(nums, ncomp, c.Business2TelephoneNumber, c, sc)
            End If
            If Not found Then
                found = GetSC(nums, ncomp, c.BusinessTelephoneNumber, c, sc)
            End If
            If Not found Then
                found = GetSC(nums, ncomp, c.CarTelephoneNumber, c, sc)
            End If
            If Not found Then
                found = GetSC(nums, ncomp, c.CompanyTelephoneNumber, c, sc)
            End If
            If Not found Then
                found = GetSC(nums, ncomp, c.RadioTelephoneNumber, c, sc)
            End If
            If found Then
                ' The stored number is the contact's own formatting of it, not the call-history
                ' string it matched.
                dictionary.Add(sc)
            End If
        Next
        session.Dispose()
    End Sub

    ''' <summary>
    ''' Empty fields are skipped without a search. sc is written only on a match, and the name is
    ''' the first name, a space, then the last name.
    ''' </summary>
    Private Shared Function GetSC(ByVal numbers As List(Of String), ByVal comp As NumberComparator, ByVal no As String, ByVal co As Contact, ByRef sc As SimpleContact) As Boolean
        If no <> "" Then
            If numbers.Contains(no, comp) Then
                sc = New SimpleContact()
                sc.number = no
                sc.name = co.FirstName & " " & co.LastName
                Return True
            End If
        End If
        Return False
    End Function


End Class
