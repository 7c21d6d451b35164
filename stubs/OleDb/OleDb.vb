' Stand-in for OLE DB's Jet and ACE Excel providers: Mono's System.Data.OleDb throws
' NotImplementedException, and neither provider can be had here. Compiled into the program, it
' serves both spellings that the form uses (OleDb.OleDbConnection through the System.Data import,
' and System.Data.OleDb.OleDbConnection). It reads the sheet named in "select * from [Sheet$]"
' from the workbook in the connection string's Data Source, through the Excel stand-in, with the
' first row as the column names (HDR=yes). Only the members that the form calls.
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public Class OleDbConnection
        Implements IDisposable

        Public ConnectionString As String

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Private ReadOnly Property Workbook() As Microsoft.Office.Interop.Excel.Workbook
            Get
                Dim source As Match = Regex.Match(ConnectionString, "Data Source=([^;]+)", RegexOptions.IgnoreCase)
                If Not source.Success Then Throw New InvalidOperationException("The connection string names no Data Source.")
                Return New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(source.Groups(1).Value.Trim())
            End Get
        End Property

        Public Sub Open()
        End Sub

        Public Sub Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' The sheets as tables, named with a trailing "$".
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions() As Object) As DataTable
            Dim tables As New DataTable("Tables")
            tables.Columns.Add("TABLE_NAME")
            For Each sheet As Microsoft.Office.Interop.Excel.Worksheet In Workbook.Worksheets
                tables.Rows.Add(sheet.Name & "$")
            Next
            Return tables
        End Function

        Friend Sub ReadSheet(ByVal commandText As String, ByVal table As DataTable)
            Dim name As Match = Regex.Match(commandText, "\[(.+)\$\]")
            Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = If(name.Success, Workbook.Worksheets(name.Groups(1).Value), Nothing)
            If sheet Is Nothing Then Throw New InvalidOperationException("No sheet is named in '" & commandText & "'.")
            Dim range As Microsoft.Office.Interop.Excel.Range = sheet.UsedRange
            For column As Integer = 1 To range.Columns.Count
                Dim header As Object = range.Cells(1, column).Value
                table.Columns.Add(If(header Is Nothing OrElse table.Columns.Contains(header.ToString()), "F" & column, header.ToString()), GetType(Object))
            Next
            For row As Integer = 2 To range.Rows.Count
                Dim values(range.Columns.Count - 1) As Object
                For column As Integer = 1 To range.Columns.Count
                    values(column - 1) = If(range.Cells(row, column).Value, DBNull.Value)
                Next
                table.Rows.Add(values)
            Next
        End Sub

    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Connection As OleDbConnection
        Public CommandText As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Public SelectCommand As OleDbCommand
        Public ReadOnly TableMappings As New Common.DataTableMappingCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            SelectCommand.Connection.ReadSheet(SelectCommand.CommandText, dataTable)
            Return dataTable.Rows.Count
        End Function

        ' The rows go into a new table named as TableMappings maps "Table".
        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Dim table As New DataTable(If(TableMappings.Contains("Table"), TableMappings("Table").DataSetTable, "Table"))
            dataSet.Tables.Add(table)
            Return Fill(table)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace
