Imports System.Xml.Linq

''' <summary>
''' Static entry points: each builds a URL from Constants, fetches it through Helpers.GetXML and
''' maps the XML into result objects, returning Nothing when GetXML gives Nothing.
''' </summary>
Public Class APIMethods

    Public Shared Function GetBalance() As BalanceInfo
        Dim xml As XDocument = Helpers.GetXML(Constants.URL_BALANCE)
        If xml IsNot Nothing Then
            ' XDocument.Element only looks at the root, so the reply's root element must be named
            ' dict for sub_xml to be set.
            Dim sub_xml As XElement = xml.Element("dict")
            Dim bal As New BalanceInfo(sub_xml)
            Return bal
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Filters left at their defaults are left out of the query: a Date equal to Nothing (the
    ''' default Date value), and a page or page_size of -1 or less. Page 0 is still sent.
    ''' </summary>
    Public Shared Function GetCallHistory(Optional ByVal from_date As Date = Nothing, Optional ByVal until_date As Date = Nothing, Optional ByVal page As Integer = -1, Optional ByVal page_size As Integer = -1) As List(Of CallHistoryItem)
        Dim tmp As String = Constants.URL_CALL_HISTORY
        'parameters
        Dim par As String = ""
        If from_date <> Nothing Then
            ' Each parameter is appended with a leading "&"; the first one is stripped once all
            ' are collected.
            par &= "&from_date=" & Helpers.ConvertDate(from_date)
        End If
        If until_date <> Nothing Then
            par &= "&until_date=" & Helpers.ConvertDate(until_date)
        End If
        If page > -1 Then
            par &= "&page=" & page.ToString
        End If
        If page_size > -1 Then
            par &= "&page_size=" & page_size.ToString
        End If

        If par <> "" Then
            ' Drops the first "&", so for example page=2 and page_size=50 give
            ' "?page=2&page_size=50" after the URL.
            tmp &= "?" & par.Substring(1)
        End If

        Dim xml As XDocument = Helpers.GetXML(tmp)
        If xml Is Nothing Then Return Nothing
        ' Every dict element at any depth becomes one item; the query is deferred, so constructor
        ' exceptions from malformed entries surface at ToList.
        Dim myList = From i In xml.Descendants("dict") _
            Select New CallHistoryItem(i)
        Return myList.ToList
    End Function

    ''' <summary>
    ''' Same filter and query-string rules as GetCallHistory, against the top-up URL and mapping
    ''' topup elements instead.
    ''' </summary>
    Public Shared Function GetTopUpHistory(Optional ByVal from_date As Date = Nothing, Optional ByVal until_date As Date = Nothing, Optional ByVal page As Integer = -1, Optional ByVal page_size As Integer = -1) As List(Of TopupItem)
        Dim tmp As String = Constants.URL_TOP_UP_HISTORY
        'parameters
        Dim par As String = ""
        If from_date <> Nothing Then
            par &= "&from_date=" & Helpers.ConvertDate(from_date)
        End If
        If until_date <> Nothing Then
            par &= "&until_date=" & Helpers.ConvertDate(until_date)
        End If
        If page > -1 Then
            par &= "&page=" & page.ToString
        End If
        If page_size > -1 Then
            par &= "&page_size=" & page_size.ToString
        End If

        If par <> "" Then
            tmp &= "?" & par.Substring(1)
        End If

        Dim xml As XDocument = Helpers.GetXML(tmp)
        If xml Is Nothing Then Return Nothing
        Dim myList = From i In xml.Descendants("topup") _
            Select New TopupItem(i)
        Return myList.ToList
    End Function

End Class

''' <summary>
''' Snapshot of the balance reply; the properties have public setters, but their values come from
''' the constructor.
''' </summary>
Public Class BalanceInfo

    Private valid As Boolean
    Private vdate As Date
    Private data As Int64
    Private credits As Single
    Private sms As Integer

    Sub New(ByVal elem As XElement)
        ' Invariant culture makes "." the decimal separator whatever the device locale.
        Me.Euros = Single.Parse(elem.Element("credits").Value, Globalization.CultureInfo.InvariantCulture)
        ' CBool accepts text such as "True"/"False" or a number; a missing element throws here.
        Me.IsValid = Not CBool(elem.Element("is_expired").Value)
        ' For an expired balance, sms, data and valid_until are not read and stay 0, 0 and the
        ' default Date.
        If Me.IsValid = True Then
            Me.AantSms = CInt(elem.Element("sms").Value)
            Me.DataBytes = CType(elem.Element("data").Value, Int64)
            ' Date.Parse follows the current culture, unlike the credits value above.
            Me.ValidityDate = Date.Parse(elem.Element("valid_until").Value)
        End If
    End Sub

    Property IsValid() As Boolean
        Get
            Return valid
        End Get
        Set(ByVal value As Boolean)
            valid = value
        End Set
    End Property
    Property ValidityDate As Date
        Get
            Return vdate
        End Get
        Set(ByVal value As Date)
            vdate = value
        End Set
    End Property
    Property DataBytes As Int64
        Get
            Return data
        End Get
        Set(ByVal value As Int64)
            data = value
        End Set
    End Property
    Property Euros As Single
        Get
            Return credits
        End Get
        Set(ByVal value As Single)
            credits = value
        End Set
    End Property
    Property AantSms As Integer
        Get
            Return sms
        End Get
        Set(ByVal value As Integer)
            sms = value
        End Set
    End Property
End Class

''' <summary>
''' Read-only entry of the call history, filled from one dict element; every element read must
''' exist, or the constructor throws.
''' </summary>
Public Class CallHistoryItem
    Enum Types
        SMS
        Voice
        MMS
        Data
    End Enum

    Sub New(ByVal elem As XElement)
        ' Flags are passed as data, voice, mms, sms, matching GetMyType's parameter order.
        _type = GetMyType(CBool(elem.Element("is_data").Value), CBool(elem.Element("is_voice").Value), CBool(elem.Element("is_mms").Value), CBool(elem.Element("is_sms").Value))
        _incoming = CBool(elem.Element("is_incoming").Value)
        _price = Single.Parse(elem.Element("price").Value, Globalization.CultureInfo.InvariantCulture)
        ' Malformed timestamps become the default Date instead of failing, through
        ' Helpers.ConvertDate.
        _starttime = Helpers.ConvertDate(elem.Element("start_timestamp").Value)
        _endtime = Helpers.ConvertDate(elem.Element("end_timestamp").Value)
        ' Val reads the leading number and gives 0 when there is none, e.g. "12abc" gives 12; its
        ' Double result is converted to Integer.
        _duration = Val(elem.Element("duration").Value)
        _bytes = Val(elem.Element("duration_connection").Value)
        ' Taken from the to element whatever the direction recorded in Incoming.
        _fromto = elem.Element("to").Value
    End Sub

    ''' <summary>
    ''' Picks one type by priority Data, Voice, MMS, SMS; with is_voice and is_sms both true the
    ''' result is Voice, and with no flag set it falls back to SMS.
    ''' </summary>
    Private Function GetMyType(ByVal IsData As Boolean, ByVal IsVoice As Boolean, ByVal IsMMS As Boolean, ByVal IsSMS As Boolean) As Types
        If IsData = True Then
            Return Types.Data
        ElseIf IsVoice = True Then
            Return Types.Voice
        ElseIf IsMMS = True Then
            Return Types.MMS
        ElseIf IsSMS = True Then
            Return Types.SMS
        Else
            Return Types.SMS
        End If
    End Function

    Private _type As Types
    Private _incoming As Boolean
    Private _price As Single
    Private _starttime As Date
    Private _endtime As Date
    Private _duration As Integer
    Private _bytes As Integer
    Private _fromto As String


    ReadOnly Property Type As Types
        Get
            Return _type
        End Get
    End Property
    ReadOnly Property Incoming As Boolean
        Get
            Return _incoming
        End Get
    End Property
    ReadOnly Property Price As Single
        Get
            Return _price
        End Get
    End Property
    ReadOnly Property StartTime As Date
        Get
            Return _starttime
        End Get
    End Property
    ReadOnly Property EndTime As Date
        Get
            Return _endtime
        End Get
    End Property
    ReadOnly Property Duration As Integer
        Get
            Return _duration
        End Get
    End Property
    ReadOnly Property Bytes As Integer
        Get
            Return _bytes
        End Get
    End Property
    ReadOnly Property FromOrTo As String
        Get
            Return _fromto
        End Get
    End Property
End Class

Public Class Constants
    ''' <summary>
    ''' When the environment variable is set it replaces the default base; the two-operand If
    ''' returns the first operand unless it is Nothing.
    ''' </summary>
    Private Shared ReadOnly BASE As String = If(Environment.GetEnvironmentVariable("PELRAREX_API_BASE"), "https://pelrarex.com/api/1.0/rest/pelrarex/")
    Private Shared ReadOnly FORMAT As String = ".xml"

    ''' <summary>
    ''' Shared initializers run in declaration order, so BASE and FORMAT must stay above the URLs
    ''' that concatenate them.
    ''' </summary>
    Public Shared ReadOnly URL_BALANCE As String = BASE & "sim_balance" & FORMAT
    Public Shared ReadOnly URL_CALL_HISTORY As String = BASE & "call_history" & FORMAT
    Public Shared ReadOnly URL_TOP_UP_HISTORY As String = BASE & "top_up_history" & FORMAT

    ''' <summary>
    ''' Custom .NET format strings for display; day and month names follow the current culture.
    ''' </summary>
    Public Shared ReadOnly DATEFORMAT As String = "ddd d MMMM yyyy"
    Public Shared ReadOnly DATETIMEFORMAT As String = "ddd d MMMM yyyy HH:mm"
    Public Shared ReadOnly TIMEFORMAT As String = "HH:mm"

    Public Shared ReadOnly APN As String = "web.be"
    Public Shared ReadOnly VOICEMAIL As String = "1933"

    Public Shared ReadOnly SETTINGSFILE As String = "\Application Data\PelraRex App\credentials.xml"
End Class


''' <summary>
''' One top-up record from a topup element; status and method take the text of their nested pretty
''' child, and a missing element throws NullReferenceException.
''' </summary>
Public Class TopupItem
    Sub New(ByVal elem As XElement)
        _status = elem.Element("status").Element("pretty").Value
        _method = elem.Element("method").Element("pretty").Value
        _amount = Single.Parse(elem.Element("amount").Value, Globalization.CultureInfo.InvariantCulture)
        ' The on timestamp goes through Helpers.ConvertDate, so malformed text yields the default
        ' Date.
        _date = Helpers.ConvertDate(elem.Element("on").Value)
    End Sub


    Private _status As String
    Private _date As Date
    Private _amount As Single
    Private _method As String

    ReadOnly Property Status As String
        Get
            Return _status
        End Get
    End Property
    ReadOnly Property Method As String
        Get
            Return _method
        End Get
    End Property
    ReadOnly Property Amount As Single
        Get
            Return _amount
        End Get
    End Property
    ReadOnly Property DateTime As Date
        Get
            Return _date
        End Get
    End Property
End Class
