''' <summary>
''' Tests that drive Form1 through its buttons, as a user would. GetData arms a timer before
''' clicking Get Data, so the file dialog that click opens can be answered. The tests then check
''' TextBox1 and DataGrid1.
''' </summary>
Public Class Form1Tests

    ' Clicks Get Data on the form and, once the file dialog shows, opens the file at path in it,
    ' or cancels it where path is Nothing.
    Private Shared Sub GetData(ByVal form As Form1, ByVal path As String)
        ' PerformClick does not return while the dialog is open, so this tick, run by the dialog's
        ' message loop, is what closes it.
        Dim timer As New Timer() With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                ' A copy, because closing the dialog changes OpenForms during the loop.
                For Each dialog As Form In New ArrayList(Application.OpenForms)
                    If dialog IsNot form Then
                        ' Stopped first, so a later tick cannot act on the same dialog again.
                        timer.Stop()
                        Dim controls = dialog.Controls.Cast(Of Control)()
                        ' The empty ComboBox is taken to be the file name box.
                        If path IsNot Nothing Then controls.First(Function(c) TypeOf c Is ComboBox AndAlso c.Text = "").Text = path
                        CType(controls.First(Function(c) c.Text = If(path Is Nothing, "Cancel", "Open")), Button).PerformClick()
                    End If
                Next
            End Sub
        timer.Start()
        CType(form.Controls("Button1"), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub GetDataWritesASentencePerRowOfTheFirstSheetAndShowsItInTheGrid()
        Dim form As New Form1()
        form.Show()
        Dim sentences As String = "User Ann answered question one with Yes, and question two with No" & vbCrLf &
            "User 7 answered question one with , and question two with Maybe" & vbCrLf

        GetData(form, IO.Path.GetFullPath("answers.xls"))
        Dim grid As DataGrid = CType(form.Controls("DataGrid1"), DataGrid)
        Assert.Equal(sentences, form.Controls("TextBox1").Text)
        Assert.Equal("User", CType(grid.DataSource, DataTable).Columns(0).ColumnName)
        Assert.Equal(2, CType(grid.DataSource, DataTable).Rows.Count)
        ' Row 1, column 2: the second data row's third cell.
        Assert.Equal("Maybe", grid(1, 2))

        ' A second load adds its sentences to the text box, but the grid still shows 2 rows.
        GetData(form, IO.Path.GetFullPath("answers.xls"))
        Assert.Equal(sentences & sentences, form.Controls("TextBox1").Text)
        Assert.Equal(2, CType(grid.DataSource, DataTable).Rows.Count)
        form.Close()
    End Sub

    <Fact>
    Public Sub CancellingTheFileDialogAddsNothing()
        Dim form As New Form1()
        form.Show()
        GetData(form, Nothing)
        Assert.Equal("", form.Controls("TextBox1").Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub QuitClosesTheForm()
        Dim form As New Form1()
        form.Show()
        CType(form.Controls("btnQuit"), Button).PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

End Class
