Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml.Linq

Public Class Helpers

    ''' <summary>
    ''' Looks up an image resource by name, adding "_h" when halfsize is set; a Nothing or empty
    ''' name, a missing resource or a non-image resource all give Nothing.
    ''' </summary>
    Public Shared Function GetIcon(ByVal nm As String, ByVal halfsize As Boolean) As Image
        If (nm Is Nothing OrElse nm = "") Then
            Return Nothing
        End If
        Try
            Dim str As String
            str = nm
            If (halfsize) Then
                str = str & "_h"
            End If
            Dim o As Object = My.Resources.Resources.ResourceManager.GetObject(str)
            Return CType(o, Image)
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Makes up to three GET attempts with the stored credentials; only a failed GetResponse counts
    ''' and loops again, while any received response ends the loop as the parsed document or, if the
    ''' body isn't valid XML, as Nothing without retrying.
    ''' </summary>
    Public Shared Function GetXML(ByVal url As String) As XDocument
        Dim attempts As Integer = 0
        While attempts < 3
            Dim request As HttpWebRequest = HttpWebRequest.Create(url)
            request.Method = "GET"
            request.UserAgent = "PelraRex App"

            request.Credentials = New System.Net.NetworkCredential(MyCredentials.UserName, MyCredentials.Password)

            Dim response As HttpWebResponse = Nothing

            Try
                Try
                    response = request.GetResponse()
                Catch ex As Exception
                    attempts += 1
                End Try


                If Not response Is Nothing Then
                    Dim s As String = ReadHttpResponse(response)

                    Try
                        Return XDocument.Parse(s)
                    Catch
                        Return Nothing
                    End Try
                End If

            Finally
                ' Also runs on the Return paths, so the response is closed before the parsed
                ' document leaves.
                If Not response Is Nothing Then response.Close()
            End Try
        End While
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads the whole body as UTF-8; the nested Finally blocks close the reader, then the stream,
    ''' even if reading throws.
    ''' </summary>
    Private Shared Function ReadHttpResponse(ByVal httpResponse As HttpWebResponse) As String
        Dim responseStream As Stream = httpResponse.GetResponseStream()
        Try
            Dim reader As StreamReader = Nothing
            Try
                reader = New StreamReader(responseStream, Encoding.UTF8)

                Dim returnValue As String = reader.ReadToEnd()

                Return returnValue
            Finally
                If Not reader Is Nothing Then reader.Close()
            End Try
        Finally
            If Not responseStream Is Nothing Then responseStream.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds the yyyy-MM-ddTHH:mm:ss form sent as query values, zero-padding each part, so 9:05
    ''' becomes T09:05:00.
    ''' </summary>
    Public Shared Function ConvertDate(ByVal inp As Date) As String
        Dim WS_date As String = ""
        WS_date &= inp.Year.ToString("0000") & "-" & inp.Month.ToString("00") & "-" & inp.Day.ToString("00")
        WS_date &= "T" & inp.Hour.ToString("00") & ":" & inp.Minute.ToString("00") & ":" & inp.Second.ToString("00")
        Return WS_date
    End Function

    ''' <summary>
    ''' Reads fixed character positions of that same layout without checking separators; Nothing,
    ''' short, non-numeric or impossible input gives the default Date.
    ''' </summary>
    Public Shared Function ConvertDate(ByVal inp As String) As Date
        Try
            Dim jaar As Integer = CInt(inp.Substring(0, 4))
            Dim maand As Integer = CInt(inp.Substring(5, 2))
            Dim dag As Integer = CInt(inp.Substring(8, 2))
            Dim uur As Integer = CInt(inp.Substring(11, 2))
            Dim min As Integer = CInt(inp.Substring(14, 2))
            Dim sec As Integer = CInt(inp.Substring(17, 2))
            Dim returnValue As New Date(jaar, maand, dag, uur, min, sec)
            Return returnValue
        Catch
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Turns seconds into minutes:seconds, e.g. 125 gives "2:05".
    ''' </summary>
    Public Shared Function GetDurationString(ByVal inp As Integer) As String
        Return (inp \ 60).ToString & ":" & (inp Mod 60).ToString("00")
    End Function

End Class
