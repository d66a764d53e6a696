' Stand-in for the account web API that the program reads (Constants.BASE), which cannot be reached
' here. It listens on 127.0.0.1 at the port given on its command line, checks basic credentials
' against the accounts of its data file (accounts.xml beside it, or the file given second) and
' answers the three XML calls from that account's records.
Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Public Module Server
    Public Const BASE_PATH As String = "/api/1.0/rest/pelrarex/"

    Sub Main(ByVal args() As String)
        Dim dataFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "accounts.xml")
        If args.Length > 1 Then dataFile = args(1)
        Dim listener As HttpListener = Start(CInt(args(0)), dataFile)
        Console.WriteLine("Listening on " & listener.Prefixes.First())
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Starts answering on a background thread; Stop the listener to end it.
    ''' </summary>
    Public Function Start(ByVal port As Integer, ByVal dataFile As String) As HttpListener
        Dim accounts As XElement = XDocument.Load(dataFile).Root
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & BASE_PATH)
        listener.Start()
        Dim worker As New Thread(Sub()
                                     While listener.IsListening
                                         Dim ctx As HttpListenerContext
                                         Try
                                             ctx = listener.GetContext()
                                         Catch ex As Exception When Not listener.IsListening
                                             Exit While
                                         End Try
                                         Answer(ctx, accounts)
                                     End While
                                 End Sub)
        worker.IsBackground = True
        worker.Start()
        Return listener
    End Function

    Private Sub Answer(ByVal ctx As HttpListenerContext, ByVal accounts As XElement)
        Dim account As XElement = FindAccount(ctx.Request.Headers("Authorization"), accounts)
        If account Is Nothing Then
            ctx.Response.StatusCode = 401
            ctx.Response.AddHeader("WWW-Authenticate", "Basic realm=""PelraRex""")
            ctx.Response.Close()
            Return
        End If
        Dim q As NameValueCollection = ctx.Request.QueryString
        Dim body As XElement
        Select Case ctx.Request.Url.AbsolutePath.Substring(BASE_PATH.Length)
            Case "sim_balance.xml"
                body = New XElement("dict", account.Element("balance").Elements())
            Case "call_history.xml"
                body = New XElement("calls", Filter(account.Element("calls").Elements("dict"), "start_timestamp", q))
            Case "top_up_history.xml"
                body = New XElement("topups", Filter(account.Element("topups").Elements("topup"), "on", q))
            Case Else
                ctx.Response.StatusCode = 404
                ctx.Response.Close()
                Return
        End Select
        Dim bytes() As Byte = Encoding.UTF8.GetBytes(New XDocument(body).ToString())
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    ''' <summary>
    ''' The account whose username and password the Basic authorization header carries, or Nothing.
    ''' </summary>
    Private Function FindAccount(ByVal header As String, ByVal accounts As XElement) As XElement
        If header Is Nothing OrElse Not header.StartsWith("Basic ") Then Return Nothing
        Dim pair() As String = Encoding.UTF8.GetString(Convert.FromBase64String(header.Substring(6))).Split(New Char() {":"c}, 2)
        If pair.Length < 2 Then Return Nothing
        Return accounts.Elements("account").FirstOrDefault(Function(a) a.@username = pair(0) AndAlso a.@password = pair(1))
    End Function

    ''' <summary>
    ''' Keeps the records whose date lies in [from_date, until_date), at most page_size of them, as
    ''' far as the query gives these. Dates in yyyy-MM-ddTHH:mm:ss order as text.
    ''' </summary>
    Private Function Filter(ByVal records As IEnumerable(Of XElement), ByVal dateField As String, ByVal q As NameValueCollection) As IEnumerable(Of XElement)
        If q("from_date") IsNot Nothing Then records = records.Where(Function(r) String.CompareOrdinal(r.Element(dateField).Value, q("from_date")) >= 0)
        If q("until_date") IsNot Nothing Then records = records.Where(Function(r) String.CompareOrdinal(r.Element(dateField).Value, q("until_date")) < 0)
        If q("page_size") IsNot Nothing Then records = records.Take(CInt(q("page_size")))
        Return records.ToList()
    End Function
End Module
