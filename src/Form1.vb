Imports System.Data.OleDb

Public Class Form1

    ''' <summary>
    ''' The file dialog needs a single-threaded apartment.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New Form1())
    End Sub

    Public Sub New()
        MyBase.New()

        '===========================================================================
        ' (1) INITIALIZE FORM
        '===========================================================================
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' This simple Excel spreadsheet reader will discover the names of all the work
        ' sheets embedded in an Excel spreadsheet, then read the contents of the
        ' first worksheet.

        ' Declare an OleDb adapter
        Dim oda As New OleDbDataAdapter()

        ' Declare a datarow and datatable
        Dim drSheet As DataRow
        ' A new table on each click keeps rows from earlier loads out of this one.
        Dim dt As New DataTable()

        '===========================================================================
        ' (1) When a click event occurs to read data execute this code
        '===========================================================================
        ' (1.1) Declare var and initialize
        Dim dtSheet As DataTable
        Dim i As Integer
        Dim sheet As String
        ' The brackets let a sheet name that holds spaces or a "$" be used as a table name.
        Dim strSQL As String = "SELECT * FROM [{0}]"
        Dim excelFileDialog As OpenFileDialog = New OpenFileDialog()


        ' (1.2) Clear the data before a new load so that data does not get appended
        '       to a loaded sheet
        DataGrid1.DataSource = Nothing

        ' (1.3) Get the path to Excel file from which the data will be read
        excelFileDialog.Filter = "Excel Spreadsheets (*.xls)|*.xls"
        ' The dialog result is not checked. A cancelled dialog leaves FileName empty, which the
        ' length test below catches.
        excelFileDialog.ShowDialog()

        ' (1.4) Look for filename and only execute when path is found
        If (excelFileDialog.FileName.Length > 0) Then

            '===========================================================================
            ' (2) CREATE THE OLEDB CONNECTION STRING USING THE SELECTED FILEPATH
            '===========================================================================
            ' (2.1) Create OLEDB connection string
            Dim excelConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & excelFileDialog.FileName & ";Extended Properties=Excel 8.0;"

            ' (2.2) Open an OleDbConnection and read all the work sheet names in the file
            '       Open the connection
            Dim excelConnection As New OleDbConnection(excelConnectionString)
            Try
                excelConnection.Open()

                '===========================================================================
                ' (3) READ EACH WORKSHEET IN THE FILE
                '===========================================================================
                ' (3.1) Retrieve a DataTable of all the worksheet names within Excel spreadsheet
                dtSheet = excelConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

                ' (3.2) Read the name of the first sheet from the datatable that contains all sheets
                drSheet = dtSheet.Rows(0)
                ' Rows(0) is the first table the schema lists, and it throws when the file has no
                ' tables.
                sheet = CStr(drSheet("TABLE_NAME"))

                ' (3.3) Initialize the OleDbCommand object and pass the query in parameter 
                '       Add the connection to the command
                Dim oledbCommand As OleDbCommand = New OleDbCommand(String.Format(strSQL, sheet))
                ' The command was built without a connection, so one must be set before Fill runs.
                oledbCommand.Connection = excelConnection

                ' (3.4) Using the adapter execute the command and load the worksheet data 
                '       and fill the datatable
                oda.SelectCommand = oledbCommand
                ' Fill uses the open connection as it is.
                oda.Fill(dt)
                DataGrid1.DataSource = dt

                ' (3.5) Build a string for each row in the datatable and append it to the TextBox
                With dt
                    ' Columns are read by position, so the sheet needs at least three columns. An
                    ' empty sheet skips the loop. Empty cells come back as DBNull, which the &
                    ' operator turns into empty text. TextBox1 is not cleared, so each load appends
                    ' after the earlier output.
                    For i = 0 To .Rows.Count - 1
                        ' Append the data from each row in a loop
                        TextBox1.Text += "User " & .Rows(i)(0) & " answered question one with " & .Rows(i)(1) & ", and question two with " & .Rows(i)(2) & vbCrLf

                    Next
                End With

            Finally
                ' (3.6) close the excel connection
                excelConnection.Close()
                excelConnection.Dispose()
            End Try

        End If ' (1.4) end look for filename and only execute when path is found

    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

End Class
