' Event handlers for the form's Excel, reject-list, pending-resend, contact and reminder tabs.
' Excel workbooks are read through Excel interop: a load pass gathers phone numbers from checked
' header columns into a checklist. A send pass sends to each checked number and queues failed
' sends through InsertPendingDetail. The resend pass later reads due SendDetail rows, sends them
' by GSM modem or Wap_SendSMS, and deletes the rows that went out. Database work goes through the
' shared conmaster and WapCon connections and the shared sql field, and each handler opens the
' connection itself when needed.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports excel = Microsoft.Office.Interop.Excel
Imports commod = ElmeVex.ModSMS
Imports System.Data.SqlClient

Imports System.Globalization.CultureInfo
Imports GsmComm.GsmCommunication
Imports GsmComm.PduConverter
Partial Public Class frmElmeVex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For each checked sheet, ExcelDT is refilled by ReadSheet and the workbook is reopened
    ''' through Excel. Each column whose row-1 header equals a checked column name adds its cells
    ''' from row 2 down to chkLstExcelMobile. Because the mobile list is cleared for every sheet,
    ''' only the last checked sheet's numbers remain. That last sheet is also the one
    ''' BtnContentLoad_Click later reads from ExcelDT. Example: with headers "Name","Mobile" and
    ''' "Mobile" checked, column 2 rows 2..N are added.
    ''' </summary>
    Private Sub BtnColLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnColLoad.Click
        Dim sheet As String = ""
        Dim FileMobileCol As Integer
        Dim objRange As excel.Range
        Dim xlApp As excel.Application
        Dim xlWorkBook As excel.Workbook
        Dim xlWorkSheet As excel.Worksheet

        For Each sheet In chkLstExcelSheet.CheckedItems
            ExcelDT = ReadSheet(txtExcelFile.Text, sheet)
            xlApp = New excel.Application
            xlWorkBook = xlApp.Workbooks.Open(txtExcelFile.Text)
            xlWorkSheet = xlWorkBook.Worksheets(sheet)
            objRange = xlWorkSheet.UsedRange
            Dim val

            chkLstExcelMobile.Items.Clear()
            For FileMobileCol = 1 To objRange.Columns.Count

                For Each val In ChkLstExcelCol.CheckedItems
                    ' Exit For below stops the scan of checked names after the first match, so
                    ' each column is read at most once.
                    If val = objRange.Cells(1, FileMobileCol).Value Then
                        Dim rowcnt As Integer
                        For rowcnt = 2 To objRange.Rows.Count
                            Dim cell As excel.Range
                            cell = objRange.Cells(rowcnt, FileMobileCol)
                            'Check for duplicate No.; a blank cell holds none
                            If cell.value IsNot Nothing AndAlso RemoveDuplicate(cell.value) Then
                                chkLstExcelMobile.Items.Add(cell.value)
                            End If
                        Next
                        Exit For

                    End If
                Next
            Next
            ' Quit ends the Excel instance started above, since one instance is started per
            ' checked sheet.
            xlApp.Quit()

        Next


    End Sub

    'Checks the input Mobile No against the list for duplicates
    Function RemoveDuplicate(ByVal mobNo As String) As Boolean

        Dim itemCount As Integer
        ' Returns True, meaning the number may be added, whenever chkRemoveDup is unchecked.
        ' Otherwise it returns True only when no item's text equals mobNo exactly, so the same
        ' digits with a leading space count as a different number.
        If chkRemoveDup.Checked Then
            For itemCount = 0 To chkLstExcelMobile.Items.Count - 1
                If chkLstExcelMobile.Items.Item(itemCount).ToString = mobNo Then
                    Return False
                End If
            Next
        End If
        Return True
    End Function
    ''' <summary>
    ''' Also wired to chkRemoveDup and chkGetExcelCont, so toggling either of those re-applies the
    ''' current select-all state to every mobile item and overwrites any individual checks.
    ''' </summary>
    Private Sub chkSelectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelectAll.CheckedChanged, _
    chkRemoveDup.CheckedChanged, chkGetExcelCont.CheckedChanged
        Dim rowcnt, rowcnt1 As Integer
        If chkSelectAll.Checked = True Then
            For rowcnt = 0 To chkLstExcelMobile.Items.Count - 1
                chkLstExcelMobile.SetItemChecked(rowcnt, True)
            Next
        ElseIf chkSelectAll.Checked = False Then
            For rowcnt1 = 0 To chkLstExcelMobile.Items.Count - 1
                chkLstExcelMobile.SetItemChecked(rowcnt1, False)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Sends txtExcelMsg to each checked number through Wap_SendSMS. When a send throws, the number
    ''' and text go to InsertPendingDetail so BtnPendingResend_Click can retry them later.
    ''' </summary>
    Private Sub BtnExcelSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExcelSend.Click
        Dim MobileNo As String = ""
        Dim msgText As String
        Dim msgSend As String = ""
        'Code to SendSms
        Cursor.Current = Cursors.WaitCursor
        Me.Refresh()

        MobileNo = ""
        msgText = ""

        Dim SmsCount As Integer
        For SmsCount = 0 To chkLstExcelMobile.Items.Count - 1

            If chkLstExcelMobile.GetItemChecked(SmsCount) Then
                MobileNo = chkLstExcelMobile.Items(SmsCount)
                msgText = txtExcelMsg.Text

                Message("SMS Sending To - " & chkLstExcelMobile.Items(SmsCount))

                Try
                    If MobileNo <> "" Then

                        msgSend = Wap_SendSMS(txtExcelMsg.Text, MobileNo)
                        Message("SMS Sending To - " & MobileNo)
                        ' A send clears MobileNo, and so does a failed one once it is queued.
                        MobileNo = ""

                    End If


                Catch ex As Exception

                    ' MobileNo still holds the number here because the clearing at the end of the
                    ' Try block is skipped when Wap_SendSMS throws.
                    InsertPendingDetail(MobileNo, msgText)
                    Message(ex.Message)
                    MobileNo = ""
                End Try


            End If
        Next

        ' Every checked number was sent or queued in the loop, so MobileNo is empty here.
        If MobileNo <> "" Then


            msgSend = Wap_SendSMS(txtExcelMsg.Text, MobileNo)


            Message(msgSend)
            Message("SMS Sending To - " & MobileNo)

        End If

        objWorkBook.Close()
        Message(msgSend)

    End Sub
    Private Sub TPExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TPExcel.Click

    End Sub
    Private Sub txtRejMobileNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRejMobileNo.TextChanged

    End Sub
    ''' <summary>
    ''' Inserts txtRejMobileNo into RejectList as a parameter, inside a transaction on conmaster. On
    ''' success it commits, closes, clears the form and refocuses the box for the next number.
    ''' </summary>
    Private Sub BtnReject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReject.Click
        Dim sqlcom As New SqlCommand
        Dim sql As String
        Dim sqlt As SqlClient.SqlTransaction
        Try

            dbConnection()
            If conmaster.State <> ConnectionState.Open Then
                conmaster.Open()
            End If

            sqlt = conmaster.BeginTransaction

            sql = "Insert into RejectList" & "(MobileNo) values ("
            sql = sql & "@MobileNo"
            sql = sql & ")"

            sqlcom = New SqlCommand(sql, conmaster, sqlt)
            sqlcom.Parameters.AddWithValue("@MobileNo", txtRejMobileNo.Text)
            sqlcom.ExecuteNonQuery()

            sqlt.Commit()

            conmaster.Close()

            ClearForm()
            Message("Updated")
            txtRejMobileNo.Focus()

        Catch ex As Exception

            If conmaster.State = ConnectionState.Open Then
                Try
                    ' If the failure came before BeginTransaction, sqlt is Nothing and Rollback
                    ' throws. The inner Catch still closes the connection.
                    sqlt.Rollback()
                    conmaster.Close()
                Catch exp As Exception
                    conmaster.Close()
                End Try
            End If
            MessageBox.Show("Message:" & ex.Message, "Skyline Messaging", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
    ''' <summary>
    ''' Returns True when RejectList holds at least one row whose MobileNo equals the given number.
    ''' Single quotes are doubled, so "98'1" becomes '98''1' and stays inside the string literal.
    ''' </summary>
    Public Function CheckReject(ByVal MobileNo As String) As Boolean
        Dim Rejecttab As New DataTable

        CheckReject = False
        Dim dtable As New DataTable

        dtable = ReturnDT("Select MobileNo from RejectList where Mobileno= '" & Replace(MobileNo, "'", "''") & "'", Nothing, False, Nothing, False)
        If dtable.Rows.Count > 0 Then
            CheckReject = True
        Else
            CheckReject = False
        End If


    End Function
    ''' <summary>
    ''' Resend pass: tries each due SendDetail row in turn and removes only the rows that were sent.
    ''' </summary>
    Private Sub BtnPendingResend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPendingResend.Click

        Dim sqlcom As New SqlCommand
        Dim sql As String
        Dim SmsCount As Integer
        Dim msgSend As String
        Dim MobileNo As String
        Dim SendDetid As String
        Dim msgText As String
        'Load the Mobile No and Message from the SendDetail Table
        'Also take the smsdate and smstime and compare with the current date and time

        If conmaster Is Nothing Then
            dbConnection()
        End If
        sql = "select SendDetid,MobileNo,msgDet from SendDetail "
        sql = sql & "Where SMSDate <= '" & Format(Today.Date, "yyyy-MM-dd") & "'"

        ' A row of an earlier day is due at any time; one of today is due once its time has come.
        ' Times are kept in the 24-hour "HH:mm:ss" form, whose text order matches time order, as the
        ' "yyyy-MM-dd" form of the date filter above does for dates.
        sql = sql & " and (SMSDate < '" & Format(Today.Date, "yyyy-MM-dd") & "' or smsTime <= '" & Format(Date.Now, "HH:mm:ss") & "') "
        ' Sorting by date, then time, then id sends the oldest queued messages first, and
        ' SendDetid orders rows queued in the same second.
        sql = sql & "Order by smsDate,SmsTime,SendDetid"

        ' The connection is opened here so it is still open after Fill, which the Delete commands
        ' inside the loop need.
        If conmaster.State = ConnectionState.Broken Or conmaster.State = ConnectionState.Closed Then
            conmaster.Open()
        End If


        comDA = New SqlClient.SqlDataAdapter(sql, conmaster)
        comDT = New DataTable()

        comDA.Fill(comDT)


        If comDT.Rows.Count > 0 Then
            For SmsCount = 0 To comDT.Rows.Count - 1
                Dim SendSMS As Boolean = False

                msgSend = ""
                Cursor.Current = Cursors.WaitCursor
                Me.Refresh()

                Try

                    msgText = comDT.Rows(SmsCount).Item("msgDet").ToString
                    MobileNo = comDT.Rows(SmsCount).Item("mobileno").ToString
                    SendDetid = comDT.Rows(SmsCount).Item("SendDetid").ToString

                    ' Only numbers of exactly 10 characters are tried. Any other length leaves
                    ' SendSMS False, so that row stays queued and is retried on every later run.
                    ' Example: "9876543210" is sent, while a 13-character "+919876543210" stays.
                    If MobileNo.Length = 10 Then
                        ' With Mobile checked, the message goes out through the GSM modem in comm
                        ' as one SmsSubmitPdu and the send is logged with InsertSendDetail.
                        ' Otherwise the result of Wap_SendSMS sets SendSMS.
                        If Mobile.Checked = True Then
                            Dim pdu As New GsmComm.PduConverter.SmsSubmitPdu()

                            pdu = New GsmComm.PduConverter.SmsSubmitPdu(msgText, MobileNo.Substring(0, 10), "")
                            comm.SendMessage(pdu)
                            InsertSendDetail(MobileNo, msgText)
                            SendSMS = True
                        Else
                            SendSMS = Wap_SendSMS(msgText, MobileNo.Substring(0, 10))
                        End If
                    End If

                    ' A row is deleted only after a send reports success. An exception skips the
                    ' delete, keeps the row for the next run, and the loop moves on to the next
                    ' row.
                    If SendSMS = True Then


                        sql = "Delete from SendDetail"
                        sql = sql & " where SendDetid = @SendDetid"

                        sqlcom = New SqlCommand(sql, conmaster)
                        sqlcom.Parameters.AddWithValue("@SendDetid", SendDetid)

                        sqlcom.ExecuteNonQuery()

                    End If

                Catch ex As Exception


                    Message(ex.Message)
                End Try
            Next
        End If
        conmaster.Close()


    End Sub
    Private Sub DGView_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGView.CellContentClick

    End Sub
    Private Sub DGView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGView.KeyDown
        ' Delete in the pending view removes the current grid row's SendDetid from SendDetail,
        ' then BtnView_Click reloads the grid. The connection is left open afterwards.
        If e.KeyCode = Keys.Delete And OptPendingView.Checked = True Then
            Dim sqlcom As New SqlClient.SqlCommand
            sql = "delete from SendDetail where SendDetid = @SendDetid"
            If conmaster.State <> ConnectionState.Open Then conmaster.Open()
            sqlcom = New SqlClient.SqlCommand(sql, conmaster)
            sqlcom.Parameters.AddWithValue("@SendDetid", DGView.CurrentRow.Cells("SendDetid").Value.ToString)
            sqlcom.ExecuteNonQuery()

            BtnView_Click(Nothing, Nothing)
        End If

    End Sub
    ''' <summary>
    ''' Appends, column by column, each checked content column's value from every ExcelDT row. For
    ''' example, two checked columns over 5 rows give 10 items.
    ''' </summary>
    Private Sub BtnContentLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnContentLoad.Click
        Dim col As String
        Dim val As String
        Dim trcnt As Integer
        chkLstContentVal.Items.Clear()

        For Each col In chkLstContentCol.CheckedItems
            For trcnt = 0 To ExcelDT.Rows.Count - 1
                val = ExcelDT.Rows(trcnt).Item(col).ToString
                chkLstContentVal.Items.Add(val)
            Next
        Next


    End Sub
    ''' <summary>
    ''' Sends one message per data row whose first column holds a 10-character value. The message is
    ''' built from header/value pairs of columns 2 onward. Example: with headers Mobile, Item, Due
    ''' and a row "9876543210","X","500", the text is "Item X Due 500 ".
    ''' </summary>
    Private Sub BtnAutoSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAutoSend.Click

        Dim sheet As String = ""

        Dim objRange As excel.Range
        Dim sendSmsMsg As String
        Dim sendSMS As String

        ' The first sheet is always checked, which needs at least one sheet in the list; an empty
        ' list makes SetItemChecked throw.
        chkLstExcelSheet.SetItemChecked(0, True)

        For Each sheet In chkLstExcelSheet.CheckedItems

            Dim i, k As Integer
            Dim xlApp As excel.Application
            Dim xlWorkBook As excel.Workbook
            Dim xlWorkSheet As excel.Worksheet


            xlApp = New excel.Application
            xlWorkBook = xlApp.Workbooks.Open(txtExcelFile.Text)
            xlWorkSheet = xlWorkBook.Worksheets(sheet)

            objRange = xlWorkSheet.UsedRange

            ChkLstExcelCol.Items.Clear()
            chkLstContentCol.Items.Clear()
            ' First Row is the column name so we start at two.

            Dim mobileCell As excel.Range


            For i = 2 To objRange.Rows.Count

                mobileCell = objRange.Cells(i, 1)
                ' CStr turns an empty cell into a zero-length string, so blank rows are skipped. A
                ' number stored as a numeric cell is converted to its digits, so 9876543210 still
                ' has length 10.
                If Len(CStr(mobileCell.value)) = 10 Then
                    'Create the Message to Send
                    sendSmsMsg = ""
                    For k = 2 To objRange.Columns.Count
                        Dim Col1, Col2 As excel.Range
                        Col1 = objRange.Cells(1, k)
                        Col2 = objRange.Cells(i, k)
                        sendSmsMsg = sendSmsMsg & Col1.value & " " & Col2.value & " "
                    Next
                    sendSMS = Wap_SendSMS(sendSmsMsg, mobileCell.value)
                    Message("Message Send to :" & mobileCell.value)
                End If
            Next
            xlApp.Quit()
        Next


    End Sub
    Private Sub ChkLstMobileNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkLstMobileNo.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Shared by three message boxes. Once any character above code 255 appears, the mode is
    ''' switched to UNICODE, and this handler never switches it back. The length summary then gets
    ''' the mode's first letter, for example "U".
    ''' </summary>
    Private Sub txtMessage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGroupMsg.TextChanged, txtMessage.TextChanged, txtExcelMsg.TextChanged
        ' If UNICODE is used check the character length else remain with the same 
        If cboTextMode.Text <> "UNICODE" Then

            'Check the Character based on text length
            Dim i As Integer

            ' sender is cast to TextBox, which every wired control is, so each box checks its own
            ' text.
            Dim array() As Char = CType(sender, TextBox).Text.ToCharArray()
            ' Iterate over the array.
            For i = 0 To array.Length - 1
                If AscW(array(i)) > 255 Then
                    cboTextMode.Text = "UNICODE"
                    Exit For
                End If
            Next
        End If
        Message(smsLenCount(CType(sender, TextBox).Text, Mid(cboTextMode.Text, 1, 1)))

    End Sub
    ''' <summary>
    ''' Counts sendsms rows per day of sendDate for the current WapUserid on WapCon. Style 103 gives
    ''' day/month/year text. Grouping also on day, month and year lets ORDER BY sort in calendar
    ''' order, so the 2nd of a month follows the 30th of the month before instead of coming first by
    ''' text.
    ''' </summary>
    Private Sub BtnDayWiseDeli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDayWiseDeli.Click

        sql = " select convert(varchar(12),sendDate,103) as SendDAte,count(*) SendSms from sendsms "
        sql = sql & " where userid = @userid"
        sql = sql & " group by convert(varchar(12),sendDate,103),day(senddate),month(senddate),year(senddate)"
        sql = sql & " oRDER BY Year(senddate),month(Senddate),day(senddate)"

        If WapCon.State <> ConnectionState.Open Then
            WapCon.Open()
        End If

        Dim rptDA As New SqlDataAdapter

        rptDA = New SqlDataAdapter(sql, WapCon)
        rptDA.SelectCommand.Parameters.AddWithValue("@userid", WapUserid & "")


        Dim rtable As New DataTable

        rptDA.Fill(rtable)

        ' When the user has no rows, the grid keeps whatever it showed before.
        If rtable.Rows.Count > 0 Then
            DGView.DataSource = rtable
        End If

    End Sub
    Private Sub btnViewCon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewCon.Click
        viewGrid()

    End Sub
    ''' <summary>
    ''' Looks up the group id by group name and user, loads that group's contacts sorted by name
    ''' into dgConView, hides contactid, and applies a wrapping ivory style to the contactid and
    ''' contactno cells.
    ''' </summary>
    Public Sub viewGrid()

        Dim contactTab As System.Data.DataTable
        Dim sql As String
        Dim rowcnt As Integer
        Dim style As DataGridViewCellStyle
        Dim GroupId As Integer

        GroupId = ReturnDtVal("Select Groupid from GroupDetail where GroupName ='" & Replace(cboAddGroupName.Text, "'", "''") & "' and userid = '" & Replace(WapUserid, "'", "''") & "'", "Groupid", Nothing, False, Nothing, False)

        sql = "select contactid,contactname,AreaName,contactno,ChkDob,dob,ChkAnnv,AnniDate from contactdetail where groupid='" & GroupId & "' and userid = '" & Replace(WapUserid, "'", "''") & "' order by contactname"

        contactTab = New DataTable

        contactTab = ReturnDT(sql, Nothing, False, Nothing, False)

        dgConView.DataSource = contactTab
        ' Both columns share this one style object, so any later change to it affects the cells of
        ' both columns.
        style = New DataGridViewCellStyle()
        style.WrapMode = DataGridViewTriState.True
        style.BackColor = Color.Ivory
        'Insert the Style into the Column 

        For rowcnt = 0 To dgConView.Rows.Count - 1
            dgConView.Rows(rowcnt).Cells("contactid").Style = style
        Next
        dgConView.Columns("contactid").Visible = False

        style.WrapMode = DataGridViewTriState.True
        style.BackColor = Color.Ivory
        'Insert the Style into the Column 
        For rowcnt = 0 To dgConView.Rows.Count - 1

            dgConView.Rows(rowcnt).Cells("contactno").Style = style

        Next

    End Sub
    ''' <summary>
    ''' Deletes the contact selected in dgConView, matching both group id and contact id so a
    ''' same-id row in another group is kept. It then reloads the grid through viewGrid and needs a
    ''' current row to exist.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        Dim sqlcom As SqlCommand
        Dim GroupId As Integer


        ' As in viewGrid, the group id is looked up by group name and user id.
        GroupId = ReturnDtVal("Select Groupid from GroupDetail where GroupName ='" & Replace(cboAddGroupName.Text, "'", "''") & "' and userid = '" & Replace(WapUserid, "'", "''") & "'", "Groupid", Nothing, False, Nothing, False)

        If conmaster.State <> ConnectionState.Open Then
            conmaster.Open()
        End If


        sql = "delete from contactdetail where groupid=@groupid and contactid=@contactid"
        sqlcom = New SqlCommand(sql, conmaster)
        sqlcom.Parameters.AddWithValue("@groupid", GroupId)
        sqlcom.Parameters.AddWithValue("@contactid", dgConView.CurrentRow.Cells("contactid").Value)
        sqlcom.ExecuteNonQuery()
        conmaster.Close()
        viewGrid()

        Message("Deleted")


    End Sub
    ''' <summary>
    ''' When comm is connected, reads every stored message, shows each one's status and deletes each
    ''' from the same memory location after reading. Afterwards it shows the text of the last one.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        Dim pdu As New GsmComm.PduConverter.SmsSubmitPdu()

        pdu = New GsmComm.PduConverter.SmsSubmitPdu(txtMessage.Text, txtMobileNo.Text, "")

        Dim rdMemLoc As String = ""
        Dim rdMode As GsmComm.GsmCommunication.PhoneMessageStatus

        If comm.IsConnected = True Then


            Dim incomingMessages As GsmComm.GsmCommunication.DecodedShortMessage() = comm.ReadMessages(PhoneMessageStatus.All, rdMemLoc)
            Dim msg As SmsPdu = Nothing
            Dim idx As Integer = 0

            For idx = 0 To UBound(incomingMessages)
                msg = incomingMessages(idx).Data
                rdMode = incomingMessages(idx).Status
                MsgBox(rdMode.ToString())
                comm.DeleteMessage(incomingMessages(idx).Index, rdMemLoc)
            Next

            ' Show the new message if any message has been received
            If idx <> 0 Then
                MsgBox(msg.UserDataText)
            End If

        End If

    End Sub
    Private Sub cboAddGroupName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAddGroupName.SelectedIndexChanged

    End Sub
    Private Sub cboTextMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTextMode.SelectedIndexChanged

    End Sub
    Private Sub cboTextMode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTextMode.TextChanged

        ' UNICODE mode gives txtMessage a separate 10-point face; any other mode restores the
        ' regular 8-point one.
        If cboTextMode.Text = "UNICODE" Then
            txtMessage.Font = New Font("aAvarangal", 10, FontStyle.Regular)
        Else
            txtMessage.Font = New Font("Verdana", 8, FontStyle.Regular)
        End If

    End Sub
    Private Sub txtremphone_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtremphone.KeyDown
        ' Enter adds the number to listremphone only when it has exactly 10 characters; any other
        ' length leaves the box unchanged. Escape moves focus to the message box.
        If e.KeyCode = Keys.Enter And Len(txtremphone.Text) = 10 Then
            listremphone.Items.Add(txtremphone.Text)
            txtremphone.Text = ""
            txtremphone.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            txtremmsg.Focus()
        End If

    End Sub
    Private Sub cboremgroup_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboremgroup.LostFocus
        ' Fills chkremdgroup with distinct "number~name" entries for the named group's contacts.
        ' The subquery matches the group name alone, and the userid filter then limits the
        ' contacts to the current user.
        sql = "select Distinct ContactNo + '~' + ContactName as ContactNo from ContactDetail where Groupid in (select Groupid from GroupDetail where GroupName = '" & Replace(cboremgroup.Text, "'", "''") & "') and userid = '" & Replace(WapUserid, "'", "''") & "'"
        FillCombo(sql, chkremdgroup, "ContactNo", True, True)
    End Sub
    Private Sub cboremgroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboremgroup.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Resets the reminder tab: the form fields, the group contact checklist and the typed number
    ''' list.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ClearForm()
        chkremdgroup.Items.Clear()
        listremphone.Items.Clear()
    End Sub
End Class
