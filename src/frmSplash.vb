''' <summary>
''' On each resize, two progress bars and a label are stacked upward from the bottom edge with
''' 3-pixel gaps, and the picture stays centred at the top.
''' </summary>
Public Class frmSplash

    Private Sub frmSplash_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        'Move and resize everything on resize braw :)
        pgbPart.Top = Me.ClientSize.Height - pgbPart.Height - 3
        pgbPart.Left = 3
        pgbPart.Width = Me.ClientSize.Width - 6

        pgbAll.Top = Me.ClientSize.Height - pgbPart.Height - pgbAll.Height - 6
        pgbAll.Left = 3
        pgbAll.Width = Me.ClientSize.Width - 6

        lblSplash.Top = Me.ClientSize.Height - pgbPart.Height - pgbAll.Height - lblSplash.Height - 9
        lblSplash.Left = 3
        lblSplash.Width = Me.ClientSize.Width - 6

        ' Image
        pctSplash.Top = 3
        ' Half the client width minus half the picture width centres it; for example, 240 and 100
        ' give Left 70.
        pctSplash.Left = Me.ClientSize.Width / 2 - pctSplash.Width / 2

    End Sub
End Class
