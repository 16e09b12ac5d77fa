' The real form, shown and clicked; one class, so its tests run one at a time.
Public Class FC2_QCTestTests

    ' Picks fileName with Get File, accepting the file dialog and any message box; returns the last caption accepted.
    Private Shared Function GetFile(form As FC2_QCTest.FC2_QCTest, fileName As String) As String
        ' Holds the caption of the form the timer accepts; it stays Nothing if no such form
        ' appears before the click returns.
        Dim caption As String = Nothing
        Dim timer As New Timer With {.Interval = 200}
        ' The form timer ticks through the message loop, so it still fires while the click below
        ' shows a modal window, and clicks that window's accept button to end it.
        AddHandler timer.Tick,
            Sub()
                For Each other As Form In Application.OpenForms
                    If other IsNot form AndAlso other.AcceptButton IsNot Nothing Then
                        caption = other.Text
                        other.AcceptButton.PerformClick()
                        Exit For
                    End If
                Next
            End Sub
        form.OpenFileDialog.FileName = fileName
        timer.Start()
        form.Button1.PerformClick()
        ' Disposing stops the timer so it cannot accept a later window.
        timer.Dispose()
        Return caption
    End Function

    <Fact>
    Public Sub GetFileShowsTheLibrarysFiguresForAFingerprint()
        ' A loop: rings above (80, 70), straight ridges below it, a ridge every 8 pixels.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "loop.bmp")
        Using bmp As New Bitmap(160, 160, Imaging.PixelFormat.Format24bppRgb)
            For y As Integer = 0 To 159
                For x As Integer = 0 To 159
                    ' Above row 70 the distance is from (80, 70), giving rings; below it the
                    ' distance is only horizontal, giving vertical ridges.
                    Dim d As Double = If(y < 70, Math.Sqrt((x - 80) ^ 2 + (y - 70) ^ 2), Math.Abs(x - 80))
                    ' The cosine has a period of 8 in d: d = 0 gives 255 and d = 4 gives 1.
                    Dim v As Integer = CInt(128 + 127 * Math.Cos(2 * Math.PI * d / 8))
                    bmp.SetPixel(x, y, Color.FromArgb(v, v, v))
                Next
            Next
            bmp.Save(path, Imaging.ImageFormat.Bmp)
        End Using
        Using form As New FC2_QCTest.FC2_QCTest
            form.Show()
            GetFile(form, path)
            Assert.InRange(Integer.Parse(form.TxtQuality.Text), 1, 100)
            ' The synthetic loop is expected to have one core and no delta.
            Assert.Equal("1", form.TxtCore.Text)
            Assert.Equal("0", form.TxtDelta.Text)
            Assert.True(Integer.Parse(form.TxtMinutiae.Text) >= 0)
        End Using
    End Sub

    <Fact>
    Public Sub GetFileShowsTheErrorBoxForAFileThatIsNoBitmap()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "text.bmp")
        ' Only the content is wrong; the name still ends in .bmp.
        File.WriteAllText(path, "no bitmap here")
        Using form As New FC2_QCTest.FC2_QCTest
            form.Show()
            Assert.Equal("ERROR", GetFile(form, path))
            ' The joined text is empty only if all four boxes are empty.
            Assert.Equal("", form.TxtQuality.Text & form.TxtMinutiae.Text & form.TxtCore.Text & form.TxtDelta.Text)
        End Using
    End Sub

    <Fact>
    Public Sub QuitClosesTheWindow()
        ' No Using here, because Quit is expected to dispose the form itself.
        Dim form As New FC2_QCTest.FC2_QCTest
        form.Show()
        form.Button2.PerformClick()
        Assert.False(form.Visible)
        Assert.True(form.IsDisposed)
    End Sub
End Class
