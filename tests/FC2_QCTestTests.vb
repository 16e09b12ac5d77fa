' The real form, shown and clicked; one class, so its tests run one at a time.
Public Class FC2_QCTestTests

    <Fact>
    Public Sub QuitClosesTheWindow()
        Dim form As New FC2_QCTest.FC2_QCTest
        form.Show()
        form.Button2.PerformClick()
        Assert.False(form.Visible)
        Assert.True(form.IsDisposed)
    End Sub
End Class
