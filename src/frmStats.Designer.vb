<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStats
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

    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.txtStatsUserFile = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'txtStatsUserFile
        '
        Me.txtStatsUserFile.Location = New System.Drawing.Point(5, 5)
        Me.txtStatsUserFile.Multiline = True
        Me.txtStatsUserFile.Name = "txtStatsUserFile"
        Me.txtStatsUserFile.Size = New System.Drawing.Size(230, 252)
        Me.txtStatsUserFile.TabIndex = 0
        '
        'frmStats
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.txtStatsUserFile)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmStats"
        Me.Text = "BelbeNo's DLT Statistics"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtStatsUserFile As System.Windows.Forms.TextBox
End Class
