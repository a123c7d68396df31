''' <summary>
''' Types the about text into the picture box one step per timer tick, like a terminal, and loops
''' forever. Each tick finds where the next marker sits: "~" pauses, "&amp;" and "$" jump ahead.
''' Marker characters are removed from AboutText as they are met, so AboutTextComplete is copied
''' back in to restart. The visible text is cut to its last 21 lines. It is drawn green onto a new
''' bitmap that replaces the box's image. Closing stops the timer and returns to frmMain.
''' </summary>
Public Class frmAbout
    Public CurrentAboutText As String
    Public CurrentAboutPosition As Integer = 1
    Public CurrentAboutLineCount As Integer = 0
    Public CurrentRange(1) As Integer
    Dim DrawText As String
    Dim BackBuffer As Graphics
    Dim TempImage As Image
    Private Sub tmrTyping_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTyping.Tick
        Try
            ' InStr returns 0 when a marker is absent, so every test below treats 0 as "none
            ' ahead".
            Dim LineFeed As Integer = InStr(CurrentAboutPosition, AboutText, vbCrLf)
            Dim NextSlow As Integer = InStr(CurrentAboutPosition, AboutText, "&")
            Dim NextFast As Integer = InStr(CurrentAboutPosition, AboutText, "$")
            Dim NextStop As Integer = InStr(CurrentAboutPosition, AboutText, "~")
            Dim NextLineFeed As Integer
            Dim NewWritePart As String = ""
            CurrentRange(1) = CurrentAboutPosition
            ' Normal step: the shown text grows by one character, with an underscore as cursor.
            If (((NextSlow = 0) Or (NextSlow > LineFeed)) And ((NextFast = 0) Or (NextFast > LineFeed)) And ((NextStop = 0) Or (NextStop > CurrentAboutPosition + 1))) Then
                NewWritePart = Mid$(AboutText, CurrentRange(0), CurrentAboutPosition + 1) & "_"
                CurrentAboutPosition = CurrentAboutPosition + 1
            ElseIf (NextStop <> 0) And (NextStop <= CurrentAboutPosition + 1) Then
                AboutText = Replace(AboutText, "~", "", 1, 1)
                NewWritePart = Mid$(AboutText, CurrentRange(0), NextStop - 1)
                CurrentAboutPosition = NextStop - 1
                System.Threading.Thread.Sleep(500)
            ElseIf (NextSlow < LineFeed) And (NextSlow <> 0) Then
                AboutText = Replace(AboutText, "&", "", 1, 1)
                NewWritePart = Mid$(AboutText, CurrentRange(0), NextSlow - 1) & "_"
                CurrentAboutPosition = NextSlow - 1
            ElseIf (NextFast < LineFeed) And (NextFast <> 0) Then
                AboutText = Replace(AboutText, "$", "", 1, 1)
                NewWritePart = Mid$(AboutText, CurrentRange(0), NextFast - 1) & ""
                CurrentAboutPosition = NextFast - 1
            End If
            ' Counts CRLFs by moving the loop variable past each one found.
            CurrentAboutLineCount = 0
            For count As Integer = 1 To CurrentAboutPosition
                NextLineFeed = InStr(count, NewWritePart, vbCrLf)
                If NextLineFeed > 0 Then
                    CurrentAboutLineCount = CurrentAboutLineCount + 1
                    count = NextLineFeed + 1
                End If
            Next
            ' Drops leading lines so only the last 21 show, which scrolls the text.
            While CurrentAboutLineCount > 21
                NewWritePart = Mid$(NewWritePart, InStr(NewWritePart, vbCrLf) + 2)
                CurrentAboutLineCount = CurrentAboutLineCount - 1
            End While
            DrawText = NewWritePart
            ' Reloads the full text, since the markers in AboutText were removed as they were
            ' used.
            If CurrentAboutPosition >= Len(AboutText) Then
                AboutText = AboutTextComplete
                CurrentAboutPosition = 1
            End If
            ' Drawing off-screen first means the box only ever shows a finished frame.
            TempImage = New Bitmap(picScreen.Width, picScreen.Height)
            BackBuffer = Graphics.FromImage(TempImage) 'TempImage be used as the drawing surface
            Dim fnt As Font = New Font("Courier New", 8, FontStyle.Bold)
            Dim brush As Brush = New SolidBrush(Color.Green)
            BackBuffer.DrawString(DrawText, fnt, brush, 0, 0)
            BackBuffer.Dispose()
            fnt.Dispose()
            brush.Dispose()
            ' The last tick's image is released once the new one is shown.
            Dim OldImage As Image = picScreen.Image
            picScreen.Image = TempImage
            If OldImage IsNot Nothing Then OldImage.Dispose()
            picScreen.Refresh()
        Catch
        End Try
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        DrawText = ""
        frmMain.Show()
        Me.Hide()
        ' Stops ticks while the form is hidden.
        tmrTyping.Enabled = False
    End Sub
    Private Sub lblAbout_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Moves focus to btnCatch whenever the label receives it.
        btnCatch.Focus()
    End Sub
End Class
