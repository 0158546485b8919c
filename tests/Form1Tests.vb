Public Class Form1Tests

    <Fact>
    Public Sub QuitClosesTheForm()
        Dim form As New Form1()
        form.Show()
        CType(form.Controls("btnQuit"), Button).PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

End Class
