Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices.Marshal
Imports System.IO
Partial Public Class frmElmeVex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Queues a message for one number in SendDetail on conmaster, stamped with today's date and
    ''' the current "HH:mm:ss" time. BtnExcelSend calls it for a number whose send threw, and
    ''' BtnPendingResend later picks the rows up. Unlike ErrorInsert, it writes no userid or text
    ''' mode.
    ''' </summary>
    Public Sub InsertPendingDetail(ByVal MobileNo As String, ByVal msg As String)
        Dim cmd As New SqlClient.SqlCommand
        If conmaster.State = ConnectionState.Closed Or conmaster.State = ConnectionState.Broken Then conmaster.Open()
        ' Text of up to 159 characters goes in one row. A null msg has length 0, so it takes this
        ' branch and is stored as an empty string.
        If Len(msg) <= 159 Then
            sql = "Insert into SendDetail(MobileNo,MsgDet,SMSDate,SMSTime) values ("
            sql = sql & "@MobileNo"
            sql = sql & ",@MsgDet"
            sql = sql & ",'" & Format(Today.Date, "yyyy-MM-dd") & "'"
            sql = sql & ",'" & Format(Date.Now, "HH:mm:ss") & "'"
            sql = sql & ")"
            cmd = New SqlClient.SqlCommand(sql, conmaster)
            cmd.Parameters.AddWithValue("@MobileNo", If(MobileNo, ""))
            cmd.Parameters.AddWithValue("@MsgDet", If(msg, ""))
            cmd.ExecuteNonQuery()
        Else
            ' Longer text is cut into 159-character rows for the same number. A 400-character
            ' message gives rows of 159, 159 and 82 characters. Mid from position 160 of the last
            ' 82 characters returns an empty string, which ends the loop. Each part is later
            ' resent and deleted as a separate row.
            Dim msg1 As String = msg
            Do Until msg1 = ""
                sql = "Insert into SendDetail(MobileNo,MsgDet,SMSDate,SMSTime) values ("
                sql = sql & "@MobileNo"
                sql = sql & ",@MsgDet"
                sql = sql & ",'" & Format(Today.Date, "yyyy-MM-dd") & "'"
                sql = sql & ",'" & Format(Date.Now, "HH:mm:ss") & "'"
                sql = sql & ")"
                cmd = New SqlClient.SqlCommand(sql, conmaster)
                cmd.Parameters.AddWithValue("@MobileNo", If(MobileNo, ""))
                cmd.Parameters.AddWithValue("@MsgDet", Mid(msg1, 1, 159))
                cmd.ExecuteNonQuery()
                msg1 = Mid(msg1, 160)
            Loop
        End If
    End Sub

    Private Sub ToolConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolConnect.Click

    End Sub
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        ' The tray icon is hidden first because End stops the process at once, without the usual
        ' form closing events.
        TrayIcon.Visible = False
        End
    End Sub

    'Report View Click
    Private Sub BtnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnView.Click
        ' The checked option picks one of four queries, all built into the shared sql field.
        ' Detail, count and mobile pending go through ReturnDT into the grid. The internet pending
        ' count runs on WapCon and is shown only in the status label.
        If OptDetView.Checked = True Then
            ' Style 103 gives dd/mm/yyyy. Right(senddate,7) takes the last seven characters of the
            ' default datetime text, which are the hour, minutes and AM/PM.
            sql = "Select convert(varchar(12),senddate,103) as SendDate,Right(senddate,7) as SendTime,MobileNo"
            ' A DelStatus of 1 shows as Delivered and 0 as Sent. Any other value, null included,
            ' shows as Error.
            sql = sql & " ,Msgdet,Credit,case when DelStatus = 1 then 'Delivered' when DelStatus = 0 then 'Sent' else 'Error' end as DelStatus"
            sql = sql & " From SendSMS"
            ' The range runs from the start of the from-date to 23:59:59 of the to-date, so both
            ' whole days are included.
            sql = sql & " Where convert(smalldatetime,senddate) between '" & Format(DtpFromDate.Value, "yyyy-MM-dd 00:00:00") & "'"
            sql = sql & " and '" & Format(DtpToDate.Value, "yyyy-MM-dd 23:59:59") & "'"
            sql = sql & " and userid = '" & If(WapUserid, "").Replace("'", "''") & "'"
            sql = sql & " Order by senddate desc"

            Message("Detail View")

        ElseIf OptCountView.Checked = True Then
            ' Gives one row: the fixed label Internet with the sum of Credit over the range.
            sql = "Select 'Internet' as SendBy"
            sql = sql & ",sum(Credit) as Total_SMS"
            sql = sql & " From SendSMS"
            sql = sql & " Where convert(smalldatetime,senddate) between '" & Format(DtpFromDate.Value, "yyyy-MM-dd 00:00:00") & "'"
            sql = sql & " and '" & Format(DtpToDate.Value, "yyyy-MM-dd 23:59:59") & "'"
            sql = sql & " and userid = '" & If(WapUserid, "").Replace("'", "''") & "'"
            Message("Count View")

        ElseIf OptPendingView.Checked = True And OptMobile.Checked = True Then
            ' SendDetid is selected so the Delete key handler can read it from the current row. It
            ' is hidden from view further down.
            sql = " Select SendDetid,convert(varchar(12),SMSDate,103) as SendDate,Right(smsTime,7) as SendTime,MobileNo"
            sql = sql & " From SendDetail"
            sql = sql & " Where smsDate <= '" & Format(Today.Date, "yyyy-MM-dd 23:59:59") & "'"
            sql = sql & " and userid = '" & If(WapUserid, "").Replace("'", "''") & "'"
            sql = sql & " Order by smsDate,SendDetid"

        ElseIf OptPendingView.Checked = True And OptInterNet.Checked = True Then
            sql = " Select Count(*) as PendingSMS"
            sql = sql & " From SendDetail"
            sql = sql & " where userid = @Userid"
            If WapCon.State <> ConnectionState.Open Then WapCon.Open()
            Dim WapDa As New SqlClient.SqlDataAdapter
            WapDa = New SqlClient.SqlDataAdapter(sql, WapCon)
            WapDa.SelectCommand.Parameters.AddWithValue("@Userid", If(WapUserid, ""))
            Dim WapDt As New DataTable
            WapDa.Fill(WapDt)
            If WapDt.Rows.Count > 0 Then
                Message("Pending View - Pending SMS is " & WapDt.Rows(0)("PendingSMS").ToString)
            End If
            ' Leaves before the grid code, so in this mode the grid keeps whatever it showed
            ' before.
            Exit Sub
        End If

        Dim dt As New DataTable
        dt = ReturnDT(sql, Nothing)
        DGView.DataSource = dt

        If OptPendingView.Checked = True And OptMobile.Checked = True Then
            Message("Pending View - Pending SMS - " & dt.Rows.Count)
        End If

        Dim style As DataGridViewCellStyle
        Dim I As Integer
        If OptDetView.Checked = True Then
            style = New DataGridViewCellStyle()
            style.WrapMode = DataGridViewTriState.[True]
            style.BackColor = Color.Ivory

            For I = 0 To DGView.Rows.Count - 1
                DGView.Rows.Item(I).Cells("MobileNo").Style = style
            Next

        ElseIf OptPendingView.Checked = True And OptMobile.Checked = True Then
            ' The column stays in the data source, because DGView_KeyDown reads it to delete the
            ' selected row.
            DGView.Columns("SendDetid").Visible = False
            style = New DataGridViewCellStyle()
            style.WrapMode = DataGridViewTriState.[True]
            style.BackColor = Color.Ivory

            For I = 0 To DGView.Rows.Count - 1
                DGView.Rows.Item(I).Cells("MobileNo").Style = style
            Next
        End If

    End Sub
    ''' <summary>
    ''' Refresh repaints the label at once, so status text shows even while a long send loop holds
    ''' the UI thread.
    ''' </summary>
    Public Sub Message(ByVal Msg As String)
        lblMessage.Text = Msg
        lblMessage.Refresh()
    End Sub
    Public Sub setRights()

        Dim cmd As New SqlClient.SqlCommand
        If conmaster.State = ConnectionState.Closed Or conmaster.State = ConnectionState.Broken Then conmaster.Open()
        ' Reads the day, month and two-digit year of the creation date of the database named
        ' A_MasterName from master..Sysdatabases. If no row comes back, that database is absent
        ' and the user is asked to install first.
        sql = "select datepart(day,CrDate) crDay,datepart(month,crdate) as crMonth,right(datepart(year,crdate),2) as  crYear from master..Sysdatabases where Name = '" & A_MasterName & "'"
        Dim dtChkDB As New DataTable
        dtChkDB = ReturnDT(sql, conmaster)
        If dtChkDB.Rows.Count = 0 Then
            MsgBox("Please Install the SoftWare First")
        Else
            Dim chkNo As String
            ' Each date part goes through getcode, is joined with fixed letter pairs, and the
            ' result is lowercased.
            chkNo = "nm" & getcode(Val(dtChkDB.Rows(0)("cryear").ToString))
            chkNo = chkNo & "pa" & getcode(Val(dtChkDB.Rows(0)("crMonth").ToString))
            chkNo = chkNo & "ss" & getcode(Val(dtChkDB.Rows(0)("crday").ToString))
            chkNo = LCase(chkNo)
        End If

        If conmaster.State = ConnectionState.Closed Or conmaster.State = ConnectionState.Broken Then conmaster.Open()
        cmd = New SqlClient.SqlCommand

    End Sub
    ''' <summary>
    ''' Maps each decimal digit of the value to a letter, in order, and drops any other character.
    ''' Str(25) gives " 25", which is trimmed to "25", so the result is "AH". For -5 the minus sign
    ''' is dropped and the result is "H".
    ''' </summary>
    Public Function getcode(ByVal value As Double) As String
        Dim Temp_Value As String = ""
        Dim ch As String
        Dim I As Integer
        ch = Trim(Str(value))
        For I = 1 To Len(Trim(ch))
            Dim No As String
            No = Mid(Trim(ch), I, 1)
            If No = "1" Then
                Temp_Value = Temp_Value & "L"
            ElseIf No = "2" Then
                Temp_Value = Temp_Value & "A"
            ElseIf No = "3" Then
                Temp_Value = Temp_Value & "K"
            ElseIf No = "4" Then
                Temp_Value = Temp_Value & "S"
            ElseIf No = "5" Then
                Temp_Value = Temp_Value & "H"
            ElseIf No = "6" Then
                Temp_Value = Temp_Value & "M"
            ElseIf No = "7" Then
                Temp_Value = Temp_Value & "I"
            ElseIf No = "8" Then
                Temp_Value = Temp_Value & "N"
            ElseIf No = "9" Then
                Temp_Value = Temp_Value & "R"
            ElseIf No = "0" Then
                Temp_Value = Temp_Value & "P"
            End If
        Next
        getcode = Temp_Value

    End Function
    ''' <summary>
    ''' Returns True when the gateway reply contains SUCCESSFULLY, and also when the message was
    ''' only queued through ErrorInsert. BtnPendingResend deletes its queued row on True, so a
    ''' queued message moves to a new SendDetail row rather than being lost.
    ''' </summary>
    Public Function Wap_SendSMS(ByVal msgdet As String, ByVal mobileno As String) As Boolean
        Dim MyMsg As String = ""
        Try
            ' With long-message mode on, nothing is sent over HTTP. The message is queued and
            ' reported as sent.
            If chkLongMessage.Checked = True Then
                ErrorInsert(mobileno, msgdet)
                Return True
            End If

            ' The mode is the first letter of cboTextMode. Text mode is raised to "U" for this
            ' request alone when any character is above code 255, and the combo box is left
            ' unchanged.
            Dim cMode As String = Mid(cboTextMode.Text, 1, 1)
            If Mid(cboTextMode.Text, 1, 1) = "T" Then
                Dim strArray() As Char = msgdet.ToCharArray
                For i As Integer = 0 To (strArray.Length - 1)
                    If AscW(strArray(i)) > 255 Then
                        cMode = "U"
                        Exit For
                    End If
                Next
            End If

            Dim StrReq As String
            ' Each value is URL-escaped so that characters such as & or spaces in the message
            ' don't split the query string. The schedule option adds a send time afterwards.
            StrReq = "http://sms.example/smsautosend.aspx?id=" & Uri.EscapeDataString(WapUserid) & "&PWD=" & Uri.EscapeDataString(wapPassword) & "&mob=" & Uri.EscapeDataString(mobileno) & "&msg=" & Uri.EscapeDataString(msgdet) & "&tm=" & cMode
            If chkSchedule.Checked = True Then
                StrReq = StrReq & "&stime=" & Format(dtpSchDate.Value, "yyyy-MM-dd HH:mm:ss") & ""
            End If
            Dim req As System.Net.HttpWebRequest
            Dim res As System.Net.HttpWebResponse
            req = System.Net.WebRequest.Create(StrReq)
            ' The request waits up to 60 seconds (60000 ms) before throwing, and the throw lands
            ' in the Catch.
            req.Timeout = 60000
            req.Method = "GET"
            Dim webStream As Stream
            res = req.GetResponse()
            webStream = res.GetResponseStream()

            Dim streamReader As StreamReader = New StreamReader(webStream)
            MyMsg = streamReader.ReadToEnd()
            res.Close()
            If InStr(MyMsg, "SUCCESSFULLY") <> 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Err.Number 5 is the Visual Basic error for an invalid procedure call or argument,
            ' and such a failure queues the message and counts as sent. Any other error is shown
            ' in a message box and a tray balloon, and the function returns False.
            If Err.Number = 5 Then
                ErrorInsert(mobileno, msgdet)
                Return True
            End If
            MsgBox(Err.Description)
            Me.TrayIcon.ShowBalloonTip(300, "GallaLia - SMS", Err.Description, ToolTipIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes one SendDetail row per comma-separated number on WapCon, with the userid and the
    ''' first letter of the text mode. "111,222" gives two rows with the same text. An empty number
    ''' gives one row with an empty number.
    ''' </summary>
    Public Sub ErrorInsert(ByVal mobileno As String, ByVal msgdet As String)
        Dim NewMbNo() As String = Split(mobileno, ",")
        Dim InsertSMS As New SqlClient.SqlCommand
        For I As Integer = 0 To UBound(NewMbNo)

            sql = "Insert into SendDetail(userid,MobileNo,MsgDet,SMSDate,SMSTime,TextMode) values ("
            sql = sql & "@Userid"
            sql = sql & ",@MobileNo"

            If cboTextMode.Text = "TEXT" Then
                sql = sql & ",@MsgDet"
            Else
                sql = sql & ",@MsgDet"
            End If
            sql = sql & ",'" & Format(Today.Date, "yyyy-MM-dd") & "'"
            ' The time is stored as "HH:mm" without seconds, unlike InsertPendingDetail.
            sql = sql & ",'" & Format(Date.Now, "HH:mm") & "'"
            sql = sql & ",@TextMode"
            sql = sql & ")"
            If WapCon.State <> ConnectionState.Open Then WapCon.Open()
            InsertSMS = New SqlClient.SqlCommand(sql, WapCon)
            InsertSMS.Parameters.AddWithValue("@Userid", If(WapUserid, ""))
            InsertSMS.Parameters.AddWithValue("@MobileNo", If(NewMbNo(I), ""))
            InsertSMS.Parameters.AddWithValue("@MsgDet", If(msgdet, ""))
            InsertSMS.Parameters.AddWithValue("@TextMode", Mid(cboTextMode.Text, 1, 1))
            InsertSMS.ExecuteNonQuery()
        Next
    End Sub
    ''' <summary>
    ''' Balance is the messages received (issrec 'R') minus all other SMSTRAN entries, minus one for
    ''' each row in sendsms. The two partial sums come back as two rows, which the outer sum adds.
    ''' The function returns True only when the result is above zero.
    ''' </summary>
    Private Function availmsg(ByVal Userid As String) As Boolean

        sql = " Select sum(balance) Balance from ("
        sql = sql & " SELECT isnull(sum(case when issrec = 'R' then Noofsms else -1 * Noofsms end),0)as Balance "
        sql = sql & " FROM SMSTRAN WHERE USERID = @Userid"
        sql = sql & " union all"
        sql = sql & " select -1 * isnull(count(*),0) as Balance from sendsms where userid=@Userid"
        sql = sql & " ) as x"

        Dim Balance As String
        Dim GetService As New SqlClient.SqlDataAdapter
        If WapCon.State <> ConnectionState.Open Then WapCon.Open()
        GetService = New SqlClient.SqlDataAdapter(sql, WapCon)
        GetService.SelectCommand.Parameters.AddWithValue("@Userid", If(Userid, ""))
        Dim GetSerDt As New DataTable
        GetService.Fill(GetSerDt)
        If GetSerDt.Rows.Count > 0 Then
            Balance = GetSerDt.Rows(0)("Balance").ToString
        End If
        If Balance > 0 Then
            Return True
        Else
            Return False

        End If
    End Function
    ''' <summary>
    ''' Works out the same balance as availmsg, except that sent messages are counted by their
    ''' Credit sum rather than by row count. Received 500, issued 100 and credit 150 give 250.
    ''' Returns an empty string when no row comes back.
    ''' </summary>
    Private Function availmsgDet(ByVal Userid As String) As String
        availmsgDet = ""
        sql = " Select sum(balance) Balance from ("
        sql = sql & " SELECT isnull(sum(case when issrec = 'R' then Noofsms else -1 * Noofsms end),0)as Balance "
        sql = sql & " FROM SMSTRAN WHERE USERID = @Userid"
        sql = sql & " union all"
        sql = sql & " select -1 * isnull(sum(Credit),0) as Balance from sendsms where userid=@Userid"
        sql = sql & " ) as x"

        Dim Getbalance As New SqlClient.SqlDataAdapter
        If WapCon.State <> ConnectionState.Open Then WapCon.Open()
        Getbalance = New SqlClient.SqlDataAdapter(sql, WapCon)
        Getbalance.SelectCommand.Parameters.AddWithValue("@Userid", If(Userid, ""))
        Dim bldt As New DataTable
        Getbalance.Fill(bldt)

        If bldt.Rows.Count > 0 Then
            availmsgDet = bldt.Rows(0)("Balance").ToString
        End If
    End Function

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub BtnWapView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnWapView.Click
        ' When availmsgDet finds no row, the label shows the text with no number after it.
        Message("Your Balance SMS is " & availmsgDet(WapUserid))
    End Sub
    'Clear form
    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClear.Click
        ClearForm()
        ChkLstMobileNo.Items.Clear()
        lstMobileNo.Items.Clear()

    End Sub
    'Browse Excel File
    Private Sub BtnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowse.Click
        ' Duplicate removal is turned on before each browse, even if the dialog is then cancelled.
        ' If it was off, the change also reapplies the select-all state through
        ' chkSelectAll_CheckedChanged.
        chkRemoveDup.Checked = True
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        txtExcelFile.Text = OpenFileDialog1.FileName
        ImportSheets(txtExcelFile.Text)
    End Sub
    Sub ImportSheets(ByVal pathname As String)
        ' Only one Excel instance is kept in objExcel, and the previous one is quit before the new
        ' file is opened. objWorkBook stays open afterwards, and BtnExcelSend closes it.
        If objExcel IsNot Nothing Then objExcel.Quit()
        objExcel = CreateObject("Excel.Application")
        objWorkBook = objExcel.Workbooks.Open(pathname)
        chkLstExcelSheet.Items.Clear()
        ' The sheet names fill chkLstExcelSheet. Its checked items drive ReadSheet, the column
        ' loaders and the send handlers.
        For Each objSheet In objWorkBook.Worksheets
            chkLstExcelSheet.Items.Add(objSheet.Name)
        Next
    End Sub
    ''' <summary>
    ''' Loads a whole worksheet into a DataTable through OLE DB. HDR=yes makes row 1 the column
    ''' names, which BtnContentLoad uses to read values by header name.
    ''' </summary>
    Function ReadSheet(ByVal PrmPathExcelFile As String, ByVal SheetName As String) As DataTable
        Dim objConn As System.Data.OleDb.OleDbConnection = Nothing
        Try
            Dim StrExcelFileName As String = PrmPathExcelFile
            Dim strFileType As String = System.IO.Path.GetExtension(StrExcelFileName)

            Dim strFormat As String = "Provider=Microsoft.JET.OLEDB.4.0;Data Source={0};Extended Properties='Excel" _
            + " 8.0;HDR={1}'"

            Dim strFormat12 As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Extended Properties='Excel" _
            + " 12.0 Xml;HDR={1}'"
            Dim hdr As String = "yes"
            Dim cnStr As String = String.Empty

            ' .xls uses the JET 4.0 provider and .xlsx uses the ACE 12.0 provider. Any other
            ' extension leaves the connection string empty, so opening fails, the Catch shows the
            ' error, and the function returns Nothing.
            Select Case strFileType
                Case ".xls"

                    cnStr = String.Format(strFormat, StrExcelFileName, hdr)
                Case ".xlsx"
                    cnStr = String.Format(strFormat12, StrExcelFileName, hdr)
            End Select


            objConn = New System.Data.OleDb.OleDbConnection(cnStr)

            ' The trailing $ inside the brackets addresses the whole named worksheet.
            Dim da As New System.Data.OleDb.OleDbDataAdapter("select * from [" + SheetName + "$]", objConn)

            da.TableMappings.Add("Table", "Sheet")
            Dim ds As New DataSet

            da.Fill(ds)
            Dim dt As New DataTable

            ' Fill puts the result in a single table, so index 0 is that sheet.
            dt = ds.Tables(0)


            objConn.Close()
            Return dt

        Catch ex As Exception
            objConn.Close()
            MsgBox(ex.Message)
        End Try
    End Function
    Private Sub chkLstExcelSheet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLstExcelSheet.SelectedIndexChanged

    End Sub
    'Get Coloumn Name and Bind to other controls
    Private Sub BtnSheetNameLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSheetNameLoad.Click
        ' For each checked sheet, reloads ExcelDT and lists the row-1 headers in both column
        ' lists. Both lists are cleared for every sheet, so, as with ExcelDT, only the last
        ' checked sheet remains. ChkLstExcelCol then picks mobile columns for BtnColLoad, and
        ' chkLstContentCol picks content columns for BtnContentLoad.
        Dim sheetName As String = ""
        For Each sheetName In chkLstExcelSheet.CheckedItems
            ExcelDT = ReadSheet(txtExcelFile.Text, sheetName)
            Dim excelApp As New Microsoft.Office.Interop.Excel.ApplicationClass
            Dim workbook As Microsoft.Office.Interop.Excel.Workbook = excelApp.Workbooks.Open(txtExcelFile.Text)
            Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = workbook.Worksheets(sheetName)
            Dim range As Microsoft.Office.Interop.Excel.Range = sheet.UsedRange

            Dim cell As Object
            ChkLstExcelCol.Items.Clear()
            chkLstContentCol.Items.Clear()

            For i As Integer = 1 To range.Columns.Count
                cell = range.Cells(1, i)
                ChkLstExcelCol.Items.Add(cell.value)
                chkLstContentCol.Items.Add(cell.value)

            Next
            ' Quits this sheet's own Excel instance, which is separate from the one kept in
            ' objExcel.
            excelApp.Quit()
        Next
    End Sub



End Class
