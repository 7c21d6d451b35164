' Stand-in for Excel's interop library: there is no Excel and no COM here. CreateObject finds
' ApplicationClass by its ProgId. Workbooks.Open reads the real .xlsx or .xls file through
' ExcelDataReader; row 1 and column 1 of UsedRange are the sheet's first. Only the members that
' the form calls.
Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Public ReadOnly Workbooks As New Workbooks

        ' Each workbook is read whole at Open, so there is no process or open file to end.
        Public Sub Quit()
        End Sub
    End Class

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        Public Function Open(ByVal Filename As String) As Workbook
            Dim book As New Workbook
            Using stream As New FileStream(Filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using reader = Global.ExcelDataReader.ExcelReaderFactory.CreateReader(stream)
                    Do
                        Dim rows As New List(Of Object())
                        Dim width As Integer = 0
                        While reader.Read()
                            Dim cells(reader.FieldCount - 1) As Object
                            For i As Integer = 0 To reader.FieldCount - 1
                                cells(i) = reader.GetValue(i)
                                If cells(i) IsNot Nothing Then width = Math.Max(width, i + 1)
                            Next
                            rows.Add(cells)
                        End While
                        book.Worksheets.Add(New Worksheet(reader.Name, rows, width))
                    Loop While reader.NextResult()
                End Using
            End Using
            Return book
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Worksheets As New Sheets

        ''' <summary>
        ''' Close does nothing in this stub, whereas Excel closes the workbook.
        ''' </summary>
        Public Sub Close()
        End Sub
    End Class

    Public Class Sheets
        Inherits List(Of Worksheet)

        ' A sheet by its name, or by its place counted from 1, as Excel takes either.
        Default Public Overloads ReadOnly Property Item(ByVal index As Object) As Worksheet
            Get
                ' A name that matches no sheet gives Nothing in this stub, whereas Excel raises an
                ' error.
                If TypeOf index Is String Then Return Find(Function(sheet) sheet.Name = CStr(index))
                Return MyBase.Item(CInt(index) - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Public ReadOnly Name As String
        Public ReadOnly UsedRange As Range

        Friend Sub New(ByVal name As String, ByVal rows As List(Of Object()), ByVal width As Integer)
            Me.Name = name
            UsedRange = New Range(rows, 1, 1, rows.Count, width, rows.Count * width)
        End Sub
    End Class

    Public Class Range
        Private ReadOnly Data As List(Of Object())
        Private ReadOnly Top, Left, Height, Width As Integer
        Public ReadOnly Count As Integer

        Friend Sub New(ByVal data As List(Of Object()), ByVal top As Integer, ByVal left As Integer, ByVal height As Integer, ByVal width As Integer, ByVal count As Integer)
            Me.Data = data : Me.Top = top : Me.Left = left
            Me.Height = height : Me.Width = width : Me.Count = count
        End Sub

        Public ReadOnly Property Rows() As Range
            Get
                Return New Range(Data, Top, Left, Height, Width, Height)
            End Get
        End Property

        Public ReadOnly Property Columns() As Range
            Get
                Return New Range(Data, Top, Left, Height, Width, Width)
            End Get
        End Property

        Public ReadOnly Property Cells(ByVal row As Integer, ByVal column As Integer) As Range
            Get
                Return New Range(Data, Top + row - 1, Left + column - 1, 1, 1, 1)
            End Get
        End Property

        ''' <summary>
        ''' This stub reads only the range's top-left cell, whereas Excel gives a two-dimensional
        ''' array for a range of more than one cell.
        ''' </summary>
        Public ReadOnly Property Value() As Object
            Get
                If Top > Data.Count Then Return Nothing
                Dim cells() As Object = Data(Top - 1)
                If Left > cells.Length Then Return Nothing
                Return cells(Left - 1)
            End Get
        End Property
    End Class

End Namespace
