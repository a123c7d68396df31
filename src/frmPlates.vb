Imports System.Data.SqlServerCe
Imports System.Text

Public Class frmPlates

    Private Sub frmPlates_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Unload this form
        JallaVo.frmMain.Show()
        Me.Visible = False
        ' Cancelling the close keeps the form alive, so it is only hidden and can be shown again
        ' with its last search intact.
        e.Cancel = True

    End Sub

    Private Sub mnuItemClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemClose.Click
        JallaVo.frmMain.Show()
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Runs on every key release, opening a fresh connection and query each time.
    ''' </summary>
    Private Sub txtSearchPlates_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearchPlates.KeyUp

        ' An empty box skips the search, so the previous results stay shown.
        If Len(txtSearchPlates.Text) > 0 Then
            ' Search for licence plates!

            Dim sLicSql As String
            Dim LicConn As SqlCeConnection
            Dim LicReader As SqlCeDataReader
            Dim LicCmd As SqlCeCommand
            Dim sCatalogFile As String

            ' Show what we're doing...
            Dim sText As New StringBuilder
            lblSearchState.Text = "Searching..."
            ' Lets the label repaint before the query blocks the UI thread.
            Application.DoEvents()

            ' Clear the plate show box...
            txtPlateShow.Text = ""

            'clear our connection variable on every pass
            LicConn = Nothing

            sCatalogFile = AppDir & "\Catalogs\" & Config.QuestionFileName

            ' Now, lets execute our reader
            LicConn = New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & sCatalogFile)

            ' Set up a search query for both licence plates and cities
            sLicSql = "SELECT * FROM LicencePlates WHERE LicencePlate LIKE @plate OR City LIKE @city ORDER BY LicencePlate ASC"

            ' Open our Connection
            LicConn.Open()

            'create our command @runtime to get our datareader
            LicCmd = New SqlCeCommand(sLicSql, LicConn)
            ' The trailing % makes a prefix match, so typing "B" lists plates or cities starting
            ' with B.
            LicCmd.Parameters.AddWithValue("@plate", txtSearchPlates.Text & "%")
            LicCmd.Parameters.AddWithValue("@city", txtSearchPlates.Text & "%")
            LicReader = LicCmd.ExecuteReader

            ' Add the new plates...
            While LicReader.Read

                ' Each match becomes one line, plate first, then city.
                sText.Append(LicReader("LicencePlate") & " - " & LicReader("City") & vbNewLine)

            End While

            ' Now show them all!
            txtPlateShow.Text = sText.ToString

            ' finished, now close our connection
            LicConn.Close()

            lblSearchState.Text = "Ready"

        End If

    End Sub


End Class
