' The T-SQL forms that the program's SQL uses and SQLite lacks, rewritten for SQLite, and the
' SQL Server date rules that the stand-in keeps.
Imports System.Globalization
Imports System.Text.RegularExpressions

Public Module TSql

    ' The datetime columns of the schema are made under this type name, so that their stored text
    ' comes back untouched and the stand-in still knows to answer them as datetime.
    Public Const DateTimeType As String = "tsql_datetime"

    ' Splits a batch into statements, on ";" and where a statement follows another with no ";",
    ' and rewrites each for SQLite. String literals are set aside first and put back last;
    ' comments are dropped.
    Public Function Translate(ByVal batch As String) As List(Of String)
        Dim literals As New List(Of String)
        Dim text As String = Regex.Replace(batch, "'(?:[^']|'')*'|--[^\n]*", Function(m)
                                                                                If m.Value.StartsWith("--") Then Return ""
                                                                                literals.Add(m.Value)
                                                                                Return "'" & (literals.Count - 1) & "'"
                                                                            End Function)
        Dim statements As New List(Of String)
        For Each part As String In Regex.Split(text, ";|(?=\b(?:insert|delete|update|create)\b)", RegexOptions.IgnoreCase)
            If part.Trim() = "" Then Continue For
            Dim statement As String = Rewrite(part.Trim())
            statements.Add(Regex.Replace(statement, "'(\d+)'", Function(m) literals(CInt(m.Groups(1).Value))))
        Next
        Return statements
    End Function

    Private Function Rewrite(ByVal sql As String) As String
        Const Operand As String = "([^,()]+?)"
        Dim ic As RegexOptions = RegexOptions.IgnoreCase
        sql = Regex.Replace(sql, "\bisnull\s*\(", "ifnull(", ic)
        sql = Regex.Replace(sql, "\bconvert\s*\(\s*varchar\s*\(\s*\d+\s*\)\s*,\s*" & Operand & "\s*,\s*103\s*\)", "strftime('%d/%m/%Y', $1)", ic)
        sql = Regex.Replace(sql, "\bconvert\s*\(\s*smalldatetime\s*,\s*" & Operand & "\s*\)", "datetime($1)", ic)
        sql = Regex.Replace(sql, "\bdatepart\s*\(\s*(day|month|year)\s*,\s*" & Operand & "\s*\)", Function(m) DatePart(m.Groups(1).Value, m.Groups(2).Value), ic)
        sql = Regex.Replace(sql, "\b(day|month|year)\s*\(\s*" & Operand & "\s*\)", Function(m) DatePart(m.Groups(1).Value, m.Groups(2).Value), ic)
        sql = Regex.Replace(sql, "\bright\s*\(", "tsql_right(", ic)
        ' String "+": a "+" beside a string literal joins text.
        sql = Regex.Replace(sql, "(?<='\d+')\s*\+|\+(?=\s*'\d+')", " ||")
        If Regex.IsMatch(sql, "^create\s+table\b", ic) Then
            sql = Regex.Replace(sql, "\bint\s+identity\s*\(\s*\d+\s*,\s*\d+\s*\)(\s+not\s+null)?", "INTEGER PRIMARY KEY AUTOINCREMENT", ic)
            sql = Regex.Replace(sql, "\b(small)?datetime\b", DateTimeType, ic)
        End If
        Return sql
    End Function

    Private Function DatePart(ByVal unit As String, ByVal operand As String) As String
        Dim format As String = If(unit.ToLower() = "day", "%d", If(unit.ToLower() = "month", "%m", "%Y"))
        Return "cast(strftime('" & format & "', " & operand & ") as integer)"
    End Function

    ' Text as SQL Server reads it into a datetime: a time alone falls on 1 January 1900.
    Public Function ParseDate(ByVal text As String, ByRef value As Date) As Boolean
        If Not Date.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.NoCurrentDateDefault, value) Then Return False
        If value.Date = Date.MinValue Then value = New Date(1900, 1, 1) + value.TimeOfDay
        Return True
    End Function

    ' A datetime in SQL Server's default text form ("Dec 16 2026  1:38PM").
    Public Function DefaultText(ByVal value As Date) As String
        Return value.ToString("MMM", CultureInfo.InvariantCulture) & " " & value.Day.ToString().PadLeft(2) & " " & value.Year & " " &
            value.ToString("%h", CultureInfo.InvariantCulture).PadLeft(2) & value.ToString(":mmtt", CultureInfo.InvariantCulture)
    End Function

End Module

' right(x, n): a datetime is first turned into text as SQL Server does it.
<SqliteFunction(Name:="tsql_right", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class RightFunction
    Inherits SqliteFunction

    Public Overrides Function Invoke(ByVal args() As Object) As Object
        If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
        Dim text As String = args(0).ToString()
        Dim value As Date
        If TypeOf args(0) Is String AndAlso TSql.ParseDate(text, value) Then text = TSql.DefaultText(value)
        Dim count As Integer = CInt(args(1))
        Return If(count >= text.Length, text, text.Substring(text.Length - count))
    End Function

End Class
