' Stand-in for System.Data.OleDb and the Jet 4.0 provider for Excel 8.0, which Mono does not have:
' it reads the workbook that the connection string's Data Source names through ExcelDataReader.
Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions
Imports ExcelDataReader

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As Guid = Guid.NewGuid()
    End Class

    Public Class OleDbConnection
        Implements IDisposable

        Private ReadOnly dataSource As String
        ' The cells of each worksheet, named as Jet names a sheet ("Round One$"), in the workbook's order.
        Friend ReadOnly Sheets As New DataSet()

        Public Sub New(ByVal connectionString As String)
            Dim builder As New DbConnectionStringBuilder()
            builder.ConnectionString = connectionString
            dataSource = CStr(builder("Data Source"))
        End Sub

        Public Sub Open()
            Using stream As FileStream = File.OpenRead(dataSource), reader As IExcelDataReader = ExcelReaderFactory.CreateReader(stream)
                Do
                    Dim sheet As DataTable = Sheets.Tables.Add(reader.Name & "$")
                    For i As Integer = 1 To reader.FieldCount
                        sheet.Columns.Add("F" & i, GetType(Object))
                    Next
                    While reader.Read()
                        Dim cells(reader.FieldCount - 1) As Object
                        For i As Integer = 0 To cells.Length - 1
                            cells(i) = reader.GetValue(i)
                        Next
                        sheet.Rows.Add(cells)
                    End While
                Loop While reader.NextResult()
            End Using
        End Sub

        ' A row with the TABLE_NAME of each worksheet: the only schema that the form asks for.
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            Dim tables As New DataTable()
            tables.Columns.Add("TABLE_NAME")
            For Each sheet As DataTable In Sheets.Tables
                tables.Rows.Add(sheet.TableName)
            Next
            Return tables
        End Function

        Public Sub Close()
            Sheets.Tables.Clear()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection

        Public Sub New(ByVal commandText As String)
            Me.CommandText = commandText
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        ' Runs "SELECT * FROM [sheet$]" as Jet does with HDR=Yes: the sheet's first row names the
        ' columns and each row after it is a data row. Returns the number of rows added.
        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Dim name As String = Regex.Match(SelectCommand.CommandText, "\[(.*)\]").Groups(1).Value
            Dim sheet As DataTable = SelectCommand.Connection.Sheets.Tables(name)
            If sheet.Rows.Count = 0 Then Return 0
            For Each column As DataColumn In sheet.Columns
                Dim header As String = sheet.Rows(0)(column).ToString()
                dataTable.Columns.Add(If(header = "" OrElse dataTable.Columns.Contains(header), column.ColumnName, header), GetType(Object))
            Next
            For i As Integer = 1 To sheet.Rows.Count - 1
                dataTable.Rows.Add(sheet.Rows(i).ItemArray)
            Next
            Return sheet.Rows.Count - 1
        End Function
    End Class

End Namespace
