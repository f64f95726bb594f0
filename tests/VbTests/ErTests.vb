Imports DevExpress.XtraEditors
Imports FileReader
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

''' <summary>The Excel import wizard and its silent replay.</summary>
Public Class ErTests
    Implements IDisposable
    ''' <summary>
    ''' Each test instance gets its own workbook under a fresh name, so no two tests share or
    ''' overwrite a file; Dispose deletes it again.
    ''' </summary>
    Private ReadOnly book As String = Path.Combine(Path.GetTempPath(), "er-" & Guid.NewGuid().ToString("N") & ".xlsx")

    ''' <summary>
    ''' Builds the workbook before every test: two sheets, each a header row over two data rows, so
    ''' both span three rows by two columns and the wizard lists them as [A1:B3]. AppMode is shared
    ''' state that the replay test switches to Execute, so each test starts from AddNew here.
    ''' </summary>
    Public Sub New()
        Dim wb As New XSSFWorkbook()
        Dialogs.AddSheet(wb, "Sales", {"Name", "Amount"}, {"apple", 1.5}, {"pear", 2})
        Dialogs.AddSheet(wb, "Costs", {"Name", "Amount"}, {"rent", 10}, {"tax", 4})
        Using fs As New FileStream(book, FileMode.Create)
            wb.Write(fs)
        End Using
        ClsConstant.AppMode = ClsConstant.eMODE.AddNew
    End Sub

    ''' <summary>Picks the workbook and adds both sheets, the second one with the given range.</summary>
    Private Sub PickSheets(wizard As ER, costsRange As String)
        ' The Dialogs watcher in each test was built with the workbook's path, so the file dialog
        ' that the browse button opens is answered with that path.
        Dialogs.ShowAndBrowse(wizard, "bte_ExcelBrowse")
        Dim available = Dialogs.Find(Of ListBoxControl)(wizard, "lst_AvailableSheets")
        Assert.Equal({"Sales[A1:B3]", "Costs[A1:B3]"}, available.Items.Cast(Of Object).Select(Function(i) CStr(i)).ToArray())
        ' Selecting each index in turn and pressing Add moves both sheets into the selected list,
        ' Sales first and Costs second.
        For i = 0 To 1
            available.SelectedIndex = i
            Dialogs.Find(Of Button)(wizard, "btn_Add").PerformClick()
        Next
        ' Index 1 is Costs, so the range typed next belongs to that sheet alone; Sales keeps its
        ' whole used range.
        Dialogs.Find(Of ListBoxControl)(wizard, "lst_SelectedSheets").SelectedIndex = 1
        Dialogs.Find(Of TextEdit)(wizard, "txt_Range").Text = costsRange
        Dialogs.Find(Of CheckEdit)(wizard, "Chk_ColumnHeader").Checked = True
        ' Next leads to the data step; Settle lets the grid there fill before callers look for
        ' DGC_Data.
        Dialogs.Find(Of Button)(wizard, "btn_Next").PerformClick()
        Dialogs.Settle()
    End Sub

    ''' <summary>
    ''' Joins each row's cells with "|", so the row of "apple" and 1.5 reads "apple|1.5" and a whole
    ''' table compares as one string array.
    ''' </summary>
    Private Shared Function Rows(table As DataTable) As String()
        Return table.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    <Fact>
    Public Sub TwoSheetsWithARangeGiveOneTypedTableThatReplaysSilently()
        ' The definition is written beside the workbook with an .xml extension, and the test
        ' deletes it at its end.
        Dim saved = Path.ChangeExtension(book, ".xml")
        Using dlg As New Dialogs(book), wizard As New ER()
            PickSheets(wizard, "A2:B3")
            Dim grid = Dialogs.Find(Of DataGridView)(wizard, "DGC_Data")
            ' With only Amount selected, index 0 of the type list types that column as Double, as
            ' the assertions below check on both the wizard and its replay.
            Dialogs.SelectColumn(grid, "Amount")
            Dialogs.Find(Of ComboBoxEdit)(wizard, "cmb_DataType").SelectedIndex = 0
            Dialogs.Find(Of Button)(wizard, "btn_Finish").PerformClick()

            ' Comparing the joined messages with "" puts the text of any unexpected message box
            ' into the failure output.
            Assert.Equal("", String.Join(" | ", dlg.Messages))
            Assert.Equal({"apple|1.5", "pear|2", "rent|10", "tax|4"}, Rows(wizard.GeneratedTable))
            Assert.Equal(GetType(Double), wizard.GeneratedTable.Columns("Amount").DataType)
            Assert.NotEqual(Process.GetCurrentProcess().Id, wizard.ProgessID)
            wizard.Ddetails.WriteXml(saved)
        End Using

        ' Execute sends ER down its replay path. This Dialogs holds no files, so any file dialog
        ' opened during the replay is cancelled, and the rows must come from the saved definition.
        ClsConstant.AppMode = ClsConstant.eMODE.Execute
        Using dlg As New Dialogs(), replay As New ER()
            ' The replay never shows its form: EditMode loads the saved XML, and Next and Finish
            ' are called directly in the order the buttons would be pressed.
            replay.EditMode(saved)
            replay.NextBtnClick()
            replay.FinishBtnClick()
            Assert.Equal("", String.Join(" | ", dlg.Messages))
            ' The replay's rows are read from the "Viewer" table of Ddetails; they must equal
            ' those the wizard produced by hand.
            Assert.Equal({"apple|1.5", "pear|2", "rent|10", "tax|4"}, Rows(replay.Ddetails.Tables("Viewer")))
            Assert.Equal(GetType(Double), replay.Ddetails.Tables("Viewer").Columns("Amount").DataType)
        End Using
        File.Delete(saved)
    End Sub

    ''' <summary>Next, Back, Next and Finish give the same rows as going straight on.</summary>
    <Fact>
    Public Sub BackAndNextAgainStillFinish()
        Using dlg As New Dialogs(book), wizard As New ER()
            PickSheets(wizard, "A2:B3")
            ' Back and then Next pass the step change a second time; the expected rows show that
            ' both sheets are still read once each.
            Dialogs.Find(Of Button)(wizard, "btn_Back").PerformClick()
            Dialogs.Find(Of Button)(wizard, "btn_Next").PerformClick()
            Dialogs.Settle()
            Dialogs.Find(Of Button)(wizard, "btn_Finish").PerformClick()
            Assert.Equal("", String.Join(" | ", dlg.Messages))
            Assert.Equal({"apple|1.5", "pear|2", "rent|10", "tax|4"}, Rows(wizard.GeneratedTable))
        End Using
    End Sub

    <Fact>
    Public Sub RangeOutsideTheSheetKeepsTheWizardOnItsFirstStep()
        Using dlg As New Dialogs(book), wizard As New ER()
            ' "A2:C9" reaches past the three rows and two columns the Costs sheet has. No message
            ' box is expected, and the first panel must stay shown while the second stays hidden.
            PickSheets(wizard, "A2:C9")
            Assert.Equal("", String.Join(" | ", dlg.Messages))
            Assert.True(Dialogs.Find(Of Control)(wizard, "pnlOne").Visible)
            Assert.False(Dialogs.Find(Of Control)(wizard, "pnlTwo").Visible)
        End Using
    End Sub

    ''' <summary>
    ''' Restores AddNew for whatever runs next and removes this instance's workbook.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ClsConstant.AppMode = ClsConstant.eMODE.AddNew
        File.Delete(book)
    End Sub
End Class
