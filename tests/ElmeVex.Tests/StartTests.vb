''' <summary>
''' Opens the form and checks what Load and the typing and focus handlers set up: the title, the
''' welcome text, the next group id, the database login, the message length and count label, the
''' text mode, and the focus colours. Each check needs only a freshly shown form with handlers
''' raised directly on its controls.
''' </summary>
<Collection("Program")>
Public Class StartTests

    <Fact>
    Public Sub StartShowsTheCompanyTheWelcomeAndTheNextGroupId()
        ' The next-id check relies on count + 100 being greater than any Groupid already stored.
        Dim top As Integer = CInt(Query("select count(*) + 100 as Id from GroupDetail").Rows(0)("Id"))
        Execute("insert into GroupDetail(Groupid, GroupName, userid) values (@p0, @p1, 'ElmeVex Demo')", top, Unique("Start"))
        Dim form As frmElmeVex = Open()
        Assert.Equal("ElmeVex Demo", form.Text)
        Assert.Equal("Welcome to BULK SMS", form.lblMessage.Text)
        Assert.Equal((top + 1).ToString(), form.txtGroupID.Text)
        Assert.Equal("sa", New SqlClient.SqlConnectionStringBuilder(strcn).UserID)
    End Sub

    <Fact>
    Public Sub TypingCountsTheMessageAndAWideCharacterSwitchesToUnicode()
        Dim form As frmElmeVex = Open()
        form.txtMessage.Text = New String("a"c, 200)
        ' 200 characters in text mode count as 2 messages.
        Assert.Equal("Length :200 Count: 2", form.lblMessage.Text)
        Assert.Equal("TEXT", form.cboTextMode.Text)
        form.txtGroupMsg.Text = "Vanakkam " & ChrW(&HB95)
        ' One character outside the text range switches the mode to UNICODE. "Vanakkam " is 9
        ' characters, plus that one makes 10, counted as 1 message.
        Assert.Equal("UNICODE", form.cboTextMode.Text)
        Assert.Equal("Length :10 Count: 1", form.lblMessage.Text)
        Find(Of TextBox)(form, "txtremmsg").Text = "Pay the bill"
        ' This box shows only the length, with no count.
        Assert.Equal("Length :12", form.lblMessage.Text)
    End Sub

    <Fact>
    Public Sub FocusColoursAreWiredToTheControls()
        Dim form As frmElmeVex = Open()
        Raise(form.txtMobileNo, "OnGotFocus", EventArgs.Empty)
        Assert.Equal(Color.LightGreen, form.txtMobileNo.BackColor)
        Raise(form.txtMobileNo, "OnLostFocus", EventArgs.Empty)
        Assert.Equal(Color.White, form.txtMobileNo.BackColor)
        Raise(form.cboGroupName, "OnGotFocus", EventArgs.Empty)
        Assert.Equal(Color.LightGreen, form.cboGroupName.BackColor)
        Raise(form.OptMobile, "OnLostFocus", EventArgs.Empty)
        ' Losing focus sets this option's fore colour, not its back colour.
        Assert.Equal(Color.FromArgb(10, 40, 50), form.OptMobile.ForeColor)
        Dim quote As New KeyPressEventArgs("'"c)
        Raise(form.txtMobileNo, "OnKeyPress", quote)
        ' A typed apostrophe must be replaced before it reaches the box.
        Assert.NotEqual("'"c, quote.KeyChar)
    End Sub

End Class
