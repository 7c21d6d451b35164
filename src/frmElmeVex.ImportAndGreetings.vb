' Imports contacts from an Excel worksheet into the ContactDetail and GroupDetail tables, lists
' contacts whose birthday or anniversary falls on a chosen day and sends each one a greeting, and
' counts message parts. Browsing opens the workbook through Excel automation and fills
' chkexecsheet with sheet names. Loading then reads the selected sheet through OLE DB into
' dgcontact, and saving walks those grid rows. The two view buttons fill dgConView and a greeting
' template, and the send button works through that grid. Loading relies on an earlier browse,
' because it reads both OpenFileDialog1.FileName and the selected sheet name.
Imports System.Text
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmElmeVex
    Inherits System.Windows.Forms.Form

    Private Sub txtremmsg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtremmsg.TextChanged
        Message("Length :" & CType(sender, TextBox).Text.Length)
    End Sub

#Region "Edited Code for Contacts by Excel"


    Private Sub btnbrws_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbrws.Click
        ' Cancelling the dialog leaves the path box and the sheet list as they were.
        If Me.OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        txtfilepath.Text = OpenFileDialog1.FileName
        ImportContactSheets(txtfilepath.Text)
    End Sub

    Public Sub ImportContactSheets(ByVal pathname As String)
        ' Quits the Excel instance held from an earlier browse before objExcel is replaced with a
        ' new one.
        If objExcel IsNot Nothing Then objExcel.Quit()
        objExcel = CreateObject("Excel.Application")
        objWorkBook = objExcel.Workbooks.Open(pathname)
        chkexecsheet.Items.Clear()
        ' Each worksheet name becomes one list item, and btnload_Click later queries the selected
        ' one.
        For Each objSheet In objWorkBook.Worksheets
            chkexecsheet.Items.Add(objSheet.Name)
        Next

    End Sub

#End Region


    Private Sub btnload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnload.Click

        Dim fileExt As String
        ' The path comes from the dialog rather than txtfilepath.
        Dim excelPath As String = OpenFileDialog1.FileName
        fileExt = Path.GetExtension(excelPath)
        Dim ConStrXls As String = "Provider=Microsoft.JET.OLEDB.4.0;Data Source={0};Extended Properties='Excel 8.0;HDR={1}'"
        Dim ConStrXlsx As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Extended Properties='Excel 12.0 Xml;HDR={1}'"
        ' HDR=yes makes the sheet's first row the column names, which the save step relies on for
        ' ContactNo, GroupName and contactname.
        Dim hdr As String = "yes"

        ' ConStr stays empty for any other extension, including no file chosen, and the check
        ' below stops there. For example, "Book.XLSX" lowercases to ".xlsx" and gets the ACE
        ' provider.
        Dim ConStr As String = String.Empty
        '  Here We Make Connection Excel connection on according .xls or .xlsx
        Select Case fileExt.ToLower()
            Case ".xls"
                'Excel 97-03
                ConStr = String.Format(ConStrXls, excelPath, hdr)
            Case ".xlsx"
                'Excel 07
                ConStr = String.Format(ConStrXlsx, excelPath, hdr)
        End Select
        If ConStr = String.Empty Then Message("Select an Excel File") : Exit Sub

        'Here we are applying Query 
        Dim TableName As String
        ' This first connection only produces the table name, which is taken from the selected
        ' list item and not from the schema table read here.
        Using Con As New OleDb.OleDbConnection(ConStr)
            Using cmd As New OleDb.OleDbCommand()
                cmd.Connection = Con
                Con.Open()
                Dim dt As DataTable = Con.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, Nothing)
                TableName = chkexecsheet.SelectedItem
                ' OLE DB exposes a worksheet as a table whose name ends in $, so the sheet
                ' Contacts is queried as [Contacts$].
                TableName = TableName & "$"
                Con.Close()
            End Using
        End Using

        ' Here we convert .xls/xlsx File To Datatable
        Using Con As New OleDb.OleDbConnection(ConStr)
            Using cmd As New OleDb.OleDbCommand()
                Using oda As New OleDb.OleDbDataAdapter()
                    Dim dt As New DataTable()
                    cmd.CommandText = "SELECT * From [" & TableName & "]"
                    cmd.Connection = Con
                    Con.Open()
                    oda.SelectCommand = cmd
                    oda.Fill(dt)
                    Con.Close()
                    'Here bind datatable to the gridview
                    dgcontact.DataSource = dt
                End Using
            End Using
        End Using
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        Try
            Dim ctCmd As System.Data.SqlClient.SqlCommand
            Dim SqlString As String
            Dim ContactId, groupid As String
            Dim ctDataTable As New DataTable
            Dim ContactSqlString As String

            txtExcelFile.Clear()
            ' When checked, every contact and then every group of the current user is deleted
            ' first, so the import replaces that user's data instead of adding to it.
            If chkAllDelete.Checked = True Then
                SqlString = "Delete from  ContactDetail where userid = '" & Replace(WapUserid, "'", "''") & "'"
                If conmaster.State <> ConnectionState.Open Then conmaster.Open()
                ctCmd = New SqlCommand(SqlString, conmaster)
                ctCmd.ExecuteNonQuery()

                SqlString = "Delete from GroupDetail where userid = '" & Replace(WapUserid, "'", "''") & "'"
                If conmaster.State <> ConnectionState.Open Then conmaster.Open()
                ctCmd = New SqlCommand(SqlString, conmaster)
                ctCmd.ExecuteNonQuery()

            End If

            ' If the query below returns a row, its value overwrites this result.
            ContactId = RtnMaxID("ContactDetail", "Contactid")
            Call dbConnection()
            If conmaster.State <> ConnectionState.Open Then conmaster.Open()
            ' The next id is one past the table-wide maximum, so an empty table starts at 1.
            SqlString = "select isnull(max(contactid),0) + 1  as MaxID from ContactDetail"
            ctDataTable = New DataTable
            ctDataTable = ReturnDT(SqlString, conmaster, True, Nothing, False)
            If ctDataTable.Rows.Count > 0 Then
                ContactId = Val(ctDataTable.Rows(0).Item("Maxid").ToString)
            End If
            ContactSqlString = ""
            ' Each row with a non-empty ContactNo yields one insert. Skipped rows still advance
            ' the progress label.
            For variable = 0 To dgcontact.Rows.Count - 1
                With dgcontact.Rows(variable)
                    If .Cells("ContactNo").Value.ToString <> "" Then
                        ' The group is looked up by name within the current user. A missing result
                        ' gives Val 0, which leads to the group being created.
                        groupid = ReturnDtVal("Select Groupid from GroupDetail where GroupName ='" & _
                                              Replace(.Cells("GroupName").Value.ToString(), "'", "''") & "' and userid = '" & Replace(WapUserid, "'", "''") & "'", "Groupid", conmaster, True, Nothing, False)

                        If Val(groupid) = 0 Then
                            ' A new group id is the maximum over all users plus one. The group is
                            ' inserted at once, so a later row with the same name finds it.
                            SqlString = "select isnull(max(groupid),0) + 1  as MaxID from GroupDetail"
                            ctDataTable = New DataTable
                            ctDataTable = ReturnDT(SqlString, conmaster, True, Nothing, False)
                            If ctDataTable.Rows.Count > 0 Then
                                groupid = ctDataTable.Rows(0).Item("Maxid").ToString
                            End If
                            SqlString = "Insert into GroupDetail(Groupid,GroupName,Userid) values ("
                            SqlString = SqlString & "'" & Val(groupid) & "'"
                            SqlString = SqlString & ",'" & _
                                                  Replace(.Cells("GroupName").Value.ToString(), "'", "''") & "'"
                            SqlString = SqlString & ",'" & Replace(WapUserid, "'", "''") & "'"
                            SqlString = SqlString & ")"
                            ctCmd = New SqlCommand(SqlString, conmaster)
                            ctCmd.ExecuteNonQuery()
                        End If

                        ' Contact inserts are appended to one batch that runs after the loop. Ids
                        ' rise from ContactId, so a start of 41 with three qualifying rows gives
                        ' 41, 42 and 43.
                        ContactSqlString = ContactSqlString & "Insert into ContactDetail(Contactid, Groupid,Userid, ContactName, ContactNo"
                        ContactSqlString = ContactSqlString & ") values ("
                        ContactSqlString = ContactSqlString & "'" & ContactId & "'"
                        ContactSqlString = ContactSqlString & ",'" & groupid & "'"
                        ContactSqlString = ContactSqlString & ",'" & Replace(WapUserid, "'", "''") & "'"
                        ' Apostrophes in the name are removed, not doubled.
                        ContactSqlString = ContactSqlString & ",'" & Replace(.Cells("contactname").Value.ToString(), "'", "") & "'"
                        ' Mid keeps only the first 10 characters, so "0012345678901" is stored as
                        ' "0012345678".
                        ContactSqlString = ContactSqlString & ",'" & Replace(Mid(.Cells("ContactNo").Value.ToString(), 1, 10), "'", "''") & "'"
                        ContactSqlString = ContactSqlString & ")"
                        ContactId = ContactId + 1
                    End If
                    ' Shows the zero-based row index over the last index. Refresh repaints the
                    ' label while the loop keeps the UI thread busy.
                    lblMessage.Text = "Saving :" & variable & " / " & dgcontact.Rows.Count - 1
                    lblMessage.Refresh()
                End With
            Next

            ' Runs only when at least one row qualified. Groups inserted inside the loop remain
            ' even if this batch fails.
            If ContactSqlString <> "" Then
                ctCmd = New SqlCommand(ContactSqlString, conmaster)
                ctCmd.ExecuteNonQuery()
            End If
            conmaster.Close()

            Call ClearForm()
            Call Message("Saved")
            btnbrws.Focus()
        Catch ex As Exception
            ' On any error the connection is closed and the message shown. ClearForm is skipped,
            ' so the grid keeps its rows.
            If conmaster.State = ConnectionState.Open Then
                Try
                    conmaster.Close()
                Catch ex1 As Exception
                    conmaster.Close()
                End Try

            End If
            MessageBox.Show("Message:" & ex.Message, "DralaLin", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "Edited for DOB SMS "

    Private Sub BtnBirthDayview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBirthDayview.Click
        Dim ctDataTable As DataTable

        ' Selects contacts flagged ChkDoB = 'Y' whose Dob day and month both equal those of
        ' DtpDob. Both BETWEEN bounds are the same value, so each acts as an equality test and the
        ' year is ignored. For example, a picked date of 2024-03-15 matches a Dob of 1990-03-15.
        ' Style 103 formats the date as dd/mm/yyyy.
        sql = "select contactid,contactname,contactno, CONVERT(varchar(30),Dob,103) DateofBirth from contactdetail as p where userid = '" & Replace(WapUserid, "'", "''") & "' "
        sql = sql & " and ("
        sql = sql & " (isnull(ChkDoB,'N')= 'Y' and Datepart(day,p.DoB) between Datepart(day,'" & Format(DtpDob.Value, "yyyy-MM-dd") & "') and Datepart(day,'" & Format(DtpDob.Value, "yyyy-MM-dd") & "')"

        sql = sql & " and   Datepart(month,p.DoB)   between     Datepart(month,'" & Format(DtpDob.Value, "yyyy-MM-dd") & "') and Datepart(month,'" & Format(DtpDob.Value, "yyyy-MM-dd") & "'))"

        sql = sql & " )"

        ctDataTable = New DataTable
        ctDataTable = ReturnDT(sql, Nothing, False, Nothing, False)
        dgConView.DataSource = ctDataTable
        ' [CONTACTNAME] is replaced with each row's name when sending.
        txtContactSMSDet.Text = StrCompName & " Mr./Mrs. [CONTACTNAME] Wish you a Many More Happy Return of the Day"

    End Sub

    Private Sub BtndobSms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtndobSms.Click
        Dim ActionRes As String = ""
        Dim MobileNo As String
        ' The wait cursor covers the send loop.
        Cursor.Current = Cursors.WaitCursor
        Me.Refresh()
        MobileNo = ""

        ' Recipients are whatever rows dgConView currently holds, whether from the birthday or the
        ' anniversary view.
        For i As Integer = 0 To dgConView.RowCount - 1

            MobileNo = dgConView.Rows(i).Cells("ContactNo").Value.ToString
            Dim contactname As String = dgConView.Rows(i).Cells("contactname").Value.ToString
            ' Each row gets its own copy of the template with the name filled in.
            Dim SendMessage As String = Replace(txtContactSMSDet.Text, "[CONTACTNAME]", contactname)
            Try
                ' The number is cleared only after Wap_SendSMS returns. If the send throws, MobileNo
                ' still holds the number, so the catch block can queue it. Rows with an empty
                ' number are skipped without queuing.
                If MobileNo <> "" Then
                    ActionRes = Wap_SendSMS(SendMessage, MobileNo)
                    Message("SMS Sending To - " & MobileNo)
                    MobileNo = ""
                End If
            Catch ex As Exception
                ' The personalised text is queued together with the number that failed.
                Call InsertPendingDetail(MobileNo, SendMessage)
                Message(ex.Message)
            End Try
        Next
    End Sub

#End Region

#Region "Edited for Annv SMS "

    Private Sub BtnAnniView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAnniView.Click
        Dim ctDataTable As DataTable

        sql = "select contactid,contactname,contactno, CONVERT(varchar(30),AnniDate,103) AnniDate from contactdetail as p where userid = '" & Replace(WapUserid, "'", "''") & "' "
        sql = sql & " and ("
        ' Same matching as the birthday view, but on AnniDate with the chkAnnv flag.
        sql = sql & " (isnull(chkAnnv,'N')= 'Y' and Datepart(day,p.AnniDate) between Datepart(day,'" & Format(DtpAnnv.Value, "yyyy-MM-dd") & "') and Datepart(day,'" & Format(DtpAnnv.Value, "yyyy-MM-dd") & "')"

        sql = sql & " and   Datepart(month,p.AnniDate)   between     Datepart(month,'" & Format(DtpAnnv.Value, "yyyy-MM-dd") & "') and Datepart(month,'" & Format(DtpAnnv.Value, "yyyy-MM-dd") & "'))"

        sql = sql & " )"

        ctDataTable = New DataTable
        ctDataTable = ReturnDT(sql, Nothing, False, Nothing, False)
        dgConView.DataSource = ctDataTable
        ' Uses the same [CONTACTNAME] placeholder the send button replaces.
        txtContactSMSDet.Text = StrCompName & " Mr./Mrs. [CONTACTNAME] Wish you a Happy Anniversay"

    End Sub

#End Region
    Private Sub dgConView_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgConView.CellClick
        With dgConView
            ' The birthday and anniversary views list no contact to edit.
            If Not .Columns.Contains("AreaName") Then Exit Sub
            txtContactName.Text = .CurrentRow.Cells("ContactName").Value.ToString
            txtContactName.Tag = .CurrentRow.Cells("ContactId").Value.ToString
            txtAreaName.Text = .CurrentRow.Cells("AreaName").Value.ToString
            txtContactNo1.Text = .CurrentRow.Cells("ContactNo").Value.ToString
            ' A stored "Y" checks the box, and any other value, including empty, clears it.
            chkDOB.Checked = IIf(.CurrentRow.Cells("chkDob").Value.ToString = "Y", True, False)
            chkAnnv.Checked = IIf(.CurrentRow.Cells("ChkAnnv").Value.ToString = "Y", True, False)
            ' An empty date cell falls back to today, since the picker needs a date.
            DtpDob.Value = IIf(.CurrentRow.Cells("Dob").Value.ToString = "", Today.Date, .CurrentRow.Cells("Dob").Value)
            DtpAnnv.Value = IIf(.CurrentRow.Cells("AnniDate").Value.ToString = "", Today.Date, .CurrentRow.Cells("AnniDate").Value)
        End With
    End Sub
    ''' <summary>
    ''' Returns the message length and part count as text. Thresholds are tested from largest to
    ''' smallest and the first match wins. Textmode "U" uses the smaller set, and anything above the
    ''' top threshold caps at 14. For 200 characters, a mode other than "U" passes 160 but not 313,
    ''' giving 2. In mode "U" the same length passes 196, giving 4.
    ''' </summary>
    Public Function smsLenCount(ByVal msgdet As String, ByVal textmode As String) As String
        Dim msgCount As Integer = 1
        If (Len(msgdet) > 1976 And textmode <> "U") Or (Len(msgdet) > 885 And textmode = "U") Then
            msgCount = 14
        ElseIf (Len(msgdet) > 1823 And textmode <> "U") Or (Len(msgdet) > 815 And textmode = "U") Then
            msgCount = 13
        ElseIf (Len(msgdet) > 1670 And textmode <> "U") Or (Len(msgdet) > 745 And textmode = "U") Then
            msgCount = 12
        ElseIf (Len(msgdet) > 1517 And textmode <> "U") Or (Len(msgdet) > 675 And textmode = "U") Then
            msgCount = 11
        ElseIf (Len(msgdet) > 1364 And textmode <> "U") Or (Len(msgdet) > 605 And textmode = "U") Then
            msgCount = 10
        ElseIf (Len(msgdet) > 1211 And textmode <> "U") Or (Len(msgdet) > 532 And textmode = "U") Then
            msgCount = 9
        ElseIf (Len(msgdet) > 1058 And textmode <> "U") Or (Len(msgdet) > 462 And textmode = "U") Then
            msgCount = 8
        ElseIf (Len(msgdet) > 905 And textmode <> "U") Or (Len(msgdet) > 392 And textmode = "U") Then
            msgCount = 7
        ElseIf (Len(msgdet) > 752 And textmode <> "U") Or (Len(msgdet) > 322 And textmode = "U") Then
            msgCount = 6
        ElseIf (Len(msgdet) > 619 And textmode <> "U") Or (Len(msgdet) > 259 And textmode = "U") Then
            msgCount = 5
        ElseIf (Len(msgdet) > 466 And textmode <> "U") Or (Len(msgdet) > 196 And textmode = "U") Then
            msgCount = 4
        ElseIf (Len(msgdet) > 313 And textmode <> "U") Or (Len(msgdet) > 133 And textmode = "U") Then
            msgCount = 3
        ElseIf (Len(msgdet) > 160 And textmode <> "U") Or (Len(msgdet) > 70 And textmode = "U") Then
            ' At or below 160 characters, or 70 in mode "U", msgCount stays 1.
            msgCount = 2
        End If
        ' Str puts a leading space before a positive number, giving for example "Length :200
        ' Count: 2".
        Return "Length :" & msgdet.Length & " Count:" & Str(msgCount)
    End Function

End Class
