Imports System.Data.SqlClient
Imports System.IO.Ports
Imports GsmComm.GsmCommunication
Imports GsmComm.PduConverter
Imports System.Data
Imports System.Data.OleDb
Imports System.Threading.Thread
Partial Public Class frmElmeVex
    Inherits System.Windows.Forms.Form

    Private WithEvents txtContactSMSDet As System.Windows.Forms.TextBox
    Private WithEvents txtAreaName As System.Windows.Forms.TextBox
    Private WithEvents Label4 As System.Windows.Forms.Label

    ''' <summary>
    ''' The End statement stops the whole process at once rather than closing only this form.
    ''' </summary>
    Private Sub BtnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnExit.Click
        End
    End Sub
    ''' <summary>
    ''' Sends the single message in txtMessage to txtMobileNo by one of two routes, chosen by the
    ''' Mobile control: the attached phone through comm, or Wap_SendSMS. If either route throws, the
    ''' number and text go to InsertPendingDetail and only the exception text is shown.
    ''' </summary>
    Private Sub BtnSend_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSend.Click

        Dim pduEncoder As SmsSubmitPdu
        Dim str As String
        If Mobile.Checked = True Then
            Cursor.Current = Cursors.WaitCursor ' arrow + hourglass
            Refresh()

            Try
                ' SmsSubmitPdu is built from the message text and the destination number; the
                ' third argument, the service centre address, is left empty.
                pduEncoder = New SmsSubmitPdu(txtMessage.Text, txtMobileNo.Text, "")
                comm.SendMessage(pduEncoder)
                ' Logging runs only after SendMessage returns without throwing, so a failed send
                ' never reaches SendSMSDetail; if InsertSendDetail itself throws, the catch below
                ' also records the message as pending.
                InsertSendDetail(txtMobileNo.Text, txtMessage.Text)
                str = "SMS Send Sucessfully"
            Catch ex As Exception
                InsertPendingDetail(txtMobileNo.Text, txtMessage.Text)
                Message(ex.Message)
                ' Return skips the final Message(str), so the user sees the error text instead of
                ' a success message.
                Return
            End Try
        Else
            Try
                ' Nothing is written to SendSMSDetail on this route; the string returned by
                ' Wap_SendSMS becomes the status shown at the end.
                str = Wap_SendSMS(txtMessage.Text, txtMobileNo.Text)
            Catch ex As Exception
                InsertPendingDetail(txtMobileNo.Text, txtMessage.Text)
                Message(ex.Message)
                Return
            End Try
        End If
        Message(str)
    End Sub
    ''' <summary>
    ''' Turns Enter into Tab so the user can move through fields with Enter, except while
    ''' txtBulkMobileNo is active.
    ''' </summary>
    Private Sub frmElmeVex_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Dim ctlName As String
        ctlName = Me.ActiveControl.Name
        Select Case ctlName
            ' This empty case leaves Enter alone in txtBulkMobileNo, whose own KeyDown handler
            ' uses it to add a number to lstMobileNo.
            Case txtBulkMobileNo.Name

            Case Else
                If Keys.Enter = e.KeyCode Then SendKeys.Send("{tab}")
        End Select
    End Sub
    ''' <summary>
    ''' Wires the shared focus handlers, loads connection settings, sets the web route on and the
    ''' phone route off, then checks WapUserid against UserDetail. An unknown user ends the program
    ''' before ClearForm fills the combos.
    ''' </summary>
    Private Sub frmElmeVex_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        SetEventHandler(Me)
        Me.ShowInTaskbar = False
        TrayIcon.BalloonTipText = "ElmeVex"
        TrayIcon.BalloonTipIcon = ToolTipIcon.Info
        dbConnection()
        Me.Text = StrCompName
        MobileAccess = False
        WapAccess = True
        ' StrCompName, strCompid and dbpwd are read only after dbConnection has run.
        WapUserid = StrCompName
        Senderid = strCompid
        wapPassword = dbpwd
        chkSchedule.Checked = False
        dtpSchDate.Value = Now
        Me.Fill_ComPorts()
        chkRemoveDup.Checked = True


        dbConnection()

        ' The user id is passed as a parameter; If(WapUserid, "") substitutes an empty string when
        ' WapUserid is Nothing, so the parameter always has a value.
        sql = "select Userid,Createby from UserDetail where userid = @userid"
        If WapCon.State <> ConnectionState.Open Then WapCon.Open()
        comDT = New DataTable
        Dim userCmd As New SqlCommand(sql, WapCon)
        userCmd.Parameters.AddWithValue("@userid", If(WapUserid, ""))
        comDA = New SqlDataAdapter(userCmd)
        comDA.Fill(comDT)
        ' No matching row means the user is rejected and the process ends with End.
        If comDT.Rows.Count = 0 Then
            MsgBox("Invalid User")
            End
        Else
            ' Branding applies when either the creator or the user itself matches one of the two
            ' listed ids; any other user keeps PictureBox1's existing background.
            If comDT.Rows(0)("Createby").ToString = "ATOZ" Or comDT.Rows(0)("userid").ToString = "ATOZ" Then
                PictureBox1.BackgroundImage = My.Resources.a2z
            ElseIf comDT.Rows(0)("Createby").ToString = "SAS" Or comDT.Rows(0)("userid").ToString = "SAS" Then
                PictureBox1.BackgroundImage = My.Resources.PrinoVik
            End If
            ' WapUserid takes the value stored in the database, so later queries use the stored
            ' form of the id.
            WapUserid = comDT.Rows(0)("Userid").ToString
        End If


        If MobileAccess = False And WapAccess = False Then
            MsgBox("Please Activitate any Type of SMS")
            End
        End If
        Message("Welcome to BULK SMS")
        ClearForm()
    End Sub
    ''' <summary>
    ''' Walks the whole control tree and attaches EventHand's focus and key handlers by control
    ''' type. Each call adds handlers again rather than replacing them, so calling it twice on the
    ''' same form would run each handler twice.
    ''' </summary>
    Public Sub SetEventHandler(ByVal obj As Control)
        For Each ctl As Control In obj.Controls
            If TypeOf ctl Is TextBox Then
                AddHandler ctl.GotFocus, AddressOf EventHand.TextBox_GotFocus
                AddHandler ctl.LostFocus, AddressOf EventHand.TextBox_LostFocus
                AddHandler ctl.KeyPress, AddressOf EventHand.Textbox_keypress
            ElseIf TypeOf ctl Is Button Then
                AddHandler ctl.GotFocus, AddressOf EventHand.Button_GotFocus
                AddHandler ctl.LostFocus, AddressOf EventHand.Button_LostFocus
            ElseIf TypeOf ctl Is ComboBox Then
                AddHandler ctl.GotFocus, AddressOf EventHand.ComboBox_GotFocus
                AddHandler ctl.LostFocus, AddressOf EventHand.ComboBox_LostFocus
                AddHandler ctl.KeyDown, AddressOf EventHand.ComboBox_KeyDown
            ElseIf TypeOf ctl Is RadioButton Or TypeOf ctl Is CheckBox Then
                AddHandler ctl.GotFocus, AddressOf EventHand.RadioButton_GotFocus
                AddHandler ctl.LostFocus, AddressOf EventHand.RadioButton_LostFocus
            End If
            ' Recurses into every child, so controls inside panels, tabs and group boxes get the
            ' same handlers.
            SetEventHandler(ctl)
        Next
    End Sub
    ''' <summary>
    ''' Resets the form after load and after each save. It clears the text fields, shows the next
    ''' group id from RtnMaxID, reloads the three group combos for the current WapUserid and
    ''' rebuilds the fixed option lists.
    ''' </summary>
    Public Sub ClearForm()
        TextClear(Me)
        txtGroupID.Text = RtnMaxID("GroupDetail", "Groupid")

        ' Single quotes in WapUserid are doubled so the value stays one SQL string literal, e.g.
        ' O'Neil becomes O''Neil.
        FillCombo("Select GroupName from GroupDetail where userid = '" & Replace(WapUserid, "'", "''") & "'", cboGroupName, "GroupName", True, True)
        FillCombo("Select GroupName from GroupDetail where userid = '" & Replace(WapUserid, "'", "''") & "'", cboAddGroupName, "GroupName", True, True)
        FillCombo("Select GroupName from GroupDetail where userid = '" & Replace(WapUserid, "'", "''") & "'", cboremgroup, "GroupName", True, True)
        ' Lists are cleared first because ClearForm runs repeatedly; without this, each save would
        ' append another copy of every item.
        cboremrepet.Items.Clear()
        ' Repeat counts run from 0 through 500 inclusive, which is 501 items.
        For i As Integer = 0 To 500
            cboremrepet.Items.Add(i)
        Next
        cboTextMode.Items.Clear()
        cboTextMode.Items.Add("TEXT") : cboTextMode.Items.Add("UNICODE")
        cboTextMode.Text = "TEXT"
        cboremoption.Items.Clear()
        cboremoption.Items.Add("ONCE") : cboremoption.Items.Add("DAILY") : cboremoption.Items.Add("MONTHLY")
        cboremoption.Items.Add("QUARTELY") : cboremoption.Items.Add("HALFLY") : cboremoption.Items.Add("YEARLY")
        progrem.Value = 0
    End Sub
    Public Sub Fill_ComPorts()

    End Sub
    Private Sub comm_PhoneConnected(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
    Private Sub com_PhoneDisconnected(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        ' show tray icon if minimized, hide tray icon otherwise
        TrayIcon.Visible = (Me.WindowState = FormWindowState.Minimized)
        MyBase.OnResize(e)
    End Sub
#Region "Add Group"
#Region "GroupSave"
    ''' <summary>
    ''' Saves a new group. It rejects an empty name and inserts inside a transaction on conmaster;
    ''' on failure the transaction is rolled back if the connection is still open.
    ''' </summary>
    Private Sub BtnGroupSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnGroupSave.Click
        Dim Trans As SqlTransaction = Nothing
        Try
            If txtGroupName.Text = "" Then
                Message("Please Enter the GroupName") : txtGroupName.Focus() : Exit Sub
            End If

            ' The id is recomputed here rather than reusing the value ClearForm displayed, so rows
            ' added since then are taken into account.
            txtGroupID.Text = RtnMaxID("GroupDetail", "Groupid")

            dbConnection()

            If conmaster.State <> ConnectionState.Open Then conmaster.Open()

            Trans = conmaster.BeginTransaction
            Dim Scom As SqlCommand, stat As String
            stat = "Insert into GroupDetail(Groupid,GroupName,userid) values ("
            ' Val turns the id text into a number, so non-numeric text becomes 0 (Val("abc") = 0);
            ' the result is written as a quoted literal.
            stat = stat & "'" & Val(txtGroupID.Text) & "'"
            stat = stat & ",@GroupName"
            stat = stat & ",@userid"
            stat = stat & ")"
            Scom = New SqlCommand(stat, conmaster, Trans)
            Scom.Parameters.AddWithValue("@GroupName", txtGroupName.Text)
            Scom.Parameters.AddWithValue("@userid", If(WapUserid, ""))
            Scom.ExecuteNonQuery()
            Trans.Commit()
            conmaster.Close()
            ' ClearForm reloads the group combos so the new group appears in them.
            ClearForm()
            Message("Saved")
            txtGroupName.Focus()
        Catch ex As Exception
            ' Trans is still Nothing if the failure happened before BeginTransaction; the inner
            ' Try absorbs the resulting exception and still closes the connection.
            If conmaster.State = ConnectionState.Open Then
                Try
                    Trans.Rollback()
                    conmaster.Close()
                Catch exx As Exception
                    conmaster.Close()
                End Try
            End If
            MessageBox.Show("Message:" & ex.Message, "DralaLin", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Enter adds the typed number to lstMobileNo only when the text is exactly 10 characters long:
    ''' 9876543210 is added and the box cleared, while 9 digits leaves it untouched. Len counts
    ''' characters, not digits. Escape moves focus to the message box.
    ''' </summary>
    Private Sub txtBulkMobileNo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtBulkMobileNo.KeyDown
        If (e.KeyCode = Keys.Enter And Len(txtBulkMobileNo.Text) = 10) Then
            lstMobileNo.Items.Add(txtBulkMobileNo.Text)
            txtBulkMobileNo.Text = "" : txtBulkMobileNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            txtGroupMsg.Focus()
            Exit Sub
        End If
    End Sub
#Region "ContactSave"
    ''' <summary>
    ''' Saves a contact under the group chosen in cboAddGroupName. A Tag holding an id marks an
    ''' edit: the old row is deleted and reinserted with the same id inside one transaction, so both
    ''' steps happen or neither does.
    ''' </summary>
    Private Sub BtnContactSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnContactSave.Click
        Dim Trans As SqlTransaction = Nothing
        Try
            If txtContactName.Text = "" Then
                Message("Please Enter the Contact Name") : txtContactName.Focus() : Exit Sub
            End If
            Dim ContactID As String = RtnMaxID("ContactDetail", "Contactid")
            ' The group is looked up by name and the current user. The result is assigned to an
            ' Integer, so the value returned must convert to a number.
            Dim GroupId As Integer = ReturnDtVal("Select Groupid from GroupDetail where GroupName ='" & Replace(cboAddGroupName.Text, "'", "''") & "' and userid = '" & Replace(WapUserid, "'", "''") & "'", "Groupid", Nothing, False, Nothing, False)
            dbConnection()
            If conmaster.State <> ConnectionState.Open Then conmaster.Open()
            Trans = conmaster.BeginTransaction
            Dim Scom As SqlCommand, stat As String
            If txtContactName.Tag <> "" Then
                ContactID = txtContactName.Tag
                stat = "Delete from ContactDetail where Contactid = @Contactid"
                Scom = New SqlCommand(stat, conmaster, Trans)
                Scom.Parameters.AddWithValue("@Contactid", If(ContactID, ""))
                Scom.ExecuteNonQuery()
            End If
            stat = "Insert into ContactDetail(Contactid, Groupid, ContactName,AreaName, ContactNo,userid,chkDob,Dob,chkAnnv, AnniDate) values ("
            stat = stat & "@Contactid"
            stat = stat & ",'" & GroupId & "'"
            stat = stat & ",@ContactName"
            stat = stat & ",@AreaName"
            stat = stat & ",@ContactNo"
            stat = stat & ",@userid"
            ' Flags are stored as Y or N. Both dates are always written as yyyy-MM-dd, even when
            ' their check box is off, so chkDob and chkAnnv say whether Dob and AnniDate mean
            ' anything.
            stat += ",'" & IIf(chkDOB.Checked, "Y", "N") & "'"
            stat = stat & ",'" & Format(DtpDob.Value, "yyyy-MM-dd") & "'"
            stat += ",'" & IIf(chkAnnv.Checked, "Y", "N") & "'"
            stat = stat & ",'" & Format(DtpAnnv.Value, "yyyy-MM-dd") & "'"
            stat = stat & ")"
            Scom = New SqlCommand(stat, conmaster, Trans)
            Scom.Parameters.AddWithValue("@Contactid", If(ContactID, ""))
            Scom.Parameters.AddWithValue("@ContactName", txtContactName.Text)
            Scom.Parameters.AddWithValue("@AreaName", txtAreaName.Text)
            Scom.Parameters.AddWithValue("@ContactNo", txtContactNo1.Text)
            Scom.Parameters.AddWithValue("@userid", If(WapUserid, ""))
            Scom.ExecuteNonQuery()
            Trans.Commit()
            conmaster.Close()
            ClearForm()
            Message("Saved")
            cboAddGroupName.Focus()
        Catch ex As Exception
            If conmaster.State = ConnectionState.Open Then
                Try
                    Trans.Rollback()
                    conmaster.Close()
                Catch exx As Exception
                    conmaster.Close()
                End Try
            End If
            MessageBox.Show("Message:" & ex.Message, "DralaLin", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Recipients load when the group combo loses focus, not on selection change. Each item is
    ''' number~name, e.g. 9876543210~Name. The subquery matches the group by name alone, while
    ''' userid is filtered on the contacts themselves.
    ''' </summary>
    Private Sub cboGroupName_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboGroupName.LostFocus
        sql = "select Distinct ContactNo + '~' + ContactName as ContactNo from ContactDetail where Groupid in (select Groupid from GroupDetail where GroupName = '" & Replace(cboGroupName.Text, "'", "''") & "') and userid = '" & Replace(WapUserid, "'", "''") & "'"
        FillCombo(sql, ChkLstMobileNo, "ContactNo", True, True)
    End Sub
    Private Sub cboGroupName_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboGroupName.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Checks or unchecks every item in ChkLstMobileNo to match the state of ChkAllMobileNo.
    ''' </summary>
    Private Sub ChkAllMobileNo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkAllMobileNo.CheckedChanged
        If ChkAllMobileNo.Checked = True Then
            For i As Integer = 0 To ChkLstMobileNo.Items.Count - 1
                ChkLstMobileNo.SetItemChecked(i, True)
            Next
        ElseIf ChkAllMobileNo.Checked = False Then
            For i As Integer = 0 To ChkLstMobileNo.Items.Count - 1
                ChkLstMobileNo.SetItemChecked(i, False)
            Next
        End If
    End Sub
    Private Sub txtBulkMobileNo_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtBulkMobileNo.TextChanged
    End Sub
    ''' <summary>
    ''' Sends txtGroupMsg first to the checked contacts, then to the typed numbers in lstMobileNo.
    ''' Up to five numbers go in each Wap_SendSMS call as a comma-separated list. A failed batch
    ''' goes to InsertPendingDetail, and the counters reset so the next batch starts fresh.
    ''' </summary>
    Private Sub BtnBulkSMS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnBulkSMS.Click
        Dim cnt As Integer = 0
        Dim Phonenumbers As String
        Dim str As String = ""
        Cursor.Current = Cursors.WaitCursor ' arrow + hourglass
        Refresh()
        Phonenumbers = ""
        cnt = 0
        For Each smsitem As Object In ChkLstMobileNo.CheckedItems
            Try
                Message("SMS Sending To - " & smsitem)
                ' Only the part before ~ is the number; 9876543210~Name gives 9876543210.
                Dim smsno() As String = Split(smsitem, "~")
                ' Each number is prefixed with a comma, and Mid(..., 2) later drops the leading
                ' one: ",111,222" becomes "111,222".
                Phonenumbers = Phonenumbers & "," & smsno(0)
                cnt = cnt + 1
                ' With 12 checked items, the 5th and 10th items each trigger a batch of five, and
                ' the last two are sent after the loop.
                If cnt = 5 Then
                    If Phonenumbers <> "" Then
                        str = Wap_SendSMS(txtGroupMsg.Text, Mid(Phonenumbers, 2))
                        Message("SMS Sending To - " & Mid(Phonenumbers, 2))
                        Phonenumbers = "" : cnt = 0
                    End If
                End If
            Catch ex As Exception
                ' Phonenumbers is passed here as built, with its leading comma included.
                InsertPendingDetail(Phonenumbers, txtGroupMsg.Text)
                Message(ex.Message)
                Phonenumbers = "" : cnt = 0
            End Try
        Next
        ' Sends the remainder of fewer than five numbers, if any.
        If Phonenumbers <> "" Then
            Try
                str = Wap_SendSMS(txtGroupMsg.Text, Mid(Phonenumbers, 2))
                Message(str)
            Catch ex As Exception
                InsertPendingDetail(Phonenumbers, txtGroupMsg.Text)
                Message(ex.Message)
            End Try
        End If
        ' Counters reset so the lstMobileNo numbers form their own batches and are never mixed
        ' with contact numbers.
        Phonenumbers = "" : cnt = 0
        For inx As Integer = 0 To lstMobileNo.Items.Count - 1
            Phonenumbers = Phonenumbers & "," & lstMobileNo.Items(inx)
            cnt = cnt + 1

            Try
                If cnt = 5 Then
                    If Phonenumbers <> "" Then
                        str = Wap_SendSMS(txtGroupMsg.Text, Mid(Phonenumbers, 2))
                        Message("SMS Sending To - " & Mid(Phonenumbers, 2))
                        Phonenumbers = "" : cnt = 0
                    End If
                End If
            Catch ex As Exception
                InsertPendingDetail(Phonenumbers, txtGroupMsg.Text)
                Message(ex.Message)
                Phonenumbers = "" : cnt = 0
            End Try
        Next
        If Phonenumbers <> "" Then
            Try
                str = Wap_SendSMS(txtGroupMsg.Text, Mid(Phonenumbers, 2))
                Message(str)
            Catch ex As Exception
                InsertPendingDetail(Phonenumbers, txtGroupMsg.Text)
                Message(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Logs a sent message to SendSMSDetail, opening conmaster if it is closed or broken. Text of
    ''' up to 159 characters becomes one row; longer text is split into consecutive 159-character
    ''' rows with the same number, date and time.
    ''' </summary>
    Sub InsertSendDetail(ByVal MobileNo As String, ByVal msg As String)
        Dim cmd As New SqlCommand

        If conmaster.State = ConnectionState.Closed Or conmaster.State = ConnectionState.Broken Then
            conmaster.Open()
        End If
        ' A 159-character message takes this branch; one of 160 characters goes to the split loop.
        If Len(msg) <= 159 Then
            sql = "Insert into SendSMSDetail(MobileNo,MsgDet,SMSDate,SMSTime,WapMob) values ("
            sql = sql & "@MobileNo"
            sql = sql & ",'" & Replace(msg, "'", "''") & "'"
            sql = sql & ",'" & Format(Today.Date, "yyyy-MM-dd") & "'"
            sql = sql & ",'" & Format(Date.Now, "HH:mm") & "'"
            ' The route flag is M when MobileAccess is True and W otherwise; it follows that
            ' global, not the route this message actually took.
            sql += ",'" & IIf(MobileAccess = True, "M", "W") & "'"
            sql += ")"
            cmd = New SqlCommand(sql, conmaster)
            cmd.Parameters.AddWithValue("@MobileNo", If(MobileNo, ""))
            cmd.ExecuteNonQuery()

        Else
            Dim tmpstr As String
            tmpstr = msg
            ' For 400 characters, the rows hold characters 1-159, 160-318 and 319-400. Mid(tmpstr,
            ' 160) returns an empty string once fewer than 160 characters remain, which ends the
            ' loop.
            Do Until tmpstr = ""
                sql = "Insert into SendSMSDetail(MobileNo,MsgDet,SMSDate,SMSTime,WapMob) values ("
                sql = sql & "@MobileNo"
                sql = sql & ",'" & Replace(Mid(tmpstr, 1, 159), "'", "''") & "'"
                sql = sql & ",'" & Format(Today.Date, "yyyy-MM-dd") & "'"
                sql = sql & ",'" & Format(Date.Now, "HH:mm") & "'"
                sql += ",'" & IIf(MobileAccess = True, "M", "W") & "'"
                sql += ")"
                cmd = New SqlCommand(sql, conmaster)
                cmd.Parameters.AddWithValue("@MobileNo", If(MobileNo, ""))
                cmd.ExecuteNonQuery()
                tmpstr = Mid(tmpstr, 160)
            Loop

        End If


    End Sub


End Class
