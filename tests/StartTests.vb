''' <summary>
''' Checks that a fresh main window shows no message, has an active sheet in both spreadsheets and a
''' temporary path ending Spreadsheet.xls.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowOpensWithBothSheetsAndNoMessage()
        Dim f As frmMain = Ui.Main()
        Assert.True(f.Visible)
        Assert.Equal("BRARAVO RECONCILIATION TOOL", f.Text)
        Assert.Empty(Ui.Messages)
        Assert.NotNull(f.AxSpreadsheet1.ActiveSheet)
        Assert.NotNull(f.AxSpreadsheet2.ActiveSheet)
        Assert.EndsWith("Spreadsheet.xls", mdlCommon.xlTempFileXLS)
    End Sub
End Class
