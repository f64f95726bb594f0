Imports FileReader

''' <summary>The text import wizard, driven through its own buttons.</summary>
Public Class TextReaderTests
    Implements IDisposable
    ''' <summary>
    ''' A folder of its own per test instance keeps the files of different tests apart; Dispose
    ''' removes it with everything in it.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "textreader-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' AppMode is shared state that the reopening tests switch to Modify, so each test starts from
    ''' AddNew here.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(folder)
        ClsConstant.AppMode = ClsConstant.eMODE.AddNew
    End Sub

    ''' <summary>
    ''' Returns the full path, since that is what goes into the wizard's file list and what the
    ''' reopened list is compared with.
    ''' </summary>
    Private Function WriteFile(name As String, ParamArray lines As String()) As String
        Dim p = Path.Combine(folder, name)
        File.WriteAllLines(p, lines)
        Return p
    End Function

    ''' <summary>
    ''' Settle after each press lets the work the click queued run before the next step reads the
    ''' controls.
    ''' </summary>
    Private Shared Sub Click(form As Form, button As String)
        Dialogs.Find(Of Button)(form, button).PerformClick()
        Dialogs.Settle()
    End Sub

    ''' <summary>Runs the wizard up to the column page on the given files, delimited by comma with the header on line 1.</summary>
    Private Shared Sub ToColumnPage(wizard As TextReader, ParamArray files As String())
        ' Showing and settling first lets the form finish loading before its controls are looked
        ' up.
        wizard.Show()
        Dialogs.Settle()
        Dim list = Dialogs.Find(Of ListBox)(wizard, "lst_Files")
        ' Paths go straight into the file list, so no file dialog is needed.
        For Each f In files
            list.Items.Add(f)
        Next
        Click(wizard, "btn_Next")
        Dialogs.Find(Of RadioButton)(wizard, "rdb_Line").Checked = True
        Dialogs.Find(Of TextBox)(wizard, "txt_LineNo").Text = "1"
        Dialogs.Find(Of NumericUpDown)(wizard, "spe_udStart").Value = 2
        Dialogs.Find(Of CheckBox)(wizard, "chk_ImportAllFile").Checked = True
        Click(wizard, "btn_Next")
        ' The preview is pressed before Next, as a person would to see the split.
        Dialogs.Find(Of CheckBox)(wizard, "chk_Comma").Checked = True
        Click(wizard, "btn_PreviewDelimitedData")
        Click(wizard, "btn_Next")
    End Sub

    <Fact>
    Public Sub DelimitedFilesWithHeaderLineGiveOneTableWithTypedAndSkippedColumns()
        Dim a = WriteFile("a.txt", "Name,Amount,Note", "apple,1.5,x", "pear,2,y")
        Dim b = WriteFile("b.txt", "Name,Amount,Note", "plum,4,z")
        ' This Dialogs holds no files, so any file dialog the wizard opens is cancelled and cannot
        ' feed it a path.
        Using dlg As New Dialogs(), wizard As New TextReader()
            ToColumnPage(wizard, a, b)
            Dim grid = Dialogs.Find(Of DataGridView)(wizard, "dgv_DataPreview")
            ' The preview shows three rows: both data rows of a.txt and the single row of b.txt,
            ' under the header shared by the two files.
            Assert.Equal({"Name", "Amount", "Note"}, grid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name).ToArray())
            Assert.Equal(3, grid.RowCount)
            ' Each setting acts on the selected column: Amount gets type index 0 and Note is
            ' marked skipped.
            Dialogs.SelectColumn(grid, "Amount")
            Dialogs.Find(Of ComboBox)(wizard, "cmb_DataType").SelectedIndex = 0
            Dialogs.SelectColumn(grid, "Note")
            Dialogs.Find(Of CheckBox)(wizard, "chk_SkipColumn").Checked = True
            Click(wizard, "btn_Finish")

            Assert.Equal("", String.Join(" | ", dlg.Messages))
            Assert.Equal(DialogResult.OK, wizard.DialogResult)
            Dim table = wizard.GeneratedTable
            Assert.Equal("Viewer", table.TableName)
            Assert.Equal({"apple", "pear", "plum"}, table.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Name"))).ToArray())
            Assert.Equal(GetType(Double), table.Columns("Amount").DataType)
            ' The three amounts 1.5, 2 and 4 add up to 7.5.
            Assert.Equal(7.5, table.Rows.Cast(Of DataRow).Sum(Function(r) CDbl(r("Amount"))))
            Dim details = wizard.Ddetails
            ' One FileDetails row per imported file, two here.
            Assert.Equal(2, details.Tables("FileDetails").Rows.Count)
            Assert.Equal("Delimited", details.Tables("ColumnDefination").Rows(0)("DataType"))
            Assert.Equal("Comma", details.Tables("ColumnDefination").Rows(0)("Delimiters"))
            ' Only Note may carry ColSkipped, matching the one column marked above.
            Dim skipped = details.Tables("ColumnData").Rows.Cast(Of DataRow).Where(Function(r) CBool(r("ColSkipped"))).Select(Function(r) r("ColName")).ToArray()
            Assert.Equal({"Note"}, skipped)
        End Using
    End Sub

    <Fact>
    Public Sub FixedWidthFileIsCutAtTheGivenWidths()
        ' Twelve characters per line, with no header or start line set.
        Dim f = WriteFile("fixed.txt", "AAAA12345xyz", "BBBB67890uvw")
        Using dlg As New Dialogs(), wizard As New TextReader()
            wizard.Show()
            Dialogs.Settle()
            Dialogs.Find(Of ListBox)(wizard, "lst_Files").Items.Add(f)
            Click(wizard, "btn_Next")
            Dialogs.Find(Of RadioButton)(wizard, "rb_Fixed").Checked = True
            Click(wizard, "btn_Next")
            ' The widths go one per line: 4, then 5. Each line is cut after 4 and then after 9
            ' characters, and the rest, "xyz", makes a third column: "AAAA|12345|xyz".
            Dialogs.Find(Of TextBox)(wizard, "txt_SetWidth").Text = "4" & Environment.NewLine & "5"
            Click(wizard, "btn_btnPreviewFixedData")
            Click(wizard, "btn_Next")
            Click(wizard, "btn_Finish")

            Assert.Equal("", String.Join(" | ", dlg.Messages))
            Dim rows = wizard.GeneratedTable.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
            Assert.Equal({"AAAA|12345|xyz", "BBBB|67890|uvw"}, rows)
            Assert.Equal("Fixed", wizard.Ddetails.Tables("ColumnDefination").Rows(0)("DataType"))
        End Using
    End Sub

    <Fact>
    Public Sub ReopenedFixedWidthDefinitionKeepsItsTextQualifier()
        ' The first pass makes and saves a fixed-width definition; the second opens it in Modify
        ' mode and saves it again. Both must keep the text qualifier "{None}".
        Dim f = WriteFile("fixed.txt", "AAAA12345", "BBBB67890")
        Dim saved = Path.Combine(folder, "fixed.xml")
        For Each mode In {ClsConstant.eMODE.AddNew, ClsConstant.eMODE.Modify}
            ClsConstant.AppMode = mode
            ' A new Dialogs holding the saved path serves each pass, so a file dialog the wizard
            ' opens is answered with that XML. In Modify mode no file is added; the list is
            ' expected to come from the saved definition.
            Using dlg As New Dialogs(saved), wizard As New TextReader()
                wizard.Show()
                Dialogs.Settle()
                If mode = ClsConstant.eMODE.AddNew Then Dialogs.Find(Of ListBox)(wizard, "lst_Files").Items.Add(f)
                Click(wizard, "btn_Next")
                Dialogs.Find(Of RadioButton)(wizard, "rb_Fixed").Checked = True
                Click(wizard, "btn_Next")
                Dialogs.Find(Of TextBox)(wizard, "txt_SetWidth").Text = "4"
                Click(wizard, "btn_btnPreviewFixedData")
                Click(wizard, "btn_Next")
                Click(wizard, "btn_Finish")
                Assert.Equal("", String.Join(" | ", dlg.Messages))
                Assert.Equal("{None}", wizard.Ddetails.Tables("ColumnDefination").Rows(0)("TextQualifier"))
                wizard.Ddetails.WriteXml(saved)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub SavedDefinitionIsReopenedWithItsFilesAndSettings()
        Dim a = WriteFile("a.txt", "Name;Qty", "nut;3", "bolt;5")
        Dim saved = Path.Combine(folder, "saved.xml")
        Using dlg As New Dialogs(), wizard As New TextReader()
            wizard.Show()
            Dialogs.Settle()
            Dialogs.Find(Of ListBox)(wizard, "lst_Files").Items.Add(a)
            Click(wizard, "btn_Next")
            Dialogs.Find(Of RadioButton)(wizard, "rdb_Line").Checked = True
            Dialogs.Find(Of TextBox)(wizard, "txt_LineNo").Text = "1"
            Dialogs.Find(Of NumericUpDown)(wizard, "spe_udStart").Value = 2
            Click(wizard, "btn_Next")
            Dialogs.Find(Of CheckBox)(wizard, "chk_Semicolon").Checked = True
            Click(wizard, "btn_PreviewDelimitedData")
            Click(wizard, "btn_Next")
            Click(wizard, "btn_Finish")
            wizard.Ddetails.WriteXml(saved)
        End Using

        ' Modify mode reopens a saved definition; the checks that follow expect the file list,
        ' line settings, delimiter and text qualifier to be restored from the XML instead of being
        ' entered again.
        ClsConstant.AppMode = ClsConstant.eMODE.Modify
        Using dlg As New Dialogs(saved), wizard As New TextReader()
            wizard.Show()
            Dialogs.Settle()
            Assert.Equal({a}, Dialogs.Find(Of ListBox)(wizard, "lst_Files").Items.Cast(Of Object).Select(Function(i) CStr(i)).ToArray())
            Click(wizard, "btn_Next")
            Assert.True(Dialogs.Find(Of RadioButton)(wizard, "rdb_Line").Checked)
            ' The start line comes back as the decimal value of the spin box.
            Assert.Equal(2D, Dialogs.Find(Of NumericUpDown)(wizard, "spe_udStart").Value)
            Click(wizard, "btn_Next")
            Assert.True(Dialogs.Find(Of CheckBox)(wizard, "chk_Semicolon").Checked)
            Assert.Equal("{None}", Dialogs.Find(Of ComboBox)(wizard, "cmb_TextQualifier").Text)
            Click(wizard, "btn_PreviewDelimitedData")
            Click(wizard, "btn_Next")
            Click(wizard, "btn_Finish")
            Assert.Equal("", String.Join(" | ", dlg.Messages))
            Assert.Equal({"nut", "bolt"}, wizard.GeneratedTable.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Name"))).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' Puts AppMode back to AddNew, even after a test left it in Modify, and removes the test
    ''' folder recursively.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ClsConstant.AppMode = ClsConstant.eMODE.AddNew
        Directory.Delete(folder, True)
    End Sub
End Class
