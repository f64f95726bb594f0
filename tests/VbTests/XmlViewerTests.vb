Imports DevExpress.XtraEditors
Imports FileReader

''' <summary>The XML import wizard, driven through its own buttons.</summary>
Public Class XmlViewerTests
    ''' <summary>
    ''' Reads a two-table file, picks the first listed table, sets Price to the first data type
    ''' offered, skips Id, and checks what Finish leaves in the wizard's data set.
    ''' </summary>
    <Fact>
    Public Sub ChosenTableOfTheFileBecomesTheViewerWithTypesAndSkippedColumns()
        ' A unique temp name keeps concurrent runs from writing the same file.
        Dim file = Path.Combine(Path.GetTempPath(), "xmlviewer-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.WriteAllText(file, "<Shop><Item><Id>1</Id><Name>nut</Name><Price>2.5</Price></Item>" &
                             "<Item><Id>2</Id><Name>bolt</Name><Price>4</Price></Item><Owner><Who>me</Who></Owner></Shop>")
        ' The mode is a shared value assigned through the class, so it is set before the wizard is
        ' created and stays set after this test.
        ClsConstant.AppMode = ClsConstant.eMODE.AddNew
        Try
            ' Dialogs receives the file path, which the test later expects back as FilePath in
            ' FileDetails.
            Using dlg As New Dialogs(file), wizard As New XMLViewer()
                Dialogs.ShowAndBrowse(wizard, "bte_ExcelBrowse")
                Dim available = Dialogs.Find(Of ListBoxControl)(wizard, "lst_AvailableSheets")
                ' The expected list holds only the two kinds of child elements under the root,
                ' Item and Owner, each named once.
                Assert.Equal({"Item", "Owner"}, available.Items.Cast(Of Object).Select(Function(i) CStr(i)).ToArray())
                available.SelectedIndex = 0
                Dialogs.Find(Of Button)(wizard, "btn_Add").PerformClick()
                Dialogs.Find(Of Button)(wizard, "btn_Next").PerformClick()
                ' Settle runs after Next and before the grid is looked up.
                Dialogs.Settle()
                Dim grid = Dialogs.Find(Of DataGridView)(wizard, "DGC_Data")
                Dialogs.SelectColumn(grid, "Price")
                Dialogs.Find(Of ComboBoxEdit)(wizard, "cmb_DataType").SelectedIndex = 0
                Dialogs.SelectColumn(grid, "Id")
                Dialogs.Find(Of CheckEdit)(wizard, "chk_SkipColumn").Checked = True
                Dialogs.Find(Of Button)(wizard, "btn_Finish").PerformClick()

                ' Joining the messages makes a failing assert print every message that was shown.
                Assert.Equal("", String.Join(" | ", dlg.Messages))
                Dim viewer = wizard.Ddetails.Tables("Viewer")
                ' Id is missing from this list because it was marked skipped.
                Assert.Equal({"Name", "Price"}, viewer.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
                Assert.Equal(GetType(Double), viewer.Columns("Price").DataType)
                ' The two Price values add up as 2.5 + 4 = 6.5, which shows the text values were
                ' converted to numbers.
                Assert.Equal(6.5, viewer.Rows.Cast(Of DataRow).Sum(Function(r) CDbl(r("Price"))))
                ' Single fails if no row, or more than one row, has TblSkipped set.
                Dim chosen = wizard.Ddetails.Tables("TableData").Rows.Cast(Of DataRow).Single(Function(r) CBool(r("TblSkipped")))
                Assert.Equal("Item", chosen("TableName"))
                Assert.Equal(file, wizard.Ddetails.Tables("FileDetails").Rows(0)("FilePath"))
            End Using
        Finally
            ' The delete is in Finally, so the temp file is removed even when an assert fails.
            IO.File.Delete(file)
        End Try
    End Sub

    ''' <summary>After Back, another table chosen is the one that Next previews and Finish returns.</summary>
    <Fact>
    Public Sub AnotherTableChosenAfterBackIsTheOneReturned()
        Dim file = Path.Combine(Path.GetTempPath(), "xmlviewer-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.WriteAllText(file, "<Shop><Item><Id>1</Id></Item><Owner><Who>me</Who></Owner></Shop>")
        ClsConstant.AppMode = ClsConstant.eMODE.AddNew
        Try
            Using dlg As New Dialogs(file), wizard As New XMLViewer()
                Dialogs.ShowAndBrowse(wizard, "bte_ExcelBrowse")
                Dim available = Dialogs.Find(Of ListBoxControl)(wizard, "lst_AvailableSheets")
                ' Add is clicked without setting a selection, so it takes whatever entry the list
                ' has selected.
                Dialogs.Find(Of Button)(wizard, "btn_Add").PerformClick()
                Dialogs.Find(Of Button)(wizard, "btn_Next").PerformClick()
                Dialogs.Settle()
                Dialogs.Find(Of Button)(wizard, "btn_Back").PerformClick()
                ' Remove clears the first choice before Owner, at index 1, is added.
                Dialogs.Find(Of Button)(wizard, "btn_Remove").PerformClick()
                available.SelectedIndex = 1
                Dialogs.Find(Of Button)(wizard, "btn_Add").PerformClick()
                Dialogs.Find(Of Button)(wizard, "btn_Next").PerformClick()
                Dialogs.Find(Of Button)(wizard, "btn_Finish").PerformClick()
                Assert.Equal("", String.Join(" | ", dlg.Messages))
                ' The value "me" exists only under Owner, so it proves that the table chosen after
                ' Back is the one returned.
                Assert.Equal("me", wizard.Ddetails.Tables("Viewer").Rows(0)("Who"))
            End Using
        Finally
            IO.File.Delete(file)
        End Try
    End Sub
End Class
