''' <summary>
''' Installs the certificate policy, turns off Expect 100-continue, then runs Login as main form.
''' </summary>
Module Talnelin
    Sub Main()
        Net.ServicePointManager.CertificatePolicy = New SecurityPolicy
        Net.ServicePointManager.Expect100Continue = False

        Dim mainForm As Form = New Login

        Application.Run(mainForm)
    End Sub
End Module
