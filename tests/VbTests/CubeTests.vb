Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Cube

''' <summary>Cube's jobs through frmMain's own code, as a person does them.</summary>
Public Class CubeTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so this workbook path is fetched
    ''' once per test. Every output file below is named from it by changing only the extension.
    ''' </summary>
    Private ReadOnly book As String = CubePerson.Workbook()

    ''' <summary>New report from a workbook: the wizard, then the pivot of the workbook's data, exported to text.</summary>
    <Fact>
    Public Sub NewReportFromAWorkbookShowsItsDataSummarised()
        ' The text export lands beside the workbook with a .txt extension, and the test reads it
        ' back from there.
        Dim export = Path.ChangeExtension(book, ".txt")
        ' Both objects are disposed at the end of the Using block, before the export file is
        ' deleted after it.
        Using person As New CubePerson("btn_New", book, export), main As New frmMain()
            main.Show()
            Dialogs.Settle()
            CubePerson.AddToCube(main, "Region", "RowArea")
            CubePerson.AddToCube(main, "Product", "ColumnArea")
            CubePerson.AddToCube(main, "Amount", "DataArea")
            ' The export is started through the bar item's own click, so the form's handler runs
            ' as it does for a user.
            Dialogs.Part(Of BarItem)(main, "ExpText").PerformClick()
            Dialogs.Settle()

            ' Joining the remaining messages with " | " turns any unexpected dialog into readable
            ' assertion text, and an empty string means none was left.
            Assert.Equal("", String.Join(" | ", CubePerson.Unexpected(person.Messages)))
            Dim lines = File.ReadAllLines(export)
            ' The first exported line is the header: the row field's name, then one column per
            ' product in the order the pivot shows them, then the total column.
            Assert.Equal("Region,Apple,Pear,Plum,Grand Total", lines(0))
            ' East has no Plum rows, so that cell is empty between two commas, and the row total
            ' is 38 + 12 = 50.
            Assert.Equal("East,38,12,,50", lines(1))
            Assert.Equal("Grand Total,55.5,21,20,96.5", lines(4))
        End Using
        ' The export is deleted only after the form and the helper have been disposed, so the next
        ' test starts without it.
        File.Delete(export)
    End Sub

    ''' <summary>Save with data, then Open: the fields, their areas and the summary type come back.</summary>
    <Fact>
    Public Sub ASavedReportReopensAsSaved()
        Dim saved = Path.ChangeExtension(book, ".xml")
        Dim first, second As String
        Using person As New CubePerson("btn_New", book, saved), main As New frmMain()
            ' The queued "Yes" answers the save question, so the report is written with its data.
            person.Answers.Enqueue("Yes")
            main.Show()
            Dialogs.Settle()
            CubePerson.AddToCube(main, "Region", "RowArea")
            CubePerson.AddToCube(main, "Product", "ColumnArea")
            CubePerson.AddToCube(main, "Amount", "DataArea")
            ' SingleTotal is expanded so the field and summary-type pickers can be used. Max is
            ' then applied to Amount.
            Dialogs.Expand(main, "SingleTotal")
            CubePerson.Pick(main, "cboField", "Amount")
            CubePerson.Pick(main, "cboSummaryType", "Max")
            Dialogs.Find(Of SimpleButton)(main, "btnSubmit").PerformClick()
            ' The cells are taken before saving. They are compared with the reopened report at the
            ' end.
            first = Shown(main)
            Dialogs.Part(Of BarItem)(main, "BarBtnItmSave").PerformClick()
            Dialogs.Settle()
            ' Exactly two messages are expected here: the save-with-data question and the success
            ' notice.
            Assert.Equal("Do you want to save xml with data? | Report Saved Successfully.", String.Join(" | ", CubePerson.Unexpected(person.Messages)))
        End Using
        ' The second form opens the saved XML, and the first form is already disposed, so only the
        ' file carries the report across.
        Using person As New CubePerson("btn_Open", saved), main As New frmMain()
            main.Show()
            Dialogs.Settle()
            second = Shown(main)
            Assert.Equal("", String.Join(" | ", CubePerson.Unexpected(person.Messages)))
            ' An average of dates is refused, and the date field keeps its summary.
            CubePerson.AddToCube(main, "Date", "DataArea")
            ' The Date field is found by its FieldName. Its summary type is kept so the test can
            ' show the refused change leaves it unchanged.
            Dim dates = Dialogs.Find(Of DevExpress.XtraPivotGrid.PivotGridControl)(main, "PivotGridControl1").Fields.Cast(Of DevExpress.XtraPivotGrid.PivotGridField).Single(Function(f) f.FieldName = "Date")
            Dim kept = dates.SummaryType
            Dialogs.Expand(main, "SingleTotal")
            CubePerson.Pick(main, "cboField", "Date")
            CubePerson.Pick(main, "cboSummaryType", "Average")
            Dialogs.Find(Of SimpleButton)(main, "btnSubmit").PerformClick()
            ' The refusal is read from the last message shown, after the submit click.
            Assert.Equal("Average is not applicable for non-numeric fields", person.Messages.Last())
            ' The Date field's summary type must still equal the value kept before the refused
            ' change.
            Assert.Equal(kept, dates.SummaryType)
        End Using
        ' With Max as the summary, East shows its largest Apple amount, 25.5, and its largest Pear
        ' amount, 12. Its total is the largest of all its values, 25.5, not a sum.
        Assert.Contains("East|25.5|12||25.5", first)
        ' The grand total row takes the maximum per product across regions, 25.5, 12 and 20, and
        ' 25.5 overall.
        Assert.Contains("Grand Total|25.5|12|20|25.5", first)
        ' Reopening must rebuild the same cells, text for text, as before saving.
        Assert.Equal(first, second)
        File.Delete(saved)
    End Sub

    ''' <summary>The pivot's shown cells, a line per row.</summary>
    Private Shared Function Shown(main As Control) As String
        ' The pivot's cells are read from the single DataGridView inside the pivot control. Single
        ' throws if there is none or more than one.
        Dim grid = Dialogs.Find(Of DevExpress.XtraPivotGrid.PivotGridControl)(main, "PivotGridControl1").Controls.OfType(Of DataGridView)().Single()
        ' Settle is called before reading, so pending changes reach the grid first.
        Dialogs.Settle()
        ' The first line is the column headers joined with "|". Many assertions here start with
        ' it, for example "Region|Amount".
        Dim lines As New List(Of String) From {String.Join("|", grid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))}
        ' Each row's cell values are joined with "|". An empty cell gives nothing between the
        ' bars, as in "East|38|12||50".
        lines.AddRange(grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))))
        ' Lines are joined with Environment.NewLine, so assertions that span rows must use the
        ' same separator.
        Return String.Join(Environment.NewLine, lines)
    End Function

    ''' <summary>Starts a new report over the workbook with Region down, Product across and Amount summed.</summary>
    Private Shared Sub Arrange(main As frmMain)
        ' Region goes to the row area, Product to the column area and Amount to the data area.
        ' Tests that need another layout, such as the multiple-totals one, build their own.
        main.Show()
        Dialogs.Settle()
        CubePerson.AddToCube(main, "Region", "RowArea")
        CubePerson.AddToCube(main, "Product", "ColumnArea")
        CubePerson.AddToCube(main, "Amount", "DataArea")
    End Sub

    ''' <summary>Style conditions: the dialog's condition colours the cells, is listed, and is kept in the report.</summary>
    <Fact>
    Public Sub AStyleConditionIsListedAndKeptInTheReport()
        Using person As New CubePerson("btn_New", book), main As New frmMain()
            Arrange(main)
            ' The StyleCondition group holds both the style-condition controls and the
            ' percentage-column buttons used in a later test.
            Dialogs.Expand(main, "StyleCondition")
            CubePerson.Pick(main, "cboStyleCondition", "Amount")
            Dialogs.Find(Of SimpleButton)(main, "btnStyleConditions").PerformClick()
            Dialogs.Settle()
            Assert.Equal("", String.Join(" | ", CubePerson.Unexpected(person.Messages)))
            ' The first list entry describes the condition added with the dialog's settings for
            ' Amount.
            Assert.Equal("Filter For Amount  Greater 20", Dialogs.Find(Of ListView)(main, "lstfilterinfo").Items(0).Text)
            Dim kept = frmMain.dsRpt.Tables("StyleConditions").Rows(0)
            ' The stored row is read from frmMain.dsRpt. Each value is converted with CStr, so the
            ' condition code and its value are compared as text.
            Assert.Equal({"Amount", "6", "20"}, {kept("ColumnName"), kept("Condition"), kept("Value1")}.Select(Function(v) CStr(v)).ToArray())
        End Using
    End Sub

    ''' <summary>Exports: HTML, PDF and Excel files hold the pivot's cells.</summary>
    <Fact>
    Public Sub ExportsHoldThePivotsCells()
        ' Each exported file is named from the workbook with its own extension.
        Dim files = {".html", ".pdf", ".xls"}.Select(Function(x) Path.ChangeExtension(book, x)).ToArray()
        ' The workbook and every export path are passed together to the helper. The order of the
        ' extensions matches the order of the exports below.
        Using person As New CubePerson("btn_New", {book}.Concat(files).ToArray()), main As New frmMain()
            Arrange(main)
            ' The three exports run one after another on the same pivot. Each is settled before
            ' the next starts.
            For Each item In {"ExpHtml", "ExpPDF", "ExpExcel"}
                Dialogs.Part(Of BarItem)(main, item).PerformClick()
                Dialogs.Settle()
            Next
            Assert.Equal("", String.Join(" | ", CubePerson.Unexpected(person.Messages)))
        End Using
        ' The HTML export must hold the overall grand total, 96.5, as a table cell.
        Assert.Contains("<td>96.5</td>", File.ReadAllText(files(0)))
        ' The PDF text is searched for the grand-total label followed by Apple's total, 55.5.
        Assert.Contains("(Grand Total  55.5", File.ReadAllText(files(1)))
        Using fs = File.OpenRead(files(2))
            ' The .xls file is opened with NPOI's HSSF reader, and only its first sheet is
            ' checked.
            Dim sheet = New NPOI.HSSF.UserModel.HSSFWorkbook(fs).GetSheetAt(0)
            Assert.Equal("East", sheet.GetRow(1).GetCell(0).StringCellValue)
            ' Row 4, cell 4 is the grand total row's overall total, read as text, 96.5.
            Assert.Equal("96.5", sheet.GetRow(4).GetCell(4).ToString())
        End Using
        ' Every export is deleted only after the file stream used above has been closed.
        For Each f In files
            File.Delete(f)
        Next
    End Sub

    ''' <summary>View toggles: row grand totals off and on; expand all becomes collapse all and back.</summary>
    <Fact>
    Public Sub ViewTogglesChangeThePivot()
        Using person As New CubePerson("btn_New", book), main As New frmMain()
            Arrange(main)
            Dim grand = Dialogs.Part(Of BarCheckItem)(main, "iShowRowGrandTotal")
            ' The row grand total is a check item, so one click turns it off and a second turns it
            ' back on.
            grand.PerformClick()
            ' With the row grand total off, no row starts with "Grand Total|".
            Assert.DoesNotContain("Grand Total|", Shown(main))
            grand.PerformClick()
            ' Turned back on, the grand total row returns with its sums 55.5, 21 and 20 and the
            ' total 96.5.
            Assert.Contains("Grand Total|55.5|21|20|96.5", Shown(main))
            Dim expand = Dialogs.Part(Of BarItem)(main, "iExpandAll")
            expand.PerformClick()
            ' Expanding all also changes the caption of the separate expand-rows item.
            Assert.Equal({"Collapse All", "Collapse All Rows"}, {expand.Caption, Dialogs.Part(Of BarItem)(main, "iExpandAllRows").Caption})
            expand.PerformClick()
            ' A second click brings back the Expand All caption.
            Assert.Equal("Expand All", expand.Caption)
        End Using
    End Sub

    ''' <summary>Interval grouping is saved under the interval's own name and replayed when the report is opened.</summary>
    <Fact>
    Public Sub AQuarterGroupingComesBackWithTheReport()
        Dim saved = Path.ChangeExtension(book, ".xml")
        Using person As New CubePerson("btn_New", book, saved), main As New frmMain()
            ' The queued "Yes" answers the save question raised by the save click below.
            person.Answers.Enqueue("Yes")
            main.Show()
            Dialogs.Settle()
            CubePerson.AddToCube(main, "Region", "RowArea")
            CubePerson.AddToCube(main, "Date", "ColumnArea")
            CubePerson.AddToCube(main, "Amount", "DataArea")
            ' The time format with the AM/PM marker shows the marker.
            Dialogs.Expand(main, "NavBarGroup1")
            CubePerson.Pick(main, "cboDisplayFmtField", "Date")
            ' The display format is picked by its index in the list, so reordering the list
            ' changes what this test applies.
            Dialogs.Find(Of ComboBoxEdit)(main, "cboDisplayFormat").SelectedIndex = 6
            Dialogs.Find(Of SimpleButton)(main, "btnDisplayFormat").PerformClick()
            ' With the time format applied, the first date column header starts with the time and
            ' its AM/PM marker.
            Assert.StartsWith("Region|12:00 AM|", Shown(main))
            Dialogs.Expand(main, "IntervalGrouping")
            CubePerson.Pick(main, "cboGroupinterval", "DateQuarter")
            Dialogs.Find(Of SimpleButton)(main, "btnIntervalGrouping").PerformClick()
            ' Grouped by quarter, the dates collapse into quarters 1 and 2, then the total column.
            Assert.StartsWith("Region|1|2|Grand Total", Shown(main))
            Dialogs.Part(Of BarItem)(main, "BarBtnItmSave").PerformClick()
            Dialogs.Settle()
        End Using
        Using person As New CubePerson("btn_Open", saved), main As New frmMain()
            main.Show()
            Dialogs.Settle()
            ' Reopening the saved report shows the same quarter headers, so the grouping is
            ' replayed from the file.
            Assert.StartsWith("Region|1|2|Grand Total", Shown(main))
            Assert.Equal("", String.Join(" | ", CubePerson.Unexpected(person.Messages)))
        End Using
        File.Delete(saved)
    End Sub

    ''' <summary>Chart: shown, then exported from its menu as a picture and as HTML with its points.</summary>
    <Fact>
    Public Sub TheChartIsExportedAsItIsDrawn()
        ' The picture and the HTML file both take the workbook's name with their own extensions.
        Dim png = Path.ChangeExtension(book, ".png"), html = Path.ChangeExtension(book, ".htm")
        Using person As New CubePerson("btn_New", book, png, html), main As New frmMain()
            Arrange(main)
            Dialogs.Part(Of BarItem)(main, "btnShowChart").PerformClick()
            Dim menu = Dialogs.Part(Of Control)(main, "ChartControl1").ContextMenu
            ' Menu entries are reached by position in the chart's context menu, so reordering that
            ' menu breaks this test.
            menu.MenuItems(4).MenuItems(3).PerformClick()
            menu.MenuItems(0).PerformClick()
            Dialogs.Settle()
            Assert.Equal("", String.Join(" | ", CubePerson.Unexpected(person.Messages)))
        End Using
        ' The picture is checked by its first four bytes, not only by the file existing.
        Assert.Equal({137, 80, 78, 71}, File.ReadAllBytes(png).Take(4).Select(Function(b) CInt(b)).ToArray())
        ' The HTML export lists each chart point as product, region and value, for example Apple,
        ' East, 38.
        Assert.Contains("<td>Apple</td><td>East</td><td>38</td>", File.ReadAllText(html))
        File.Delete(png)
        File.Delete(html)
    End Sub

    ''' <summary>Percentage and formula columns: each adds its cells to the pivot.</summary>
    <Fact>
    Public Sub PercentageAndFormulaColumnsAddTheirCells()
        Using person As New CubePerson("btn_New", book), main As New frmMain()
            Arrange(main)
            Dialogs.Expand(main, "StyleCondition")
            CubePerson.Pick(main, "cboStyleCondition", "Amount")
            ' The percentage column is added for the field picked in cboStyleCondition, here
            ' Amount.
            Dialogs.Find(Of SimpleButton)(main, "btnPercentageColumn").PerformClick()
            ' Each value gets its share of the row total: 38 / 50 = 76% and 12 / 50 = 24%. Spaces
            ' are removed before comparing, so padding in the formatted percentages does not
            ' matter.
            Assert.Contains("East|38|76.00%|12|24.00%", Shown(main).Replace(" ", ""))
            Dialogs.Find(Of SimpleButton)(main, "btnRemovePercentage").PerformClick()
            ' Removing the percentages brings back the plain row, East with 38, 12, an empty Plum
            ' cell and 50.
            Assert.Contains("East|38|12||50", Shown(main))
            Dialogs.Expand(main, "NavBarGroup2")
            Dialogs.Find(Of TextEdit)(main, "txtName").Text = "Twice"
            Dialogs.Find(Of ButtonEdit)(main, "txtbtnFormula").Text = "[Amount] * 2"
            Dialogs.Find(Of SimpleButton)(main, "btnFormula").PerformClick()
            ' The formula column doubles each Amount cell: 38 * 2 = 76.00 and 12 * 2 = 24.00.
            Assert.Contains("East|38|76.00|12|24.00", Shown(main))
            ' The second formula is added with chkOnActualData cleared, so both formula settings
            ' are in use in the same pivot.
            Dialogs.Find(Of CheckEdit)(main, "chkOnActualData").Checked = False
            Dialogs.Find(Of TextEdit)(main, "txtName").Text = "Half"
            Dialogs.Find(Of ButtonEdit)(main, "txtbtnFormula").Text = "[Amount] / 2"
            Dialogs.Find(Of SimpleButton)(main, "btnFormula").PerformClick()
            ' Half gives 38 / 2 = 19.00 and 12 / 2 = 06.00, shown next to the Twice cells 76.00
            ' and 24.00.
            Assert.Contains("East|38|76.00|19.00|12|24.00|06.00", Shown(main))
            Assert.Equal("", String.Join(" | ", CubePerson.Unexpected(person.Messages)))
        End Using
    End Sub

    ''' <summary>E-mail: the Excel export goes through the mail dialog into the outbox as an attachment.</summary>
    <Fact>
    Public Sub AnExportIsMailedWithItsAttachment()
        ' A new folder name under the temp path is made from a fresh Guid, so runs do not share
        ' mail files.
        Dim outbox = Path.Combine(Path.GetTempPath(), "outbox-" & Guid.NewGuid().ToString("N"))
        ' The outbox folder is set in an environment variable before the form is built and cleared
        ' after the Using block.
        Environment.SetEnvironmentVariable("VELLEVO_OUTBOX", outbox)
        Using person As New CubePerson("btn_New", book, Path.ChangeExtension(book, ".xls")), main As New frmMain()
            Arrange(main)
            Dialogs.Part(Of BarItem)(main, "btnEmailExcel").PerformClick()
            Dialogs.Settle()
            ' The only message left must be the send confirmation.
            Assert.Equal("Message Send successfully", String.Join(" | ", CubePerson.Unexpected(person.Messages)))
        End Using
        Environment.SetEnvironmentVariable("VELLEVO_OUTBOX", Nothing)
        ' Exactly one .eml file must be in the outbox. Single throws on none or several.
        Dim mail = File.ReadAllText(Directory.GetFiles(outbox, "*.eml").Single())
        Assert.Contains("boss@example.com", mail)
        ' The mail must name the .xls export's file name, which shows the export went in as the
        ' attachment.
        Assert.Contains(Path.GetFileName(Path.ChangeExtension(book, ".xls")), mail)
        ' The outbox folder is deleted with everything in it.
        Directory.Delete(outbox, True)
    End Sub

    ''' <summary>Remove from cube: the field leaves the pivot and returns to the fields that can be added.</summary>
    <Fact>
    Public Sub ARemovedFieldLeavesThePivot()
        Using person As New CubePerson("btn_New", book), main As New frmMain()
            Arrange(main)
            Dialogs.Expand(main, "RemoveCube")
            ' Product is picked from the list of fields in the cube and then removed.
            CubePerson.Pick(main, "cboAvailableFields1", "Product")
            Dialogs.Find(Of SimpleButton)(main, "btnRemovefromCube").PerformClick()
            ' Without Product in the column area, the header is just the row field and the data
            ' field.
            Assert.StartsWith("Region|Amount", Shown(main))
            ' The removed field must come back in cboAvailableFields, so it can be added again.
            Assert.Contains("Product", Dialogs.Find(Of ComboBoxEdit)(main, "cboAvailableFields").Properties.Items.Cast(Of Object).Select(Function(i) i.ToString()))
            Assert.Equal("", String.Join(" | ", CubePerson.Unexpected(person.Messages)))
        End Using
    End Sub

    ''' <summary>Panels: runtime customization hides and shows its panel; the source files are named.</summary>
    <Fact>
    Public Sub PanelsToggleAndSourceFilesAreNamed()
        Using person As New CubePerson("btn_New", book), main As New frmMain()
            Arrange(main)
            ' The panel is found before toggling, so the same control is checked after each click.
            Dim panel = Dialogs.Part(Of Control)(main, "DockPanel6")
            Dialogs.Part(Of BarItem)(main, "btnRuntimeCustomization").PerformClick()
            Assert.False(panel.Visible)
            Dialogs.Part(Of BarItem)(main, "btnRuntimeCustomization").PerformClick()
            Assert.True(panel.Visible)
            Dialogs.Part(Of BarItem)(main, "btnShowParameters").PerformClick()
            Dialogs.Settle()
            ' The parameters message names the selected workbook after the "Selected Files : "
            ' label.
            Assert.Contains("Selected Files : " & book, person.Messages)
        End Using
    End Sub
    ''' <summary>Field groups: grouped fields stand together where the first one stands; removing the group offers them again.</summary>
    <Fact>
    Public Sub AGroupKeepsItsFieldsTogether()
        Using person As New CubePerson("btn_New", book), main As New frmMain()
            Arrange(main)
            Dialogs.Expand(main, "CreateGroup")
            Dim fields = Dialogs.Find(Of ListBoxControl)(main, "lstFieldGroupList")
            ' The first two entries in lstFieldGroupList are selected and then added to the group
            ' list.
            fields.SetSelected(0, True)
            fields.SetSelected(1, True)
            Dialogs.Find(Of SimpleButton)(main, "btnAddToList").PerformClick()
            Dim pivot = Dialogs.Find(Of DevExpress.XtraPivotGrid.PivotGridControl)(main, "PivotGridControl1")
            ' Product is moved to the row area before the group is created.
            pivot.MoveField(pivot.Fields("Product"), DevExpress.XtraPivotGrid.PivotArea.RowArea)
            Dialogs.Find(Of SimpleButton)(main, "btnCreateGroup").PerformClick()
            ' After grouping, Region and Product stand side by side in the row area, and East's
            ' first row is Apple with 38.
            Assert.StartsWith("Region|Product|Amount" & Environment.NewLine & "East|Apple|38", Shown(main))
            ' The grouped fields leave lstFieldGroupList, and only Amount is left there.
            Assert.Equal("Amount", String.Join(",", fields.Items.Cast(Of Object)))
            Dialogs.Expand(main, "RemoveGroup")
            Dim remove = Dialogs.Find(Of SimpleButton)(main, "btnRemoveGroup")
            Assert.True(remove.Enabled)
            remove.PerformClick()
            ' Removing the group puts both fields back after Amount, in the order Region, Product.
            Assert.Equal("Amount,Region,Product", String.Join(",", fields.Items.Cast(Of Object)))
            Assert.Equal("", String.Join(" | ", CubePerson.Unexpected(person.Messages)))
        End Using
    End Sub

    ''' <summary>Summary variation: the added column holds the change from the previous column.</summary>
    <Fact>
    Public Sub ASummaryVariationShowsTheChangeFromThePreviousColumn()
        Using person As New CubePerson("btn_New", book), main As New frmMain()
            Arrange(main)
            Dialogs.Expand(main, "SummaryVariation")
            CubePerson.Pick(main, "cboFieldForSummaryVariation", "Amount")
            CubePerson.Pick(main, "cboSummaryVariationType", "AbsoluteVariation")
            ' The variation is added as an extra column next to each Amount column.
            Dialogs.Find(Of SimpleButton)(main, "btnSummaryVariationType").PerformClick()
            ' Apple has no earlier column, so its variation cell is empty. Pear's variation is 12
            ' - 38 = -26.0.
            Assert.Contains("East|38||12|-26.0|", Shown(main))
            Assert.Equal("", String.Join(" | ", CubePerson.Unexpected(person.Messages)))
        End Using
    End Sub

    ''' <summary>Sort by summary, top values and display format are saved and come back on Open; values a top limit hides count in no total.</summary>
    <Fact>
    Public Sub TopValuesSortAndFormatComeBackWithTheReport()
        Dim saved = Path.ChangeExtension(book, ".xml")
        Dim first As String
        Using person As New CubePerson("btn_New", book, saved), main As New frmMain()
            person.Answers.Enqueue("Yes")
            Arrange(main)
            ' Quantity is added as a second data field. It is used both to sort rows and as an
            ' extra column in the export check.
            CubePerson.AddToCube(main, "Quantity", "DataArea")
            Dialogs.Expand(main, "SortBySummary")
            CubePerson.Pick(main, "cboFieldSortBy", "Quantity")
            Dialogs.Find(Of SimpleButton)(main, "btnSortbySummary").PerformClick()
            Dialogs.Expand(main, "TopValues")
            CubePerson.Pick(main, "cboValueforthefield", "Product")
            CubePerson.Pick(main, "cboBasedOn", "Amount")
            ' Only the top 2 products by Amount are kept: Apple with 55.5 and Pear with 21 beat
            ' Plum with 20.
            Dialogs.Find(Of SpinEdit)(main, "spinShowTop").Value = 2
            Dialogs.Find(Of SimpleButton)(main, "btnShowTop").PerformClick()
            Dialogs.Expand(main, "NavBarGroup1")
            CubePerson.Pick(main, "cboDisplayFmtField", "Amount")
            Dialogs.Find(Of TextBox)(main, "txtDisplayFormat").Text = "0.00"
            Dialogs.Find(Of SimpleButton)(main, "btnDisplayFormat").PerformClick()
            first = Shown(main)
            Dialogs.Part(Of BarItem)(main, "BarBtnItmSave").PerformClick()
            Dialogs.Settle()
        End Using
        ' Plum is hidden, so the grand total is 55.50 + 21.00 = 76.50, not 96.50, and the quantity
        ' total is 22 + 7 = 29. North, which has only Plum, has no row. Rows are sorted by
        ' Quantity, so West (10) comes before East (19).
        Assert.Equal({"Region|Apple | Amount|Apple | Quantity|Pear | Amount|Pear | Quantity|Grand Total | Amount|Grand Total | Quantity",
                      "West|17.50|7|9.00|3|26.50|10", "East|38.00|15|12.00|4|50.00|19", "Grand Total|55.50|22|21.00|7|76.50|29"},
                     first.Split({Environment.NewLine}, StringSplitOptions.None))
        Using person As New CubePerson("btn_Open", saved), main As New frmMain()
            main.Show()
            Dialogs.Settle()
            ' The reopened report must show the same text, including the sort order, the top-2 cut
            ' and the 0.00 format.
            Assert.Equal(first, Shown(main))
            Assert.Equal("", String.Join(" | ", CubePerson.Unexpected(person.Messages)))
        End Using
        File.Delete(saved)
    End Sub

    ''' <summary>Multiple totals: a row field with a field nested in it shows five totals per value, then its one total again.</summary>
    <Fact>
    Public Sub MultipleTotalsAreShownAndHidden()
        Using person As New CubePerson("btn_New", book), main As New frmMain()
            main.Show()
            Dialogs.Settle()
            CubePerson.AddToCube(main, "Region", "RowArea")
            CubePerson.AddToCube(main, "Product", "RowArea")
            CubePerson.AddToCube(main, "Amount", "DataArea")
            Dialogs.Expand(main, "SingleTotal")
            ' Multiple totals are turned on for the outer row field, Region.
            CubePerson.Pick(main, "cboFieldMultipalTotal", "Region")
            Dialogs.Find(Of SimpleButton)(main, "btnMultipalTotal").PerformClick()
            ' East gets five totals over its three values. The sum is 50, so the average is 50 / 3
            ' = 16.67, with max 25.5, min 12 and count 3.
            Assert.Contains(String.Join(Environment.NewLine, "East Average||16.67", "East Sum||50", "East Max||25.5", "East Min||12", "East Count||3"), Shown(main))
            Dialogs.Find(Of SimpleButton)(main, "btnHideMultipalTotal").PerformClick()
            ' Hiding multiple totals brings back East's single total of 50, followed directly by
            ' the North rows.
            Assert.Contains("East Total||50" & Environment.NewLine & "North|Plum|20", Shown(main))
            Assert.Equal("", String.Join(" | ", CubePerson.Unexpected(person.Messages)))
        End Using
    End Sub

    ''' <summary>Filter information: each filter is listed as it changes, and filters come back on Open.</summary>
    <Fact>
    Public Sub FiltersAreListedAndComeBackWithTheReport()
        Dim saved = Path.ChangeExtension(book, ".xml")
        Using person As New CubePerson("btn_New", book, saved), main As New frmMain()
            person.Answers.Enqueue("Yes")
            Arrange(main)
            Dim pivot = Dialogs.Find(Of DevExpress.XtraPivotGrid.PivotGridControl)(main, "PivotGridControl1")
            ' Filters are set straight on the pivot fields, not through the form's controls.
            pivot.Fields("Region").FilterValues.ValuesExcluded = {"North"}
            pivot.Fields("Product").FilterValues.ValuesExcluded = {"Plum", "Pear"}
            Assert.StartsWith("Region|Apple" & Environment.NewLine & "East|38", Shown(main))
            ' With Pear and Plum excluded, the Product filter is listed as equal to the one value
            ' left, Apple.
            Assert.Equal({"Region  <> North", "Product  = Apple"}, Dialogs.Find(Of ListBox)(main, "lstFilter").Items.Cast(Of String))
            Dialogs.Part(Of BarItem)(main, "BarBtnItmSave").PerformClick()
            Dialogs.Settle()
        End Using
        Using person As New CubePerson("btn_Open", saved), main As New frmMain()
            main.Show()
            Dialogs.Settle()
            ' After reopening, the same filtered cells and the same filter list must come back
            ' from the saved file.
            Assert.StartsWith("Region|Apple" & Environment.NewLine & "East|38", Shown(main))
            Assert.Equal({"Region  <> North", "Product  = Apple"}, Dialogs.Find(Of ListBox)(main, "lstFilter").Items.Cast(Of String))
            Assert.Equal("", String.Join(" | ", CubePerson.Unexpected(person.Messages)))
        End Using
        File.Delete(saved)
    End Sub

    ''' <summary>Edit formula column: the formula is changed and the cells follow; removed, the column leaves the pivot.</summary>
    <Fact>
    Public Sub AFormulaColumnIsUpdatedAndRemoved()
        Using person As New CubePerson("btn_New", book), main As New frmMain()
            main.Show()
            Dialogs.Settle()
            CubePerson.AddToCube(main, "Region", "RowArea")
            CubePerson.AddToCube(main, "Amount", "DataArea")
            Dialogs.Expand(main, "NavBarGroup2")
            Dialogs.Find(Of TextEdit)(main, "txtName").Text = "Twice"
            Dialogs.Find(Of ButtonEdit)(main, "txtbtnFormula").Text = "[Amount] * 2"
            Dialogs.Find(Of SimpleButton)(main, "btnFormula").PerformClick()
            Dialogs.Expand(main, "NavBarGroup4")
            CubePerson.Pick(main, "cboFormulaList", "Twice")
            Assert.Equal("[Amount] * 2", Dialogs.Find(Of ButtonEdit)(main, "txtBtnFormulaEdit").Text)
            ' The edited formula replaces the one picked in cboFormulaList, and the update click
            ' applies it.
            Dialogs.Find(Of ButtonEdit)(main, "txtBtnFormulaEdit").Text = "[Amount] * 3"
            Dialogs.Find(Of SimpleButton)(main, "btnFormulaUpdate").PerformClick()
            ' East's Amount is 50, so the updated formula gives 50 * 3 = 150.0.
            Assert.Contains("East|50|150.0", Shown(main))
            ' An empty formula is refused. The column keeps its last formula and its cells.
            Dialogs.Find(Of ButtonEdit)(main, "txtBtnFormulaEdit").Text = ""
            Dialogs.Find(Of SimpleButton)(main, "btnFormulaUpdate").PerformClick()
            Assert.Contains("East|50|150.0", Shown(main))
            ' The refusal shows as the last message.
            Assert.Equal("Enter Formula", person.Messages.Last())
            ' The expected message is cleared so the last check does not count it as unexpected.
            person.Messages.Clear()
            ' The formula is picked again before removing it.
            CubePerson.Pick(main, "cboFormulaList", "Twice")
            Dialogs.Find(Of SimpleButton)(main, "btnFormulaRemove").PerformClick()
            ' With the formula column removed, only Region and Amount are left, and East shows 50
            ' again.
            Assert.StartsWith("Region|Amount" & Environment.NewLine & "East|50" & Environment.NewLine, Shown(main))
            Assert.Equal("", String.Join(" | ", CubePerson.Unexpected(person.Messages)))
        End Using
    End Sub
End Class
