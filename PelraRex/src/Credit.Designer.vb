<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Credit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Credit))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.pnlInfo = New System.Windows.Forms.Panel
        Me.pnlExpired = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblDate = New System.Windows.Forms.Label
        Me.lblEuros = New System.Windows.Forms.Label
        Me.lblData = New System.Windows.Forms.Label
        Me.lblSMS = New System.Windows.Forms.Label
        Me.lst = New ScrollUI.Controls.KineticListBox
        Me.dat = New PelraRex.DatePicker
        Me.btnAbout = New PelraRex.ImageButton
        Me.btnTopups = New PelraRex.ImageButton
        Me.btnHistory = New PelraRex.ImageButton
        Me.btnBalance = New PelraRex.ImageButton
        Me.NavBar1 = New PelraRex.NavBar
        Me.pbValid = New PelraRex.ThinProgressBar
        Me.pbSMS = New PelraRex.ThinProgressBar
        Me.pbData = New PelraRex.ThinProgressBar
        Me.LoadingAnimation1 = New PelraRex.LoadingAnimation
        Me.pnlInfo.SuspendLayout()
        Me.pnlExpired.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'pnlInfo
        '
        Me.pnlInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.pnlInfo.Controls.Add(Me.pnlExpired)
        Me.pnlInfo.Controls.Add(Me.pbValid)
        Me.pnlInfo.Controls.Add(Me.pbSMS)
        Me.pnlInfo.Controls.Add(Me.pbData)
        Me.pnlInfo.Controls.Add(Me.lblDate)
        Me.pnlInfo.Controls.Add(Me.lblEuros)
        Me.pnlInfo.Controls.Add(Me.lblData)
        Me.pnlInfo.Controls.Add(Me.lblSMS)
        Me.pnlInfo.Controls.Add(Me.Label4)
        Me.pnlInfo.Controls.Add(Me.Label1)
        Me.pnlInfo.Controls.Add(Me.Label3)
        Me.pnlInfo.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.pnlInfo, "pnlInfo")
        Me.pnlInfo.Name = "pnlInfo"
        '
        'pnlExpired
        '
        Me.pnlExpired.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.pnlExpired.Controls.Add(Me.Label5)
        resources.ApplyResources(Me.pnlExpired, "pnlExpired")
        Me.pnlExpired.Name = "pnlExpired"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'lblDate
        '
        resources.ApplyResources(Me.lblDate, "lblDate")
        Me.lblDate.Name = "lblDate"
        '
        'lblEuros
        '
        resources.ApplyResources(Me.lblEuros, "lblEuros")
        Me.lblEuros.Name = "lblEuros"
        '
        'lblData
        '
        resources.ApplyResources(Me.lblData, "lblData")
        Me.lblData.Name = "lblData"
        '
        'lblSMS
        '
        resources.ApplyResources(Me.lblSMS, "lblSMS")
        Me.lblSMS.Name = "lblSMS"
        '
        'lst
        '
        resources.ApplyResources(Me.lst, "lst")
        Me.lst.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.lst.Name = "lst"
        '
        'dat
        '
        resources.ApplyResources(Me.dat, "dat")
        Me.dat.BackColor = System.Drawing.Color.White
        Me.dat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dat.ForeColor = System.Drawing.Color.Silver
        Me.dat.Halfsize = False
        Me.dat.Name = "dat"
        '
        'btnAbout
        '
        resources.ApplyResources(Me.btnAbout, "btnAbout")
        Me.btnAbout.Disabled = Nothing
        Me.btnAbout.Halfsize = False
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Normal = "btn4_n"
        Me.btnAbout.Pressed = "btn4_p"
        '
        'btnTopups
        '
        resources.ApplyResources(Me.btnTopups, "btnTopups")
        Me.btnTopups.Disabled = Nothing
        Me.btnTopups.Halfsize = False
        Me.btnTopups.Name = "btnTopups"
        Me.btnTopups.Normal = "btn3_n"
        Me.btnTopups.Pressed = "btn3_p"
        '
        'btnHistory
        '
        resources.ApplyResources(Me.btnHistory, "btnHistory")
        Me.btnHistory.Disabled = Nothing
        Me.btnHistory.Halfsize = False
        Me.btnHistory.Name = "btnHistory"
        Me.btnHistory.Normal = "btn2_n"
        Me.btnHistory.Pressed = "btn2_p"
        '
        'btnBalance
        '
        resources.ApplyResources(Me.btnBalance, "btnBalance")
        Me.btnBalance.Disabled = Nothing
        Me.btnBalance.Halfsize = False
        Me.btnBalance.Name = "btnBalance"
        Me.btnBalance.Normal = "btn1_n"
        Me.btnBalance.Pressed = "btn1_p"
        '
        'NavBar1
        '
        Me.NavBar1.BackButtonText = Nothing
        Me.NavBar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.NavBar1.Halfsize = False
        resources.ApplyResources(Me.NavBar1, "NavBar1")
        Me.NavBar1.Name = "NavBar1"
        '
        'pbValid
        '
        Me.pbValid.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.pbValid.ForeColor = System.Drawing.Color.LightBlue
        resources.ApplyResources(Me.pbValid, "pbValid")
        Me.pbValid.Name = "pbValid"
        '
        'pbSMS
        '
        Me.pbSMS.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.pbSMS.ForeColor = System.Drawing.Color.LightBlue
        resources.ApplyResources(Me.pbSMS, "pbSMS")
        Me.pbSMS.Name = "pbSMS"
        '
        'pbData
        '
        Me.pbData.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.pbData.ForeColor = System.Drawing.Color.LightBlue
        resources.ApplyResources(Me.pbData, "pbData")
        Me.pbData.Name = "pbData"
        '
        'LoadingAnimation1
        '
        resources.ApplyResources(Me.LoadingAnimation1, "LoadingAnimation1")
        Me.LoadingAnimation1.Name = "LoadingAnimation1"
        '
        'Credit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(192.0!, 192.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.dat)
        Me.Controls.Add(Me.lst)
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.btnTopups)
        Me.Controls.Add(Me.btnHistory)
        Me.Controls.Add(Me.btnBalance)
        Me.Controls.Add(Me.NavBar1)
        Me.Controls.Add(Me.pnlInfo)
        Me.Controls.Add(Me.LoadingAnimation1)
        Me.Name = "Credit"
        Me.pnlInfo.ResumeLayout(False)
        Me.pnlExpired.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NavBar1 As PelraRex.NavBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlInfo As System.Windows.Forms.Panel
    Friend WithEvents LoadingAnimation1 As PelraRex.LoadingAnimation
    Friend WithEvents pnlExpired As System.Windows.Forms.Panel
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblEuros As System.Windows.Forms.Label
    Friend WithEvents lblData As System.Windows.Forms.Label
    Friend WithEvents lblSMS As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnBalance As PelraRex.ImageButton
    Friend WithEvents btnHistory As PelraRex.ImageButton
    Friend WithEvents btnTopups As PelraRex.ImageButton
    Friend WithEvents btnAbout As PelraRex.ImageButton
    Friend WithEvents lst As ScrollUI.Controls.KineticListBox
    Friend WithEvents pbValid As PelraRex.ThinProgressBar
    Friend WithEvents pbData As PelraRex.ThinProgressBar
    Friend WithEvents pbSMS As PelraRex.ThinProgressBar
    Friend WithEvents dat As PelraRex.DatePicker
End Class
