<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlates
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
        Me.txtSearchPlates = New System.Windows.Forms.TextBox
        Me.lblPlate = New System.Windows.Forms.Label
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.mnuItemClose = New System.Windows.Forms.MenuItem
        Me.txtPlateShow = New System.Windows.Forms.TextBox
        Me.lblSearchState = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtSearchPlates
        '
        Me.txtSearchPlates.Location = New System.Drawing.Point(4, 23)
        Me.txtSearchPlates.Name = "txtSearchPlates"
        Me.txtSearchPlates.Size = New System.Drawing.Size(233, 21)
        Me.txtSearchPlates.TabIndex = 0
        '
        'lblPlate
        '
        Me.lblPlate.Location = New System.Drawing.Point(3, 5)
        Me.lblPlate.Name = "lblPlate"
        Me.lblPlate.Size = New System.Drawing.Size(237, 15)
        Me.lblPlate.Text = "#Licence Plate or City"
        Me.lblPlate.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.Add(Me.mnuItemClose)
        '
        'mnuItemClose
        '
        Me.mnuItemClose.Text = "Close"
        '
        'txtPlateShow
        '
        Me.txtPlateShow.Location = New System.Drawing.Point(5, 65)
        Me.txtPlateShow.Multiline = True
        Me.txtPlateShow.Name = "txtPlateShow"
        Me.txtPlateShow.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtPlateShow.Size = New System.Drawing.Size(230, 196)
        Me.txtPlateShow.TabIndex = 1
        Me.txtPlateShow.WordWrap = False
        '
        'lblSearchState
        '
        Me.lblSearchState.Location = New System.Drawing.Point(3, 47)
        Me.lblSearchState.Name = "lblSearchState"
        Me.lblSearchState.Size = New System.Drawing.Size(237, 21)
        Me.lblSearchState.Text = "Ready"
        Me.lblSearchState.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmPlates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.txtPlateShow)
        Me.Controls.Add(Me.lblPlate)
        Me.Controls.Add(Me.txtSearchPlates)
        Me.Controls.Add(Me.lblSearchState)
        Me.Menu = Me.mnuMain
        Me.Name = "frmPlates"
        Me.Text = "BelbeNo's DLT Licence Plates"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtSearchPlates As System.Windows.Forms.TextBox
    Friend WithEvents lblPlate As System.Windows.Forms.Label
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuItemClose As System.Windows.Forms.MenuItem
    Friend WithEvents txtPlateShow As System.Windows.Forms.TextBox
    Friend WithEvents lblSearchState As System.Windows.Forms.Label
End Class
