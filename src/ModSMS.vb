Imports System.Data.SqlClient
''' <summary>
''' Shared connection and query helpers for the program: dbConnection must run first, because it
''' fills the server, login and company fields and the strcn, conmaster, dbmast and WapCon
''' connections that the other routines use.
''' </summary>
Module ModSMS
    Public Connect1 As Boolean = False
    Public comDA As New SqlDataAdapter
    Public comDT As New DataTable
    Public strsql As String = Nothing
    Public strCompid As String
    Public StrCompName As String
    Public sql As String = Nothing
    Public conmaster As New SqlConnection
    Public A_MasterName, A_tranName, dbServer, dbpath, dbpwd, dbuserid, dbLoginType, strcn As String
    Public A_Userid As Integer
    Public start_Process As Boolean = False
    Public dbmast As New SqlConnection
    Public WapCon As New SqlConnection
    ''' <summary>
    ''' roundOff is kept here as shared state.
    ''' </summary>
    Public roundOff As Double
    ''' <summary>
    ''' Reads the Access.nmi file beside the executable, seven lines in a fixed order: company id,
    ''' company name, server, path, password, user id and login type. Mid(..., 19) keeps each line
    ''' from its 19th character on, so every line must carry an 18-character label before its value.
    ''' </summary>
    Public Sub dbConnection()
        Dim objfs As New IO.FileStream(Application.StartupPath & "\Access.nmi", IO.FileMode.Open)
        Dim objsr As New IO.StreamReader(objfs)
        objsr.BaseStream.Seek(0, IO.SeekOrigin.Begin)
        strCompid = Mid(objsr.ReadLine, 19)
        StrCompName = Mid(objsr.ReadLine, 19)
        dbServer = Mid(objsr.ReadLine, 19)
        dbpath = Mid(objsr.ReadLine, 19)
        dbpwd = Mid(objsr.ReadLine, 19)
        dbuserid = Mid(objsr.ReadLine, 19)
        dbLoginType = Mid(objsr.ReadLine, 19)
        objsr.Close()
        ' The company database name is the company id with "SMS" added, so id "01" gives "01SMS".
        ' GetAccessControl uses it as a database prefix.
        A_MasterName = strCompid & "SMS"
        ' All three connection strings built here are identical and point at the SmsDb catalog.
        ' Only the connection objects differ.
        strcn = String.Format("Persist Security Info = False;Data Source ={0};Initial Catalog =SmsDb;user id ={1};password={2}; Connection Timeout=10000", dbServer, dbuserid, dbpwd)
        conmaster = New SqlConnection(strcn)
        Dim strmast As String
        strmast = String.Format("Persist Security Info = False;Data Source ={0};Initial Catalog =SmsDb;user id ={1};password={2}; Connection Timeout=10000", dbServer, dbuserid, dbpwd)
        dbmast = New SqlConnection(strmast)
        Dim strWapCon As String
        strWapCon = String.Format("Persist Security Info = False;Data Source ={0};Initial Catalog =SmsDb;user id ={1};password={2}; Connection Timeout=10000", dbServer, dbuserid, dbpwd)
        WapCon = New SqlConnection(strWapCon)
    End Sub
    ''' <summary>
    ''' Walks the child controls of obj and clears their input. It recurses into every child,
    ''' including non-container ones, so nested panels, tabs and group boxes are reset at any depth.
    ''' </summary>
    Public Sub TextClear(ByVal obj As Object)
        Dim itm As Object
        For Each itm In DirectCast(obj, Control).Controls
            If TypeOf itm Is TextBox Then
                itm.text = ""
            ElseIf TypeOf itm Is CheckBox Then
                itm.checked = False
            ElseIf TypeOf itm Is ComboBox Then
                ' A DropDownList combo keeps its text, so its current selection is left as it is.
                If itm.DropDownStyle <> ComboBoxStyle.DropDownList Then itm.text = ""
            ElseIf TypeOf itm Is RichTextBox Then
                itm.text = ""
            ElseIf TypeOf itm Is DateTimePicker Then
                ' Dates are reset to today rather than blanked.
                itm.value = Today.Date
            ElseIf TypeOf itm Is Panel Or TypeOf itm Is TabControl Or TypeOf itm Is GroupBox Or TypeOf itm Is TabPage Then
                TextClear(itm)
            Else
                TextClear(itm)
            End If
        Next itm
    End Sub
    ''' <summary>
    ''' Fills and returns a DataTable for strsql. With cnget False it opens cn, or a new connection
    ''' on strcn, and closes it afterwards. With cnget True the caller's open connection is used and
    ''' left open. Tranact True attaches Tran to the command.
    ''' </summary>
    Public Function ReturnDT(ByVal strsql As String, _
                   Optional ByVal cn As SqlConnection = Nothing, _
                   Optional ByVal cnget As Boolean = False, _
                   Optional ByVal Tran As SqlTransaction = Nothing, _
                   Optional ByVal Tranact As Boolean = False) As DataTable

        Try
            If cnget = False Then
                If cn Is Nothing Then
                    cn = New SqlConnection
                    cn.ConnectionString = strcn
                End If
                If cn.State <> ConnectionState.Open Then cn.Open()
            End If
            Dim comDT As New DataTable
            Dim comCMD As New SqlCommand
            If Tranact = True Then
                comCMD = New SqlCommand(strsql, cn, Tran)
            Else
                comCMD = New SqlCommand(strsql, cn)
            End If
            ' This assigns the module-level comDA, so each call replaces the adapter that other
            ' code shares. The local comDT above shadows the module's comDT.
            comDA = New SqlDataAdapter(comCMD)
            comDT = New DataTable
            comDA.Fill(comDT)
            If cnget = False Then : cn.Close()
            End If
            Return comDT
        Catch ex As Exception
            If cnget = False Then cn.Close()
            MsgBox(ex.StackTrace, , )
            Return New DataTable
        End Try
    End Function
    ''' <summary>
    ''' Runs strsql and returns column RetStr of the first row as a string. It returns Nothing when
    ''' there are no rows or the query fails. Connection and transaction handling are the same as in
    ''' ReturnDT.
    ''' </summary>
    Public Function ReturnDtVal(ByVal strsql As String, _
                        ByVal RetStr As String, _
                       Optional ByVal cn As SqlConnection = Nothing, _
                       Optional ByVal cnget As Boolean = False, _
                       Optional ByVal Tran As SqlTransaction = Nothing, _
                       Optional ByVal Tranact As Boolean = False) As String

        Try

            If cnget = False Then
                If cn Is Nothing Then
                    cn = New SqlConnection
                    cn.ConnectionString = strcn
                End If
                If cn.State <> ConnectionState.Open Then cn.Open()
            End If
            Dim dt As New DataTable
            Dim retval As String = Nothing
            Dim comCMD As New SqlCommand
            If Tranact = True Then
                comCMD = New SqlCommand(strsql, cn, Tran)
            Else
                comCMD = New SqlCommand(strsql, cn)
            End If
            comDA = New SqlDataAdapter(comCMD)
            comDA.Fill(dt)
            If dt.Rows.Count > 0 Then
                retval = dt.Rows(0).Item(RetStr).ToString
            End If
            If cnget = False Then cn.Close()
            Return retval
        Catch ex As Exception
            If cnget = False Then cn.Close()
            MsgBox(ex.StackTrace, , )
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Looks up the Value for an Accessid in the company database's AccessControl table, and falls
    ''' back to Defno when no row matches.
    ''' </summary>
    Public Function GetAccessControl(ByVal ControlId As String, ByVal Defno As String, _
                       Optional ByVal cn As SqlConnection = Nothing, _
                       Optional ByVal cnget As Boolean = False, _
                       Optional ByVal Tran As SqlTransaction = Nothing, _
                       Optional ByVal Tranact As Boolean = False) As String
        ' Apostrophes are doubled so the id stays inside the quoted literal, for example O'K
        ' becomes 'O''K'.
        strsql = "select Value from " & A_MasterName & "..AccessControl where Accessid = '" & Replace(ControlId, "'", "''") & "'"
        comDT = New DataTable
        ' With cnget False a new connection is opened here, but cnget False is still passed on, so
        ' ReturnDT closes it after filling. The Close below then acts on an already closed
        ' connection.
        If cnget = False Then : cn = New SqlConnection : cn.ConnectionString = strcn
            cn.Open()
        End If
        comDT = ReturnDT(strsql, cn, cnget, Tran, Tranact)
        If comDT.Rows.Count > 0 Then
            GetAccessControl = comDT.Rows(0).Item("Value").ToString
        Else : GetAccessControl = Defno
        End If
        If cnget = False Then cn.Close()
    End Function


    ''' <summary>
    ''' Returns the next id as text: the column's maximum plus one, or 1 for an empty table. For
    ''' example, a maximum of 41 gives "42". If the query fails, ReturnDT gives an empty table and
    ''' the result is "".
    ''' </summary>
    Public Function RtnMaxID(ByVal TableName As String, ByVal ColName As String) As String
        Dim DT As DataTable
        Dim MaxID As String = ""
        Dim strsql As String = "select isnull(max(" & ColName & "),0) + 1  as MaxID from " & TableName & ""
        DT = New DataTable
        DT = ReturnDT(strsql)
        If DT.Rows.Count > 0 Then MaxID = DT.Rows(0).Item("Maxid").ToString
        RtnMaxID = MaxID
    End Function
    ''' <summary>
    ''' Loads column field from query str on conmaster into a ComboBox or CheckedListBox. The
    ''' Integer result gets True as -1 and False as 0. False means the query returned no rows. Any
    ''' other sender type returns True without querying.
    ''' </summary>
    Public Function FillCombo(ByVal str As String, _
                            ByVal Sender As Object, _
                            ByVal field As String, _
                            Optional ByVal clear As Boolean = True, _
                            Optional ByVal SetDefault As Boolean = True) As Integer


        Dim da As New SqlDataAdapter
        Dim dt As New DataTable
        If TypeOf Sender Is ComboBox Then
            dt.Clear()
            If clear = True Then CType(Sender, ComboBox).Items.Clear()
            da = New SqlDataAdapter(str, conmaster)
            da.Fill(dt)
            If dt.Rows.Count <= 0 Then Return False
            For i As Integer = 0 To dt.Rows.Count - 1
                CType(Sender, ComboBox).Items.Add(dt.Rows(i).Item(field))
            Next
            ' Only combos get a default, which is the first row's value. Checked lists keep no
            ' selection.
            If SetDefault = True Then CType(Sender, ComboBox).Text = dt.Rows(0).Item(field)
        ElseIf TypeOf Sender Is CheckedListBox Then
            dt.Clear()
            If clear = True Then CType(Sender, CheckedListBox).Items.Clear()
            da = New SqlDataAdapter(str, conmaster)
            da.Fill(dt)
            If dt.Rows.Count <= 0 Then Return False
            For i As Integer = 0 To dt.Rows.Count - 1
                CType(Sender, CheckedListBox).Items.Add(dt.Rows(i).Item(field))
            Next
        End If
        Return True
    End Function
    ''' <summary>
    ''' Reverses the text and scales each character code by 5/3. Chr rounds the Double result. For
    ''' example, "A" (65) becomes 108.33, which rounds to 108, the letter "l".
    ''' </summary>
    Public Function Encryption(ByVal strPassword As String) As String
        Dim strReversedPassword As String
        Dim strEncryptedPassword As String
        Dim intCtr As Integer
        Dim intPwdLength As Integer
        strReversedPassword = StrReverse(strPassword)
        strEncryptedPassword = ""
        intPwdLength = Len(strReversedPassword)
        For intCtr = 1 To intPwdLength
            strEncryptedPassword = strEncryptedPassword & _
            Chr(Asc(Mid(strReversedPassword, intCtr, 1)) * 5 / 3)
        Next
        Encryption = strEncryptedPassword
    End Function
    ''' <summary>
    ''' Reverses the Encryption step: each code times 3/5 is rounded through Format "#0", and the
    ''' result is then reversed back. For example, 108 gives 64.8, which rounds to 65, the letter
    ''' "A".
    ''' </summary>
    Public Function Decryption(ByVal strPassword As String) As String
        Dim strReversedPassword As String
        Dim strEncryptedPassword As String
        Dim intCtr As Integer
        Dim intPwdLength As Integer
        strReversedPassword = strPassword
        strEncryptedPassword = ""
        intPwdLength = Len(strReversedPassword)
        For intCtr = 1 To intPwdLength
            strEncryptedPassword = strEncryptedPassword & _
         Chr(Val(Format(Asc(Mid(strReversedPassword, intCtr, 1)) * 3 / 5, "#0")))
        Next
        Decryption = StrReverse(strEncryptedPassword)
    End Function
End Module
