''' <summary>
''' Closing is cancelled, so the form is only hidden and the main form is shown again.
''' </summary>
Public Class frmStats

    Private Sub frmStats_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Unload this form
        JallaVo.frmMain.Show()
        Me.Visible = False
        e.Cancel = True

    End Sub
End Class
