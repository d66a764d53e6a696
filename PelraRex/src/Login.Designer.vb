<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Login))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.pnlSave = New System.Windows.Forms.Panel
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.btnOk = New PelraRex.ImageButton
        Me.txtPassword = New PelraRex.NiceTextbox
        Me.navigation = New PelraRex.NavBar
        Me.txtUserName = New PelraRex.NiceTextbox
        Me.pnlSave.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        resources.ApplyResources(Me.MenuItem1, "MenuItem1")
        '
        'MenuItem2
        '
        resources.ApplyResources(Me.MenuItem2, "MenuItem2")
        '
        'pnlSave
        '
        Me.pnlSave.Controls.Add(Me.CheckBox1)
        resources.ApplyResources(Me.pnlSave, "pnlSave")
        Me.pnlSave.Name = "pnlSave"
        '
        'CheckBox1
        '
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.Name = "CheckBox1"
        '
        'btnOk
        '
        Me.btnOk.Disabled = "buttonokdisab"
        Me.btnOk.Halfsize = False
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Normal = "buttonok"
        Me.btnOk.Pressed = "buttonokpressed"
        '
        'txtPassword
        '
        Me.txtPassword.Halfsize = False
        Me.txtPassword.Info = "Password"
        Me.txtPassword.IsPwd = True
        resources.ApplyResources(Me.txtPassword, "txtPassword")
        Me.txtPassword.LongestText = "Username"
        Me.txtPassword.Name = "txtPassword"
        '
        'navigation
        '
        Me.navigation.Halfsize = False
        resources.ApplyResources(Me.navigation, "navigation")
        Me.navigation.Name = "navigation"
        '
        'txtUserName
        '
        Me.txtUserName.Halfsize = False
        Me.txtUserName.Info = "Username"
        Me.txtUserName.IsPwd = False
        resources.ApplyResources(Me.txtUserName, "txtUserName")
        Me.txtUserName.LongestText = "Username"
        Me.txtUserName.Name = "txtUserName"
        '
        'Login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(192.0!, 192.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.navigation)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.pnlSave)
        Me.Menu = Me.MainMenu1
        Me.Name = "Login"
        Me.pnlSave.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtUserName As NiceTextbox
    Friend WithEvents navigation As NavBar
    Friend WithEvents txtPassword As PelraRex.NiceTextbox
    Friend WithEvents btnOk As PelraRex.ImageButton
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents pnlSave As System.Windows.Forms.Panel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox

End Class
