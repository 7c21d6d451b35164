Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Starts the SQL Server and gateway stand-in on a fresh database for the run, and points the
' program's gateway requests at it through http_proxy.
Public Class StandIns
    Implements IDisposable

    Private ReadOnly Server As Process
    Private ReadOnly Settings As String = Path.Combine(Application.StartupPath, "Access.nmi")

    Public Sub New()
        ' The program reads Access.nmi beside the exe that runs it, here the test host.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Access.nmi"), Settings, True)
        dbConnection()
        Dim database As String = Path.Combine(Path.GetTempPath(), "elmevex-test-" & Guid.NewGuid().ToString("N") & ".db")
        Server = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SqlServer.exe") & """ """ & database & """") With {.UseShellExecute = False})
        For i As Integer = 1 To 100
            Try
                Using probe As New TcpClient("127.0.0.1", 1433)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(200)
            End Try
        Next
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:8025")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Server.HasExited Then Server.Kill()
        File.Delete(Settings)
    End Sub

End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of StandIns)
End Class

' Drives the real form as a user does: it is shown (Load runs), controls are found by name, and
' their events are raised; message boxes are closed and their texts kept.
Public Module Ui

    Private Shown As frmElmeVex

    ' A new form, shown; the one before is hidden (a disposed form's late window messages upset
    ' the next one under Mono).
    Public Function Open() As frmElmeVex
        If Shown IsNot Nothing Then Shown.Hide()
        Shown = New frmElmeVex
        Shown.Show()
        Application.DoEvents()
        Return Shown
    End Function

    Public Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Public Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        Dim handler As MethodInfo = control.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing)
        handler.Invoke(control, New Object() {e})
    End Sub

    ' Raises the event, and returns the texts of the message boxes it opened: each is closed, or
    ' with accept, its accept button is clicked (a file dialog's Open, taking the FileName set).
    Public Function Boxes(ByVal control As Control, Optional ByVal method As String = "OnClick", Optional ByVal e As EventArgs = Nothing,
                          Optional ByVal accept As Boolean = False) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                       Dim text As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       texts.Add(If(text Is Nothing, box.Text, CStr(text.GetValue(box))))
                                       If accept Then box.AcceptButton.PerformClick() Else box.Close()
                                   Next
                               End Sub
        timer.Start()
        Try
            Raise(control, method, If(e, EventArgs.Empty))
        Finally
            timer.Dispose()
        End Try
        Return texts
    End Function

    ' A click that must open no message box.
    Public Sub Click(ByVal control As Control)
        Assert.Empty(Boxes(control))
    End Sub

    ' Reads rows, with values as @p0, @p1, ...
    Public Function Query(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim table As New DataTable
        Using adapter As New SqlClient.SqlDataAdapter(sql, strcn)
            For i As Integer = 0 To values.Length - 1
                adapter.SelectCommand.Parameters.AddWithValue("@p" & i, values(i))
            Next
            adapter.Fill(table)
        End Using
        Return table
    End Function

    ' A new group of the program's user, with contacts given as name, number, birthday, anniversary
    ' (Nothing where not marked).
    Public Function NewGroup(ByVal ParamArray contacts()() As Object) As String
        Dim name As String = Unique("Group")
        Dim groupId As Integer = CInt(RtnMaxID("GroupDetail", "Groupid"))
        Execute("insert into GroupDetail(Groupid, GroupName, userid) values (@p0, @p1, 'ElmeVex Demo')", groupId, name)
        For Each contact() As Object In contacts
            Dim birthday As Object = If(contact.Length > 2, contact(2), Nothing)
            Dim anniversary As Object = If(contact.Length > 3, contact(3), Nothing)
            Execute("insert into ContactDetail(Contactid, Groupid, ContactName, AreaName, ContactNo, userid, chkDob, Dob, chkAnnv, AnniDate) " &
                    "values (@p0, @p1, @p2, '', @p3, 'ElmeVex Demo', @p4, @p5, @p6, @p7)", CInt(RtnMaxID("ContactDetail", "Contactid")), groupId, contact(0), contact(1),
                    If(birthday Is Nothing, "N", "Y"), If(birthday, DBNull.Value), If(anniversary Is Nothing, "N", "Y"), If(anniversary, DBNull.Value))
        Next
        Return name
    End Function

    Public Function Items(ByVal list As ListBox) As String()
        Return list.Items.Cast(Of Object)().Select(Function(item) item.ToString()).ToArray()
    End Function

    ' The MobileNo of each row.
    Public Function Numbers(ByVal rows As DataTable) As String()
        Return rows.Rows.Cast(Of DataRow)().Select(Function(row) row("MobileNo").ToString()).ToArray()
    End Function

    Public Function Column(ByVal grid As DataGridView, ByVal name As String) As String()
        Return grid.Rows.Cast(Of DataGridViewRow)().Where(Function(row) Not row.IsNewRow).Select(Function(row) row.Cells(name).Value.ToString()).ToArray()
    End Function

    ' Runs a statement with its values as @p0, @p1, ...
    Public Sub Execute(ByVal sql As String, ByVal ParamArray values() As Object)
        Using connection As New SqlClient.SqlConnection(strcn), command As New SqlClient.SqlCommand(sql, connection)
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("@p" & i, values(i))
            Next
            connection.Open()
            command.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Unique(ByVal name As String) As String
        Return name & " " & Guid.NewGuid().ToString("N").Substring(0, 6)
    End Function

End Module
