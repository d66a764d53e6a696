<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatePicker
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtFrom = New PelraRex.NiceTextbox
        Me.txtUntil = New PelraRex.NiceTextbox
        Me.btnOk = New PelraRex.ImageButton
        Me.cal = New System.Windows.Forms.MonthCalendar
        Me.SuspendLayout()
        '
        'txtFrom
        '
        Me.txtFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFrom.Halfsize = False
        Me.txtFrom.Info = Nothing
        Me.txtFrom.IsPwd = False
        Me.txtFrom.Location = New System.Drawing.Point(10, 10)
        Me.txtFrom.LongestText = Nothing
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(460, 40)
        '
        'txtUntil
        '
        Me.txtUntil.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUntil.Halfsize = False
        Me.txtUntil.Info = Nothing
        Me.txtUntil.IsPwd = False
        Me.txtUntil.Location = New System.Drawing.Point(10, 49)
        Me.txtUntil.LongestText = Nothing
        Me.txtUntil.Name = "txtUntil"
        Me.txtUntil.Size = New System.Drawing.Size(460, 40)
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Disabled = "buttonokdisab"
        Me.btnOk.Halfsize = False
        Me.btnOk.Location = New System.Drawing.Point(167, 349)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Normal = "buttonok"
        Me.btnOk.Pressed = "buttonokpressed"
        Me.btnOk.Size = New System.Drawing.Size(146, 38)
        Me.btnOk.TabIndex = 10
        Me.btnOk.Text = "ImageButton1"
        '
        'cal
        '
        Me.cal.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cal.Font = New System.Drawing.Font("Tahoma", 7.5!, System.Drawing.FontStyle.Regular)
        Me.cal.Location = New System.Drawing.Point(105, 95)
        Me.cal.MaxSelectionCount = 1
        Me.cal.Name = "cal"
        Me.cal.Size = New System.Drawing.Size(270, 253)
        Me.cal.TabIndex = 12
        '
        'DatePicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(192.0!, 192.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.cal)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.txtUntil)
        Me.Controls.Add(Me.txtFrom)
        Me.ForeColor = System.Drawing.Color.Silver
        Me.Name = "DatePicker"
        Me.Size = New System.Drawing.Size(480, 400)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtFrom As NiceTextbox
    Friend WithEvents txtUntil As NiceTextbox
    Friend WithEvents btnOk As PelraRex.ImageButton
    Friend WithEvents cal As System.Windows.Forms.MonthCalendar
End Class
