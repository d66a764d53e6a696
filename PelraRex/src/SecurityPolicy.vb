Imports System.Net
Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' Installed process-wide by Main, so every web request here accepts a server certificate only when
''' the platform reports problem code zero.
''' </summary>
Public Class SecurityPolicy
    Implements ICertificatePolicy

    Public Function CheckValidationResult(ByVal srvPoint As ServicePoint, _
           ByVal certificate As X509Certificate, _
           ByVal request As WebRequest, _
           ByVal certificateProblem As Integer) As Boolean _
           Implements ICertificatePolicy.CheckValidationResult
        ' i.e there were no certificate errors.
        Return certificateProblem = 0

    End Function

End Class
