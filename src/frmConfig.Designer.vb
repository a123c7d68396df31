<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfig
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    Private mnuConfig As System.Windows.Forms.MainMenu

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnuConfig = New System.Windows.Forms.MainMenu()
        Me.mnuItemCancel = New System.Windows.Forms.MenuItem()
        Me.mnuItemSave = New System.Windows.Forms.MenuItem()
        Me.tabConfig = New System.Windows.Forms.TabControl()
        Me.tabPageMain = New System.Windows.Forms.TabPage()
        Me.chkUserShowStartup = New System.Windows.Forms.CheckBox()
        Me.tabPageUser = New System.Windows.Forms.TabPage()
        Me.cmbUserClass = New System.Windows.Forms.ComboBox()
        Me.lblUserClass = New System.Windows.Forms.Label()
        Me.txtUserDatabaseInfo = New System.Windows.Forms.TextBox()
        Me.cmbUserDatabase = New System.Windows.Forms.ComboBox()
        Me.lblUserDatabase = New System.Windows.Forms.Label()
        Me.lblDonateClick = New System.Windows.Forms.LinkLabel()
        Me.tabConfig.SuspendLayout()
        Me.tabPageMain.SuspendLayout()
        Me.tabPageUser.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuConfig
        '
        Me.mnuConfig.MenuItems.Add(Me.mnuItemCancel)
        Me.mnuConfig.MenuItems.Add(Me.mnuItemSave)
        '
        'mnuItemCancel
        '
        Me.mnuItemCancel.Text = "Cancel"
        '
        'mnuItemSave
        '
        Me.mnuItemSave.Text = "Save"
        '
        'tabConfig
        '
        Me.tabConfig.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabConfig.Controls.Add(Me.tabPageMain)
        Me.tabConfig.Controls.Add(Me.tabPageUser)
        Me.tabConfig.Dock = System.Windows.Forms.DockStyle.None
        Me.tabConfig.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.tabConfig.Location = New System.Drawing.Point(0, 0)
        Me.tabConfig.Name = "tabConfig"
        Me.tabConfig.SelectedIndex = 0
        Me.tabConfig.Size = New System.Drawing.Size(240, 242)
        Me.tabConfig.TabIndex = 0
        '
        'tabPageMain
        '
        Me.tabPageMain.BackColor = System.Drawing.Color.Silver
        Me.tabPageMain.Controls.Add(Me.chkUserShowStartup)
        Me.tabPageMain.Location = New System.Drawing.Point(0, 0)
        Me.tabPageMain.Name = "tabPageMain"
        Me.tabPageMain.Size = New System.Drawing.Size(240, 215)
        Me.tabPageMain.Text = "Main"
        '
        'chkUserShowStartup
        '
        Me.chkUserShowStartup.Location = New System.Drawing.Point(7, 7)
        Me.chkUserShowStartup.Name = "chkUserShowStartup"
        Me.chkUserShowStartup.Size = New System.Drawing.Size(226, 15)
        Me.chkUserShowStartup.TabIndex = 0
        Me.chkUserShowStartup.Text = "Show User Selection at Startup"
        '
        'tabPageUser
        '
        Me.tabPageUser.BackColor = System.Drawing.Color.Silver
        Me.tabPageUser.Controls.Add(Me.cmbUserClass)
        Me.tabPageUser.Controls.Add(Me.lblUserClass)
        Me.tabPageUser.Controls.Add(Me.txtUserDatabaseInfo)
        Me.tabPageUser.Controls.Add(Me.cmbUserDatabase)
        Me.tabPageUser.Controls.Add(Me.lblUserDatabase)
        Me.tabPageUser.Location = New System.Drawing.Point(0, 0)
        Me.tabPageUser.Name = "tabPageUser"
        Me.tabPageUser.Size = New System.Drawing.Size(232, 213)
        Me.tabPageUser.Text = "User"
        '
        'cmbUserClass
        '
        Me.cmbUserClass.BackColor = System.Drawing.Color.Gainsboro
        Me.cmbUserClass.Location = New System.Drawing.Point(41, 188)
        Me.cmbUserClass.Name = "cmbUserClass"
        Me.cmbUserClass.Size = New System.Drawing.Size(194, 22)
        Me.cmbUserClass.TabIndex = 9
        '
        'lblUserClass
        '
        Me.lblUserClass.Location = New System.Drawing.Point(5, 192)
        Me.lblUserClass.Name = "lblUserClass"
        Me.lblUserClass.Size = New System.Drawing.Size(67, 15)
        Me.lblUserClass.Text = "Class"
        '
        'txtUserDatabaseInfo
        '
        Me.txtUserDatabaseInfo.BackColor = System.Drawing.Color.Gainsboro
        Me.txtUserDatabaseInfo.Location = New System.Drawing.Point(9, 48)
        Me.txtUserDatabaseInfo.Multiline = True
        Me.txtUserDatabaseInfo.Name = "txtUserDatabaseInfo"
        Me.txtUserDatabaseInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtUserDatabaseInfo.Size = New System.Drawing.Size(226, 134)
        Me.txtUserDatabaseInfo.TabIndex = 8
        '
        'cmbUserDatabase
        '
        Me.cmbUserDatabase.BackColor = System.Drawing.Color.Gainsboro
        Me.cmbUserDatabase.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmbUserDatabase.Location = New System.Drawing.Point(9, 27)
        Me.cmbUserDatabase.Name = "cmbUserDatabase"
        Me.cmbUserDatabase.Size = New System.Drawing.Size(226, 20)
        Me.cmbUserDatabase.TabIndex = 7
        '
        'lblUserDatabase
        '
        Me.lblUserDatabase.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblUserDatabase.Location = New System.Drawing.Point(3, 4)
        Me.lblUserDatabase.Name = "lblUserDatabase"
        Me.lblUserDatabase.Size = New System.Drawing.Size(232, 15)
        Me.lblUserDatabase.Text = "Database"
        Me.lblUserDatabase.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblDonateClick
        '
        Me.lblDonateClick.Font = New System.Drawing.Font("Tahoma", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.lblDonateClick.ForeColor = System.Drawing.Color.Red
        Me.lblDonateClick.Location = New System.Drawing.Point(0, 245)
        Me.lblDonateClick.Name = "lblDonateClick"
        Me.lblDonateClick.Size = New System.Drawing.Size(237, 22)
        Me.lblDonateClick.TabIndex = 1
        Me.lblDonateClick.Text = "Please Donate! Press Here!"
        Me.lblDonateClick.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.lblDonateClick)
        Me.Controls.Add(Me.tabConfig)
        Me.Menu = Me.mnuConfig
        Me.Name = "frmConfig"
        Me.Text = "BelbeNo's DLT Config"
        Me.tabConfig.ResumeLayout(False)
        Me.tabPageMain.ResumeLayout(False)
        Me.tabPageUser.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mnuItemCancel As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemSave As System.Windows.Forms.MenuItem
    Friend WithEvents tabConfig As System.Windows.Forms.TabControl
    Friend WithEvents tabPageMain As System.Windows.Forms.TabPage
    Friend WithEvents tabPageUser As System.Windows.Forms.TabPage
    Friend WithEvents chkUserShowStartup As System.Windows.Forms.CheckBox
    Friend WithEvents cmbUserClass As System.Windows.Forms.ComboBox
    Friend WithEvents lblUserClass As System.Windows.Forms.Label
    Friend WithEvents txtUserDatabaseInfo As System.Windows.Forms.TextBox
    Friend WithEvents cmbUserDatabase As System.Windows.Forms.ComboBox
    Friend WithEvents lblUserDatabase As System.Windows.Forms.Label
    Friend WithEvents lblDonateClick As System.Windows.Forms.LinkLabel
End Class
