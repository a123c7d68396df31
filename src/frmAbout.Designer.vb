<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tmrTyping = New System.Windows.Forms.Timer()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnCatch = New System.Windows.Forms.Button()
        Me.picScreen = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        '
        'tmrTyping
        '
        Me.tmrTyping.Interval = 150
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Black
        Me.btnClose.Font = New System.Drawing.Font("Courier New", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnClose.ForeColor = System.Drawing.Color.Green
        Me.btnClose.Location = New System.Drawing.Point(219, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(20, 20)
        Me.btnClose.TabIndex = 45
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "X"
        '
        'btnCatch
        '
        Me.btnCatch.Location = New System.Drawing.Point(62, 129)
        Me.btnCatch.Name = "btnCatch"
        Me.btnCatch.Size = New System.Drawing.Size(55, 45)
        Me.btnCatch.TabIndex = 0
        Me.btnCatch.Text = "Button1"
        '
        'picScreen
        '
        Me.picScreen.BackColor = System.Drawing.Color.Black
        Me.picScreen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picScreen.Location = New System.Drawing.Point(0, 0)
        Me.picScreen.Name = "picScreen"
        Me.picScreen.Size = New System.Drawing.Size(240, 320)
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.picScreen)
        Me.Controls.Add(Me.btnCatch)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "frmAbout"
        Me.Text = "BelbeNo's DLT About"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tmrTyping As System.Windows.Forms.Timer
    Friend WithEvents lblAbout As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnCatch As System.Windows.Forms.Button
    Friend WithEvents picScreen As PictureBox
End Class
