' Saves one reminder message as rows of the Reminder table, one set of rows for each selected
' phone number. The save button's handler checks the inputs and builds a base date string once. It
' then makes two passes: first over the checked entries of chkremdgroup, then over the numbers in
' listremphone. Both passes pick the same branch from the option text and insert rows through the
' shared connection conmaster. Every row reads the form's controls again at the moment it is
' built. After both passes succeed, the handler clears the two lists and the form; any exception
' closes the connection and shows its message instead.
Imports System.Data.SqlClient
Partial Public Class frmElmeVex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows written per phone number, with N as Val of the repeat text: ONCE writes 1, DAILY,
    ''' MONTHLY and YEARLY write N, and QUARTELY and HALFLY write N + 1. For example, two checked
    ''' entries and one listed number with QUARTELY and a repeat of 2 give 3 phones × 3 rows, which
    ''' is 9 inserts. Each insert is sent separately, as soon as its text and parameters are built.
    ''' </summary>
    Private Sub btnremsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnremsave.Click
        Dim dformat As String
        ' entryParts holds the pieces of one checked group entry split on "~". remDate is the base
        ' date as yyyy-MM-dd text; it is built once and written unchanged into the RemDate column
        ' of every row.
        Dim entryParts(), remDate As String
        ' mobileNo is the loop variable of the checked-item pass and is reassigned from each
        ' listed number in the second pass. In both passes it is the value bound to @MobileNo.
        Dim mobileNo As String = ""
        Dim strsql As String
        Dim cmdremsave As SqlCommand
        ' d is the base date parsed back from remDate. Branches add their offsets to it through
        ' DateAdd, which returns a new value, so d itself stays the base.
        Dim d As Date
        ' i counts the repeats from 1 to N inside each phone's branch. It sets the offset
        ' multiplier and the progress bar value.
        Dim i As Int32

        Dim dateParts() As String
        Dim index As Integer
        ' The message text is required, and an option that writes rows: one of the list, with a
        ' repeat count for DAILY, MONTHLY and YEARLY. The title goes in as it stands.
        If txtremmsg.Text = "" Then
            MsgBox("Enter Detail Here")
            txtremmsg.Focus()
            Exit Sub
        End If
        ' IndexOf compares the typed text with the list items by equality, so text that differs
        ' from every item, even only in letter case, is rejected. For the three options named
        ' here, empty or non-numeric repeat text counts as zero, because Val returns 0 for it.
        If cboremoption.Items.IndexOf(cboremoption.Text) < 0 Or (Val(cboremrepet.Text) = 0 And (cboremoption.Text = "DAILY" Or cboremoption.Text = "MONTHLY" Or cboremoption.Text = "YEARLY")) Then
            MsgBox("Select the Option and Repeat")
            cboremoption.Focus()
            Exit Sub
        End If

        ' The date is formatted with literal dashes and split into day, month and year. It is then
        ' rebuilt as yyyy-MM-dd. Every branch relies on exactly this layout for remDate, both as
        ' the stored RemDate and when parsing it back.
        dformat = Format(dtprem.Value, "dd-MM-yyyy")
        dateParts = Split(dformat, "-")
        remDate = dateParts(2) & "-" & dateParts(1) & "-" & dateParts(0)
        ' The connection is opened only when its state is not Open. A successful save leaves it
        ' open, and only the failure path closes it, so the next click reopens it here.
        If conmaster.State <> ConnectionState.Open Then
            conmaster.Open()
        End If
        ' This first command is never executed. Each insert below builds a fresh command with its
        ' own parameters, so a parameter from one row never carries into the next.
        cmdremsave = New SqlCommand



        Try
            ' Val returns 0 for empty or non-numeric text. Only ONCE, QUARTELY and HALFLY get here
            ' with it, and they still write their single row. The bar's maximum and the loop
            ' bounds come from the same text, so the values set below never pass the maximum.
            progrem.Maximum = Val(cboremrepet.Text)

            ' Each checked item is used as text. From an entry such as number~rest, only the part
            ' before the first "~" is kept; an entry without "~" is used whole. The progress bar
            ' is driven again for each phone, so it runs from 1 to N once per phone rather than
            ' once per save.
            For Each mobileNo In chkremdgroup.CheckedItems
                entryParts = Split(mobileNo, "~")
                mobileNo = entryParts(0)

                ' The option text is matched against these exact spellings, the items of the list.
                If cboremoption.Text = "ONCE" Then

                    ' ONCE writes a single row with code 'O' whose BeforeDate equals RemDate, and
                    ' it never moves the progress bar. Title, Detail and MobileNo go through
                    ' parameters. The dates, the option code, the Y/N flags and WapUserid are
                    ' spliced into the SQL text.
                    strsql = " insert into Reminder(Title,Detail,RemDate,RemTime,RemOption,BeforeDate,"
                    strsql = strsql & " BeforeTime,Active,SendSms,MobileNo,Userid)"
                    strsql = strsql & " Values ("
                    strsql = strsql & "@Title"
                    strsql = strsql & ",@Detail"
                    strsql = strsql & ",'" & remDate & "'"
                    ' RemTime comes from the clock when this row's text is built, so rows from one
                    ' save can carry slightly different times.
                    strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                    strsql = strsql & ",'O'"
                    strsql = strsql & ",'" & remDate & "'"
                    strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                    ' Active and SendSms are read from their check boxes for every row: 'Y' when
                    ' checked, 'N' otherwise. Changing a box while a save is running is not
                    ' possible, because the handler holds the UI thread.
                    strsql = strsql & ",'" & IIf(chkremactive.Checked = True, "Y", "N") & "'"
                    strsql = strsql & ",'" & IIf(chkremsend.Checked = True, "Y", "N") & "'"
                    strsql = strsql & ",@MobileNo"
                    strsql = strsql & ",'" & WapUserid & "'"
                    strsql = strsql & ")"

                    ' The command is bound to conmaster, opened above. ExecuteNonQuery sends the
                    ' row before the loop moves on, so a failure later in the save leaves this row
                    ' already written.
                    cmdremsave = New SqlCommand(strsql, conmaster)
                    cmdremsave.Parameters.AddWithValue("@Title", Txtremtit.Text)
                    cmdremsave.Parameters.AddWithValue("@Detail", txtremmsg.Text)
                    cmdremsave.Parameters.AddWithValue("@MobileNo", mobileNo)
                    cmdremsave.ExecuteNonQuery()

                ElseIf cboremoption.Text = "DAILY" Then



                    ' For DAILY with a repeat of 3, the rows get BeforeDate base+1, base+2 and
                    ' base+3 days. No row falls on the base day itself, while RemDate stays the
                    ' base in all three.
                    For i = 1 To Val(cboremrepet.Text)
                        progrem.Value = i
                        strsql = " insert into Reminder(Title,Detail,RemDate,RemTime,RemOption,BeforeDate,"
                        strsql = strsql & " BeforeTime,Active,SendSms,MobileNo,Userid)"
                        strsql = strsql & " Values ("
                        strsql = strsql & "@Title"
                        strsql = strsql & ",@Detail"
                        strsql = strsql & ",'" & remDate & "'"
                        strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                        strsql = strsql & ",'D'"

                        ' Parsing remDate back gives a Date at midnight for the date arithmetic. It is
                        ' re-parsed on each pass, so every offset starts from the same base. The
                        ' fixed digit layout makes the round trip independent of culture.
                        d = DateTime.ParseExact(remDate, "yyyy-MM-dd", Nothing)
                        ' Adding whole days rolls over month and year ends. For example, the last
                        ' day of a month plus one becomes the first day of the next month.
                        strsql = strsql & ",'" & Format(DateAdd("d", i, d), "yyyy-MM-dd") & "'"
                        strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                        strsql = strsql & ",'" & IIf(chkremactive.Checked = True, "Y", "N") & "'"
                        strsql = strsql & ",'" & IIf(chkremsend.Checked = True, "Y", "N") & "'"
                        strsql = strsql & ",@MobileNo"
                        strsql = strsql & ",'" & WapUserid & "'"
                        strsql = strsql & ")"

                        cmdremsave = New SqlCommand(strsql, conmaster)
                        cmdremsave.Parameters.AddWithValue("@Title", Txtremtit.Text)
                        cmdremsave.Parameters.AddWithValue("@Detail", txtremmsg.Text)
                        cmdremsave.Parameters.AddWithValue("@MobileNo", mobileNo)
                        cmdremsave.ExecuteNonQuery()

                    Next i
                ElseIf cboremoption.Text = "MONTHLY" Then
                    ' MONTHLY writes N rows with code 'M' at base plus i months. As with DAILY, no
                    ' row has offset zero.
                    For i = 1 To Val(cboremrepet.Text)
                        progrem.Value = i
                        strsql = " insert into Reminder(Title,Detail,RemDate,RemTime,RemOption,BeforeDate,"
                        strsql = strsql & " BeforeTime,Active,SendSms,MobileNo,Userid)"
                        strsql = strsql & " Values ("
                        strsql = strsql & "@Title"
                        strsql = strsql & ",@Detail"
                        strsql = strsql & ",'" & remDate & "'"
                        strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                        strsql = strsql & ",'M'"

                        d = DateTime.ParseExact(remDate, "yyyy-MM-dd", Nothing)
                        ' DateAdd with "M" keeps the day of month where it can. Where it can't, it
                        ' clamps to the month's last day, so the 31st plus one month can land on
                        ' the 30th or the 28th/29th. Dates and times go into the SQL text in the
                        ' yyyy-MM-dd and HH:mm:ss forms, whatever the culture.
                        strsql = strsql & ",'" & Format(DateAdd("M", i, d), "yyyy-MM-dd") & "'"
                        strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                        strsql = strsql & ",'" & IIf(chkremactive.Checked = True, "Y", "N") & "'"
                        strsql = strsql & ",'" & IIf(chkremsend.Checked = True, "Y", "N") & "'"
                        strsql = strsql & ",@MobileNo"
                        strsql = strsql & ",'" & WapUserid & "'"
                        strsql = strsql & ")"

                        cmdremsave = New SqlCommand(strsql, conmaster)
                        cmdremsave.Parameters.AddWithValue("@Title", Txtremtit.Text)
                        cmdremsave.Parameters.AddWithValue("@Detail", txtremmsg.Text)
                        cmdremsave.Parameters.AddWithValue("@MobileNo", mobileNo)
                        cmdremsave.ExecuteNonQuery()

                    Next i
                ElseIf cboremoption.Text = "QUARTELY" Then
                    ' QUARTELY first writes one row at offset zero and then loops. A repeat of 2
                    ' therefore gives BeforeDate offsets of 0, 3 and 6 months, which is three rows
                    ' with code 'Q'.
                    strsql = " insert into Reminder(Title,Detail,RemDate,RemTime,RemOption,BeforeDate,"
                    strsql = strsql & " BeforeTime,Active,SendSms,MobileNo,Userid)"
                    strsql = strsql & " Values ("
                    strsql = strsql & "@Title"
                    strsql = strsql & ",@Detail"
                    strsql = strsql & ",'" & remDate & "'"
                    strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                    strsql = strsql & ",'Q'"

                    d = DateTime.ParseExact(remDate, "yyyy-MM-dd", Nothing)
                    ' Adding zero months returns the base unchanged, so this first row's
                    ' BeforeDate equals its RemDate, as in the ONCE row.
                    strsql = strsql & ",'" & Format(DateAdd("M", 0, d), "yyyy-MM-dd") & "'"
                    strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                    strsql = strsql & ",'" & IIf(chkremactive.Checked = True, "Y", "N") & "'"
                    strsql = strsql & ",'" & IIf(chkremsend.Checked = True, "Y", "N") & "'"
                    strsql = strsql & ",@MobileNo"
                    strsql = strsql & ",'" & WapUserid & "'"
                    strsql = strsql & ")"

                    cmdremsave = New SqlCommand(strsql, conmaster)
                    cmdremsave.Parameters.AddWithValue("@Title", Txtremtit.Text)
                    cmdremsave.Parameters.AddWithValue("@Detail", txtremmsg.Text)
                    cmdremsave.Parameters.AddWithValue("@MobileNo", mobileNo)
                    cmdremsave.ExecuteNonQuery()
                    ' Each offset is the counter times three, measured from the same base rather
                    ' than from the previous row. A clamp on one row therefore never carries into
                    ' later ones. For a base on the 31st, a three-month target with 30 days gives
                    ' the 30th, while a six-month target with 31 days gives the 31st again.
                    For i = 1 To Val(cboremrepet.Text)
                        progrem.Value = i
                        strsql = " insert into Reminder(Title,Detail,RemDate,RemTime,RemOption,BeforeDate,"
                        strsql = strsql & " BeforeTime,Active,SendSms,MobileNo,Userid)"
                        strsql = strsql & " Values ("
                        strsql = strsql & "@Title"
                        strsql = strsql & ",@Detail"
                        strsql = strsql & ",'" & remDate & "'"
                        strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                        strsql = strsql & ",'Q'"

                        d = DateTime.ParseExact(remDate, "yyyy-MM-dd", Nothing)
                        strsql = strsql & ",'" & Format(DateAdd("M", i * 3, d), "yyyy-MM-dd") & "'"
                        strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                        strsql = strsql & ",'" & IIf(chkremactive.Checked = True, "Y", "N") & "'"
                        strsql = strsql & ",'" & IIf(chkremsend.Checked = True, "Y", "N") & "'"
                        strsql = strsql & ",@MobileNo"
                        strsql = strsql & ",'" & WapUserid & "'"
                        strsql = strsql & ")"

                        cmdremsave = New SqlCommand(strsql, conmaster)
                        cmdremsave.Parameters.AddWithValue("@Title", Txtremtit.Text)
                        cmdremsave.Parameters.AddWithValue("@Detail", txtremmsg.Text)
                        cmdremsave.Parameters.AddWithValue("@MobileNo", mobileNo)
                        cmdremsave.ExecuteNonQuery()
                    Next i
                ElseIf cboremoption.Text = "HALFLY" Then
                    ' HALFLY mirrors QUARTELY with code 'H' and a six-month step. A repeat of 2
                    ' gives offsets of 0, 6 and 12 months, which is three rows.
                    strsql = " insert into Reminder(Title,Detail,RemDate,RemTime,RemOption,BeforeDate,"
                    strsql = strsql & " BeforeTime,Active,SendSms,MobileNo,Userid)"
                    strsql = strsql & " Values ("
                    strsql = strsql & "@Title"
                    strsql = strsql & ",@Detail"
                    strsql = strsql & ",'" & remDate & "'"
                    strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                    strsql = strsql & ",'H'"
                    d = DateTime.ParseExact(remDate, "yyyy-MM-dd", Nothing)


                    strsql = strsql & ",'" & Format(DateAdd("M", 0, d), "yyyy-MM-dd") & "'"
                    strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                    strsql = strsql & ",'" & IIf(chkremactive.Checked = True, "Y", "N") & "'"
                    strsql = strsql & ",'" & IIf(chkremsend.Checked = True, "Y", "N") & "'"
                    strsql = strsql & ",@MobileNo"
                    strsql = strsql & ",'" & WapUserid & "'"
                    strsql = strsql & ")"

                    cmdremsave = New SqlCommand(strsql, conmaster)
                    cmdremsave.Parameters.AddWithValue("@Title", Txtremtit.Text)
                    cmdremsave.Parameters.AddWithValue("@Detail", txtremmsg.Text)
                    cmdremsave.Parameters.AddWithValue("@MobileNo", mobileNo)
                    cmdremsave.ExecuteNonQuery()
                    For i = 1 To Val(cboremrepet.Text)
                        progrem.Value = i
                        strsql = " insert into Reminder(Title,Detail,RemDate,RemTime,RemOption,BeforeDate,"
                        strsql = strsql & " BeforeTime,Active,SendSms,MobileNo,Userid)"
                        strsql = strsql & " Values ("
                        strsql = strsql & "@Title"
                        strsql = strsql & ",@Detail"
                        strsql = strsql & ",'" & remDate & "'"
                        strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                        strsql = strsql & ",'H'"

                        d = DateTime.ParseExact(remDate, "yyyy-MM-dd", Nothing)
                        ' An offset of i × 6 months at i = 2 reaches the same day one year on. For
                        ' a base of 29 February, it clamps to the 28th when that year has no 29th.
                        strsql = strsql & ",'" & Format(DateAdd("M", i * 6, d), "yyyy-MM-dd") & "'"
                        strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                        strsql = strsql & ",'" & IIf(chkremactive.Checked = True, "Y", "N") & "'"
                        strsql = strsql & ",'" & IIf(chkremsend.Checked = True, "Y", "N") & "'"
                        strsql = strsql & ",@MobileNo"
                        strsql = strsql & ",'" & WapUserid & "'"
                        strsql = strsql & ")"

                        cmdremsave = New SqlCommand(strsql, conmaster)
                        cmdremsave.Parameters.AddWithValue("@Title", Txtremtit.Text)
                        cmdremsave.Parameters.AddWithValue("@Detail", txtremmsg.Text)
                        cmdremsave.Parameters.AddWithValue("@MobileNo", mobileNo)
                        cmdremsave.ExecuteNonQuery()
                    Next i
                ElseIf cboremoption.Text = "YEARLY" Then

                    ' YEARLY writes N rows with code 'Y' at base plus i years, with no row at
                    ' offset zero.
                    For i = 1 To Val(cboremrepet.Text)
                        progrem.Value = i
                        strsql = " insert into Reminder(Title,Detail,RemDate,RemTime,RemOption,BeforeDate,"
                        strsql = strsql & " BeforeTime,Active,SendSms,MobileNo,Userid)"
                        strsql = strsql & " Values ("
                        strsql = strsql & "@Title"
                        strsql = strsql & ",@Detail"
                        strsql = strsql & ",'" & remDate & "'"
                        strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                        strsql = strsql & ",'Y'"

                        d = DateTime.ParseExact(remDate, "yyyy-MM-dd", Nothing)
                        ' A base of 29 February plus one year falls on 28 February, because
                        ' DateAdd clamps to the last day of the shorter month.
                        strsql = strsql & ",'" & Format(DateAdd("yyyy", i, d), "yyyy-MM-dd") & "'"
                        ' In this branch BeforeTime receives the base date formatted without a
                        ' time. Every other branch writes the current time into that column.
                        strsql = strsql & ",'" & Format(d, "yyyy-MM-dd") & "'"
                        strsql = strsql & ",'" & IIf(chkremactive.Checked = True, "Y", "N") & "'"
                        strsql = strsql & ",'" & IIf(chkremsend.Checked = True, "Y", "N") & "'"
                        strsql = strsql & ",@MobileNo"
                        strsql = strsql & ",'" & WapUserid & "'"
                        strsql = strsql & ")"

                        cmdremsave = New SqlCommand(strsql, conmaster)
                        cmdremsave.Parameters.AddWithValue("@Title", Txtremtit.Text)
                        cmdremsave.Parameters.AddWithValue("@Detail", txtremmsg.Text)
                        cmdremsave.Parameters.AddWithValue("@MobileNo", mobileNo)
                        cmdremsave.ExecuteNonQuery()
                    Next i
                End If
            Next mobileNo

            ' The second pass walks the typed phone list. Its numbers are used whole, with no "~"
            ' split. A number that is both checked in the group and present in this list gets two
            ' full sets of rows, because nothing removes duplicates.
            If listremphone.Items.Count > 0 Then
                For index = 0 To listremphone.Items.Count - 1


                    ' Each list item becomes mobileNo as text; the value from the checked-item
                    ' pass is simply overwritten.
                    mobileNo = listremphone.Items(index)

                    ' These branches repeat the first pass line for line, with the same codes,
                    ' offsets and columns. A change made to one pass must also be made here, or
                    ' numbers from the two lists get different rows.
                    If cboremoption.Text = "ONCE" Then

                        strsql = " insert into Reminder(Title,Detail,RemDate,RemTime,RemOption,BeforeDate,"
                        strsql = strsql & " BeforeTime,Active,SendSms,MobileNo,Userid)"
                        strsql = strsql & " Values ("
                        strsql = strsql & "@Title"
                        strsql = strsql & ",@Detail"
                        strsql = strsql & ",'" & remDate & "'"
                        strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                        strsql = strsql & ",'O'"
                        strsql = strsql & ",'" & remDate & "'"
                        strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                        strsql = strsql & ",'" & IIf(chkremactive.Checked = True, "Y", "N") & "'"
                        strsql = strsql & ",'" & IIf(chkremsend.Checked = True, "Y", "N") & "'"
                        strsql = strsql & ",@MobileNo"
                        strsql = strsql & ",'" & WapUserid & "'"
                        strsql = strsql & ")"

                        cmdremsave = New SqlCommand(strsql, conmaster)
                        cmdremsave.Parameters.AddWithValue("@Title", Txtremtit.Text)
                        cmdremsave.Parameters.AddWithValue("@Detail", txtremmsg.Text)
                        cmdremsave.Parameters.AddWithValue("@MobileNo", mobileNo)
                        cmdremsave.ExecuteNonQuery()

                    ElseIf cboremoption.Text = "DAILY" Then



                        ' The progress bar restarts at 1 for each listed number, just as it does
                        ' for each checked entry.
                        For i = 1 To Val(cboremrepet.Text)
                            progrem.Value = i
                            strsql = " insert into Reminder(Title,Detail,RemDate,RemTime,RemOption,BeforeDate,"
                            strsql = strsql & " BeforeTime,Active,SendSms,MobileNo,Userid)"
                            strsql = strsql & " Values ("
                            strsql = strsql & "@Title"
                            strsql = strsql & ",@Detail"
                            strsql = strsql & ",'" & remDate & "'"
                            strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                            strsql = strsql & ",'D'"

                            d = DateTime.ParseExact(remDate, "yyyy-MM-dd", Nothing)
                            strsql = strsql & ",'" & Format(DateAdd("d", i, d), "yyyy-MM-dd") & "'"
                            strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                            strsql = strsql & ",'" & IIf(chkremactive.Checked = True, "Y", "N") & "'"
                            strsql = strsql & ",'" & IIf(chkremsend.Checked = True, "Y", "N") & "'"
                            strsql = strsql & ",@MobileNo"
                            strsql = strsql & ",'" & WapUserid & "'"
                            strsql = strsql & ")"

                            cmdremsave = New SqlCommand(strsql, conmaster)
                            cmdremsave.Parameters.AddWithValue("@Title", Txtremtit.Text)
                            cmdremsave.Parameters.AddWithValue("@Detail", txtremmsg.Text)
                            cmdremsave.Parameters.AddWithValue("@MobileNo", mobileNo)
                            cmdremsave.ExecuteNonQuery()

                        Next i
                    ElseIf cboremoption.Text = "MONTHLY" Then
                        ' MONTHLY here matches the first pass: N rows at base plus i months, each
                        ' from the base parsed afresh.
                        For i = 1 To Val(cboremrepet.Text)
                            progrem.Value = i
                            strsql = " insert into Reminder(Title,Detail,RemDate,RemTime,RemOption,BeforeDate,"
                            strsql = strsql & " BeforeTime,Active,SendSms,MobileNo,Userid)"
                            strsql = strsql & " Values ("
                            strsql = strsql & "@Title"
                            strsql = strsql & ",@Detail"
                            strsql = strsql & ",'" & remDate & "'"
                            strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                            strsql = strsql & ",'M'"

                            d = DateTime.ParseExact(remDate, "yyyy-MM-dd", Nothing)
                            strsql = strsql & ",'" & Format(DateAdd("M", i, d), "yyyy-MM-dd") & "'"
                            strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                            strsql = strsql & ",'" & IIf(chkremactive.Checked = True, "Y", "N") & "'"
                            strsql = strsql & ",'" & IIf(chkremsend.Checked = True, "Y", "N") & "'"
                            strsql = strsql & ",@MobileNo"
                            strsql = strsql & ",'" & WapUserid & "'"
                            strsql = strsql & ")"

                            cmdremsave = New SqlCommand(strsql, conmaster)
                            cmdremsave.Parameters.AddWithValue("@Title", Txtremtit.Text)
                            cmdremsave.Parameters.AddWithValue("@Detail", txtremmsg.Text)
                            cmdremsave.Parameters.AddWithValue("@MobileNo", mobileNo)
                            cmdremsave.ExecuteNonQuery()

                        Next i
                    ElseIf cboremoption.Text = "QUARTELY" Then
                        ' The QUARTELY first row at offset zero is written before the loop, so it
                        ' is inserted even when the repeat text is empty and Val gives 0.
                        strsql = " insert into Reminder(Title,Detail,RemDate,RemTime,RemOption,BeforeDate,"
                        strsql = strsql & " BeforeTime,Active,SendSms,MobileNo,Userid)"
                        strsql = strsql & " Values ("
                        strsql = strsql & "@Title"
                        strsql = strsql & ",@Detail"
                        strsql = strsql & ",'" & remDate & "'"
                        strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                        strsql = strsql & ",'Q'"

                        d = DateTime.ParseExact(remDate, "yyyy-MM-dd", Nothing)
                        strsql = strsql & ",'" & Format(DateAdd("M", 0, d), "yyyy-MM-dd") & "'"
                        strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                        strsql = strsql & ",'" & IIf(chkremactive.Checked = True, "Y", "N") & "'"
                        strsql = strsql & ",'" & IIf(chkremsend.Checked = True, "Y", "N") & "'"
                        strsql = strsql & ",@MobileNo"
                        strsql = strsql & ",'" & WapUserid & "'"
                        strsql = strsql & ")"

                        cmdremsave = New SqlCommand(strsql, conmaster)
                        cmdremsave.Parameters.AddWithValue("@Title", Txtremtit.Text)
                        cmdremsave.Parameters.AddWithValue("@Detail", txtremmsg.Text)
                        cmdremsave.Parameters.AddWithValue("@MobileNo", mobileNo)
                        cmdremsave.ExecuteNonQuery()
                        ' The loop adds rows at 3, 6, 9 … months, up to 3 × N, all measured from
                        ' the same base.
                        For i = 1 To Val(cboremrepet.Text)
                            progrem.Value = i
                            strsql = " insert into Reminder(Title,Detail,RemDate,RemTime,RemOption,BeforeDate,"
                            strsql = strsql & " BeforeTime,Active,SendSms,MobileNo,Userid)"
                            strsql = strsql & " Values ("
                            strsql = strsql & "@Title"
                            strsql = strsql & ",@Detail"
                            strsql = strsql & ",'" & remDate & "'"
                            strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                            strsql = strsql & ",'Q'"

                            d = DateTime.ParseExact(remDate, "yyyy-MM-dd", Nothing)
                            strsql = strsql & ",'" & Format(DateAdd("M", i * 3, d), "yyyy-MM-dd") & "'"
                            strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                            strsql = strsql & ",'" & IIf(chkremactive.Checked = True, "Y", "N") & "'"
                            strsql = strsql & ",'" & IIf(chkremsend.Checked = True, "Y", "N") & "'"
                            strsql = strsql & ",@MobileNo"
                            strsql = strsql & ",'" & WapUserid & "'"
                            strsql = strsql & ")"

                            cmdremsave = New SqlCommand(strsql, conmaster)
                            cmdremsave.Parameters.AddWithValue("@Title", Txtremtit.Text)
                            cmdremsave.Parameters.AddWithValue("@Detail", txtremmsg.Text)
                            cmdremsave.Parameters.AddWithValue("@MobileNo", mobileNo)
                            cmdremsave.ExecuteNonQuery()
                        Next i
                    ElseIf cboremoption.Text = "HALFLY" Then
                        ' HALFLY's first row at offset zero is written before the loop, exactly as
                        ' in the first pass.
                        strsql = " insert into Reminder(Title,Detail,RemDate,RemTime,RemOption,BeforeDate,"
                        strsql = strsql & " BeforeTime,Active,SendSms,MobileNo,Userid)"
                        strsql = strsql & " Values ("
                        strsql = strsql & "@Title"
                        strsql = strsql & ",@Detail"
                        strsql = strsql & ",'" & remDate & "'"
                        strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                        strsql = strsql & ",'H'"

                        d = DateTime.ParseExact(remDate, "yyyy-MM-dd", Nothing)

                        strsql = strsql & ",'" & Format(DateAdd("M", 0, d), "yyyy-MM-dd") & "'"
                        strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                        strsql = strsql & ",'" & IIf(chkremactive.Checked = True, "Y", "N") & "'"
                        strsql = strsql & ",'" & IIf(chkremsend.Checked = True, "Y", "N") & "'"
                        strsql = strsql & ",@MobileNo"
                        strsql = strsql & ",'" & WapUserid & "'"
                        strsql = strsql & ")"

                        cmdremsave = New SqlCommand(strsql, conmaster)
                        cmdremsave.Parameters.AddWithValue("@Title", Txtremtit.Text)
                        cmdremsave.Parameters.AddWithValue("@Detail", txtremmsg.Text)
                        cmdremsave.Parameters.AddWithValue("@MobileNo", mobileNo)
                        cmdremsave.ExecuteNonQuery()
                        ' The loop adds rows at 6, 12, 18 … months, up to 6 × N, from the same
                        ' base.
                        For i = 1 To Val(cboremrepet.Text)
                            progrem.Value = i
                            strsql = " insert into Reminder(Title,Detail,RemDate,RemTime,RemOption,BeforeDate,"
                            strsql = strsql & " BeforeTime,Active,SendSms,MobileNo,Userid)"
                            strsql = strsql & " Values ("
                            strsql = strsql & "@Title"
                            strsql = strsql & ",@Detail"
                            strsql = strsql & ",'" & remDate & "'"
                            strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                            strsql = strsql & ",'H'"

                            d = DateTime.ParseExact(remDate, "yyyy-MM-dd", Nothing)
                            strsql = strsql & ",'" & Format(DateAdd("M", i * 6, d), "yyyy-MM-dd") & "'"
                            strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                            strsql = strsql & ",'" & IIf(chkremactive.Checked = True, "Y", "N") & "'"
                            strsql = strsql & ",'" & IIf(chkremsend.Checked = True, "Y", "N") & "'"
                            strsql = strsql & ",@MobileNo"
                            strsql = strsql & ",'" & WapUserid & "'"
                            strsql = strsql & ")"

                            cmdremsave = New SqlCommand(strsql, conmaster)
                            cmdremsave.Parameters.AddWithValue("@Title", Txtremtit.Text)
                            cmdremsave.Parameters.AddWithValue("@Detail", txtremmsg.Text)
                            cmdremsave.Parameters.AddWithValue("@MobileNo", mobileNo)
                            cmdremsave.ExecuteNonQuery()
                        Next i

                    ElseIf cboremoption.Text = "YEARLY" Then

                        ' YEARLY here also writes the base date, not the clock, into BeforeTime,
                        ' and adds i years to BeforeDate.
                        For i = 1 To Val(cboremrepet.Text)
                            progrem.Value = i
                            strsql = " insert into Reminder(Title,Detail,RemDate,RemTime,RemOption,BeforeDate,"
                            strsql = strsql & " BeforeTime,Active,SendSms,MobileNo,Userid)"
                            strsql = strsql & " Values ("
                            strsql = strsql & "@Title"
                            strsql = strsql & ",@Detail"
                            strsql = strsql & ",'" & remDate & "'"
                            strsql = strsql & ",'" & Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "'"
                            strsql = strsql & ",'Y'"

                            d = DateTime.ParseExact(remDate, "yyyy-MM-dd", Nothing)
                            strsql = strsql & ",'" & Format(DateAdd("yyyy", i, d), "yyyy-MM-dd") & "'"
                            strsql = strsql & ",'" & Format(d, "yyyy-MM-dd") & "'"
                            strsql = strsql & ",'" & IIf(chkremactive.Checked = True, "Y", "N") & "'"
                            strsql = strsql & ",'" & IIf(chkremsend.Checked = True, "Y", "N") & "'"
                            strsql = strsql & ",@MobileNo"
                            strsql = strsql & ",'" & WapUserid & "'"
                            strsql = strsql & ")"

                            cmdremsave = New SqlCommand(strsql, conmaster)
                            cmdremsave.Parameters.AddWithValue("@Title", Txtremtit.Text)
                            cmdremsave.Parameters.AddWithValue("@Detail", txtremmsg.Text)
                            cmdremsave.Parameters.AddWithValue("@MobileNo", mobileNo)
                            cmdremsave.ExecuteNonQuery()
                        Next i
                    End If
                Next index
            End If

            ' The confirmation appears after both passes even when no entry was checked and the
            ' list was empty. In that case no row was written.
            MsgBox(" Saved")

            ' The lists and the form are cleared only after every insert has succeeded. On failure
            ' they keep their contents, so clicking save again writes every row again from the
            ' first phone, alongside the rows already inserted.
            chkremdgroup.Items.Clear()
            listremphone.Items.Clear()
            ClearForm()


        Catch ex As Exception

            ' Any exception lands here, whether from an insert, a date parse or a progress bar
            ' value. Nothing here removes the rows written before it. Closing the connection makes
            ' the next click reopen it through the state check near the top.
            If conmaster.State = ConnectionState.Open Then
                Try
                    conmaster.Close()

                Catch ex1 As Exception
                    conmaster.Close()
                End Try
            End If
            ' Only the exception's message text is shown. The form's fields and both lists keep
            ' their contents for the user to correct.
            MessageBox.Show("Message: " & ex.Message, "Contoso Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
End Class
