Imports System.IO

<Collection("Program")>
Public Class ExcelTests

    Private ReadOnly Book As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Book.xlsx")

    <Fact>
    Public Sub ImportSheetsListsTheWorkbooksSheets()
        Dim form As frmElmeVex = Open()
        form.ImportSheets(Book)
        Assert.Equal({"Numbers", "Contacts"}, form.chkLstExcelSheet.Items.Cast(Of String)().ToArray())
    End Sub

End Class
