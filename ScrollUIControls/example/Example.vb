''' <summary>
''' A window with a ScrollPanel holding more labels than fit: drag them to scroll.
''' </summary>
Module Example
    Sub Main()
        Dim frm As New Form With {.Text = "ScrollPanel example", .ClientSize = New Size(240, 320)}
        Dim pnl As New ScrollPanel With {.Dock = DockStyle.Fill}
        frm.Controls.Add(pnl)
        For i = 0 To 19
            pnl.AddControl(New Label With {.Text = "Label " & (i + 1), .BackColor = Color.LightSteelBlue, .Size = New Size(200, 30)}, New Point(20, 10 + i * 40))
        Next
        Application.Run(frm)
    End Sub
End Module
