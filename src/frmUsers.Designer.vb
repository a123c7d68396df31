<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmUsers
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private mnuUsers As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemOK As System.Windows.Forms.MenuItem
    Friend WithEvents lstUsers As System.Windows.Forms.ListBox
    Friend WithEvents mnuItemNewUser As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemDeleteUser As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemEditUser As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mnuUsers = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuItemNewUser = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuItemDeleteUser = New System.Windows.Forms.MenuItem
        Me.MenuItemEditUser = New System.Windows.Forms.MenuItem
        Me.MenuItemOK = New System.Windows.Forms.MenuItem
        Me.lstUsers = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'mnuUsers
        '
        Me.mnuUsers.MenuItems.Add(Me.MenuItem1)
        Me.mnuUsers.MenuItems.Add(Me.MenuItemOK)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.mnuItemNewUser)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.MenuItems.Add(Me.mnuItemDeleteUser)
        Me.MenuItem1.MenuItems.Add(Me.MenuItemEditUser)
        Me.MenuItem1.Text = "Edit"
        '
        'mnuItemNewUser
        '
        Me.mnuItemNewUser.Text = "Add New User"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "-"
        '
        'mnuItemDeleteUser
        '
        Me.mnuItemDeleteUser.Text = "Delete User"
        '
        'MenuItemEditUser
        '
        Me.MenuItemEditUser.Text = "Edit Username"
        '
        'MenuItemOK
        '
        Me.MenuItemOK.Text = "OK"
        '
        'lstUsers
        '
        Me.lstUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUsers.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lstUsers.Location = New System.Drawing.Point(0, 0)
        Me.lstUsers.Name = "lstUsers"
        Me.lstUsers.Size = New System.Drawing.Size(240, 262)
        Me.lstUsers.TabIndex = 0
        '
        'frmUsers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.lstUsers)
        Me.Menu = Me.mnuUsers
        Me.MinimizeBox = False
        Me.Name = "frmUsers"
        Me.Text = "BelbeNo's DLT Users"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
