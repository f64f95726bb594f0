Imports View
Imports DevExpress.XtraEditors
Imports System.Drawing

''' <summary>The viewer's jobs, each through FrmView's own code from its start.</summary>
Public Class ViewTests
    ''' <summary>
    ''' Each test gets its own instance, so every test starts from a new workbook and a report saved
    ''' from it.
    ''' </summary>
    Private ReadOnly book As String = SalesBook()
    ''' <summary>
    ''' Report file built from the workbook; most tests open it and compare against allRows.
    ''' </summary>
    Private ReadOnly saved As String = SavedReport(book)
    ''' <summary>
    ''' Expected rows in grid order, each joined as Region|Product|Amount. The amounts 120.5, 80,
    ''' 45.25, 300, 15 and 210 are the values the condition, filter, grouping and formula tests
    ''' below are checked against.
    ''' </summary>
    Private ReadOnly allRows As String() = {"North|Apple|120.5", "North|Pear|80", "South|Apple|45.25", "South|Plum|300", "East|Pear|15", "West|Apple|210"}

    <Fact>
    Public Sub NewExcelReportShowsTheWorkbookRows()
        ' dsRpt, Appmode and AppRptType are shared across tests, so each new-report test sets them
        ' before building the form. AppRptType picks which import dialog runs and which title the
        ' form gets.
        FrmView.dsRpt = New DataSet
        cln_Data.Appmode = 0
        cln_Data.AppRptType = "Excel"
        Using person As New ViewPerson(book)
            ' The handler is keyed by the dialog's name and fills the Excel wizard, so FrmView's
            ' constructor can finish with the workbook already loaded.
            person.OnForm("ER") = Sub(f) FillExcelWizard(DirectCast(f, FileReader.ER))
            Using form As New FrmView()
                ' The form is built inside the person's Using block, so the dialog handlers are in
                ' place when the constructor opens the import dialog.
                Assert.Equal(allRows, Shown(form))
                Assert.Equal("View - Excel Data Analyser", form.Text)
            End Using
            ' Joining the messages makes a failing assertion show every message the form raised,
            ' instead of just a count.
            Assert.Equal("", String.Join(" | ", person.Messages))
        End Using
    End Sub

    <Fact>
    Public Sub NewTextReportShowsTheFileRows()
        ' The text file sits beside the workbook with a .txt extension, so it goes away with the
        ' workbook's folder and needs no separate path.
        Dim text = Path.ChangeExtension(book, ".txt")
        File.WriteAllLines(text, {"Region,Product", "North,Apple", "South,Plum"})
        FrmView.dsRpt = New DataSet
        cln_Data.Appmode = 0
        cln_Data.AppRptType = "Text"
        Using person As New ViewPerson()
            person.OnForm("TextReader") = Sub(f)
                                              ' Adding the file to the list directly stands in for
                                              ' the file picker. The wizard then moves on with
                                              ' btn_Next.
                                              Dialogs.Find(Of ListBox)(f, "lst_Files").Items.Add(text)
                                              Click(f, "btn_Next")
                                              Dialogs.Find(Of RadioButton)(f, "rdb_Line").Checked = True
                                              Dialogs.Find(Of TextBox)(f, "txt_LineNo").Text = "1"
                                              Dialogs.Find(Of NumericUpDown)(f, "spe_udStart").Value = 2
                                              Click(f, "btn_Next")
                                              ' A comma is chosen as the delimiter. The preview
                                              ' has to be built before the next step, otherwise
                                              ' the last page has no columns to finish with.
                                              Dialogs.Find(Of CheckBox)(f, "chk_Comma").Checked = True
                                              Click(f, "btn_PreviewDelimitedData")
                                              Click(f, "btn_Next")
                                              Click(f, "btn_Finish")
                                          End Sub
            Using form As New FrmView()
                Assert.Equal({"North|Apple", "South|Plum"}, Shown(form))
                Assert.Equal("View - Text Data Analyser", form.Text)
            End Using
            Assert.Equal("", String.Join(" | ", person.Messages))
        End Using
    End Sub

    <Fact>
    Public Sub NewXmlReportShowsTheChosenTable()
        ' Two Item elements with Name and Price give a single table of two rows. That table is the
        ' only entry the sheet list offers.
        Dim xml = Path.ChangeExtension(book, ".shop.xml")
        File.WriteAllText(xml, "<Shop><Item><Name>nut</Name><Price>2.5</Price></Item><Item><Name>bolt</Name><Price>4</Price></Item></Shop>")
        FrmView.dsRpt = New DataSet
        cln_Data.Appmode = 0
        cln_Data.AppRptType = "XML"
        ' The person is created with the XML path, which is the file the browse button hands back
        ' when the dialog asks for one.
        Using person As New ViewPerson(xml)
            person.OnForm("XMLViewer") = Sub(f)
                                             Dim box = Dialogs.Find(Of ButtonEdit)(f, "bte_ExcelBrowse")
                                             ' The ButtonEdit's first button opens the browse
                                             ' step. Settle lets the sheet list fill before index
                                             ' 0 is picked.
                                             box.PerformClick(box.Properties.Buttons(0))
                                             Dialogs.Settle()
                                             Dialogs.Find(Of ListBoxControl)(f, "lst_AvailableSheets").SelectedIndex = 0
                                             Dialogs.Find(Of Button)(f, "btn_Add").PerformClick()
                                             Dialogs.Find(Of Button)(f, "btn_Next").PerformClick()
                                             ' Settle runs after Next so the last page is ready
                                             ' before Finish is pressed.
                                             Dialogs.Settle()
                                             Dialogs.Find(Of Button)(f, "btn_Finish").PerformClick()
                                         End Sub
            Using form As New FrmView()
                Assert.Equal({"nut|2.5", "bolt|4"}, Shown(form))
                Assert.Equal("View - XML Data Analyser", form.Text)
            End Using
            Assert.Equal("", String.Join(" | ", person.Messages))
        End Using
    End Sub

    <Fact>
    Public Sub OpenSavedReportShowsItsRows()
        ' Both resources sit in one Using, so the form is disposed before the person that answers
        ' its dialogs.
        Using person As New ViewPerson(), form = Open(saved, person)
            Assert.Equal(allRows, Shown(form))
            Assert.Equal("", String.Join(" | ", person.Messages))
        End Using
    End Sub

    <Fact>
    Public Sub AutoFilterRowFiltersAndShowAllBringsAllBack()
        Using person As New ViewPerson(), form = Open(saved, person)
            Dialogs.Expand(form, "AutoFilter")
            ' The row-filter option has to be checked before btnRowFilter is clicked, otherwise
            ' the click has no filter row to show.
            Dialogs.Part(Of CheckEdit)(form, "chkRowFilter").Checked = True
            Click(form, "btnRowFilter")
            Dim grid = Seen(form)
            ' Typing "So" in the first cell of the grid's first row filters on Region. Of the
            ' regions North, South, East and West, only South begins with "So", so two rows stay.
            grid.CurrentCell = grid.Rows(0).Cells(0)
            grid.BeginEdit(True)
            grid.EditingControl.Text = "So"
            grid.EndEdit()
            ' Settle gives the filter time to apply before the rows are read.
            Dialogs.Settle()
            Assert.Equal({"South|Apple|45.25", "South|Plum|300"}, Shown(form))
            ' Show All clears the filter and brings back all six rows in their first order.
            Click(form, "btnShowAll")
            Assert.Equal(allRows, Shown(form))
        End Using
    End Sub

    <Fact>
    Public Sub StyleConditionColoursTheCellsThatMeetIt()
        Using person As New ViewPerson(), form = Open(saved, person)
            ' "Greater than 100" on Amount should pick 120.5, 300 and 210 and leave 80, 45.25 and
            ' 15 plain.
            AddAmountCondition(person, form, DevExpress.XtraGrid.FormatConditionEnum.Greater, 100)
            Dim grid = Seen(form)
            Dim yellow = grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Cells(2).Style.BackColor = Color.Yellow).Select(Function(r) r.Cells(2).Value).ToArray()
            Assert.Equal({"120.5", "300", "210"}, yellow)
            ' The condition is also stored as one row in the StyleConditions table, which is what
            ' saving writes out.
            Assert.Equal(1, FrmView.dsRpt.Tables("StyleConditions").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub IntervalGroupingGroupsTextByLetterAndNumbersByCustomInterval()
        Using person As New ViewPerson(), form = Open(saved, person)
            Dialogs.Expand(form, "IntervalGrouping")
            ' Alphabetical grouping on Region groups by first letter: E, N, S and W. Region is
            ' hidden while it is grouped, so the data rows show only Product|Amount.
            Dialogs.Part(Of ComboBoxEdit)(form, "cboGroupinterval").EditValue = DevExpress.XtraGrid.ColumnGroupInterval.Alphabetical
            Dialogs.Part(Of ComboBoxEdit)(form, "cboStringField").EditValue = "Region"
            Click(form, "btnIntervalGrouping")
            Assert.Equal({"> Region(Alphabetical): E", "Pear|15", "> Region(Alphabetical): N", "Apple|120.5", "Pear|80", "> Region(Alphabetical): S", "Apple|45.25", "Plum|300", "> Region(Alphabetical): W", "Apple|210"}, SeenRows(form))
            Dim view = DirectCast(form.MyGrid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
            ' Region is ungrouped first, so the next grouping starts from a flat view.
            view.Columns("Region").GroupIndex = -1
            ' A row without an amount groups on its own, apart from the four intervals.
            FrmView.dsRpt.Tables("Viewer").Rows.Add("East", "Fig", DBNull.Value)
            ' A custom interval of 100 splits the amounts into 0–100 (80, 45.25, 15), 100–200
            ' (120.5), 200–300 (210) and 300–400 (300). With the Fig row that has no amount, that
            ' makes five group rows.
            Dialogs.Part(Of ComboBoxEdit)(form, "cboGroupinterval").EditValue = "Custom Interval"
            Dialogs.Part(Of ComboBoxEdit)(form, "cboNumberField").EditValue = "Amount"
            Dialogs.Part(Of SpinEdit)(form, "txtInterval").EditValue = 100
            Click(form, "btnIntervalGrouping")
            Assert.Equal(5, SeenRows(form).Count(Function(r) r.StartsWith("> Amount: ")))
            ' The grouping is kept in InterValGrouping with the column name, so it can be saved
            ' and restored.
            Assert.Equal("Amount", FrmView.dsRpt.Tables("InterValGrouping").Rows(0)("ColName"))
            ' Default grouping keeps a caption whose brackets are no interval, and comes back with the report.
            view.Columns("Amount").GroupIndex = -1
            view.Columns("Product").Caption = "Product (kind)"
            Dialogs.Part(Of ComboBoxEdit)(form, "cboGroupinterval").EditValue = DevExpress.XtraGrid.ColumnGroupInterval.Default
            Dialogs.Part(Of ComboBoxEdit)(form, "cboAllFields").EditValue = "Product"
            Click(form, "btnIntervalGrouping")
            Assert.Equal("Product (kind)", view.Columns("Product").Caption)
            ' The answers are used in order: "Yes" for saving with data, then the file name for
            ' the save dialog.
            person.Answers.Enqueue("Yes")
            person.Files.Enqueue(Path.ChangeExtension(saved, ".grouped.xml"))
            Click(form, "mnu_XMLSave")
        End Using
        Using person As New ViewPerson(), form = Open(Path.ChangeExtension(saved, ".grouped.xml"), person)
            Assert.Equal("", String.Join(" | ", person.Messages))
            ' After reopening, Product is the first and only group column, which shows the default
            ' grouping was saved.
            Assert.Equal(0, DirectCast(form.MyGrid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns("Product").GroupIndex)
        End Using
    End Sub

    <Fact>
    Public Sub FormulaColumnBuiltInTheDialogIsAddedAndRemoved()
        Using person As New ViewPerson(), form = Open(saved, person)
            Dialogs.Expand(form, "FormulaColumn")
            ' The handler must be registered before txtbtnFormula is clicked, because that click
            ' opens the formula builder, which this handler fills in and confirms.
            person.OnForm("frmFormulaBuilder") = Sub(f)
                                         Dialogs.Part(Of TextEdit)(f, "txtFormula").Text = "[Amount] * 2"
                                         Click(f, "btnOk")
                                     End Sub
            Dialogs.Part(Of TextEdit)(form, "txtName").Text = "Twice"
            ' A Decimal type lets [Amount] * 2 give 241 for 120.5, and that value is shown as the
            ' fourth field of the first row.
            Dialogs.Part(Of ComboBoxEdit)(form, "cboType").EditValue = "System.Decimal"
            ClickInto(Dialogs.Part(Of TextEdit)(form, "txtbtnFormula"))
            Click(form, "btnFormula")
            Assert.Equal("North|Apple|120.5|241", Shown(form)(0))
            ' The new column is recorded in ColumnDefination with IsFormula set, which is how
            ' removal and saving find it.
            Assert.Equal(1, FrmView.dsRpt.Tables("ColumnDefination").Select("IsFormula = True").Length)
            Dialogs.Expand(form, "AddRemFormulaCol")
            Dialogs.Part(Of ComboBoxEdit)(form, "cboFormulaList").EditValue = "Twice"
            ' The "Yes" answers the confirmation that removal asks for. Without it the column
            ' would stay.
            person.Answers.Enqueue("Yes")
            Click(form, "btnFormulaRemove")
            Assert.Equal("North|Apple|120.5", Shown(form)(0))
            Assert.Equal(0, FrmView.dsRpt.Tables("ColumnDefination").Select("IsFormula = True").Length)
        End Using
    End Sub

    <Fact>
    Public Sub DisplayFormatShowsAmountsWithTwoDecimalsAndDefaultUndoesIt()
        Using person As New ViewPerson(), form = Open(saved, person)
            Dialogs.Expand(form, "nbg_DisplayFormat")
            Dialogs.Part(Of ComboBoxEdit)(form, "cboDisplayFmtField").EditValue = "Amount"
            ' With "#,##0.00", 120.5 is shown as 120.50. The underlying value stays the same,
            ' which is why the default button can show 120.5 again.
            Dialogs.Part(Of TextBox)(form, "txtDisplayFormat").Text = "#,##0.00"
            Click(form, "btnDisplayFormat")
            Assert.Equal("North|Apple|120.50", SeenRows(form)(0))
            Click(form, "btnDisplayFormatDef")
            Assert.Equal("North|Apple|120.5", SeenRows(form)(0))
        End Using
    End Sub

    <Fact>
    Public Sub SavedWithDataReopensWithFormulaFormatConditionAndGrouping()
        ' A separate file, so the shared saved report stays as it was for the other tests.
        Dim again = Path.ChangeExtension(saved, ".again.xml")
        Using person As New ViewPerson(), form = Open(saved, person)
            Dialogs.Expand(form, "FormulaColumn")
            ' The formula column is added straight to the data and the grid columns are rebuilt.
            ' Doing it this way skips the builder dialog, which is tested above.
            FrmView.dsRpt.Tables("Viewer").Columns.Add("Twice", GetType(Decimal), "[Amount] * 2")
            DirectCast(form.MyGrid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).PopulateColumns()
            ' Twice is recorded as a formula column in the column definitions, so the save carries
            ' its expression. After reopening, Twice shows 30, 90.5 and 160.
            FrmView.dsRpt.Tables("ColumnDefination").Rows.Add(3, "Twice", False, GetType(Decimal), True, "[Amount] * 2")
            Dialogs.Expand(form, "nbg_DisplayFormat")
            Dialogs.Part(Of ComboBoxEdit)(form, "cboDisplayFmtField").EditValue = "Amount"
            Dialogs.Part(Of TextBox)(form, "txtDisplayFormat").Text = "#,##0.00"
            Click(form, "btnDisplayFormat")
            Dialogs.Expand(form, "IntervalGrouping")
            Dialogs.Part(Of ComboBoxEdit)(form, "cboGroupinterval").EditValue = "Custom Interval"
            Dialogs.Part(Of ComboBoxEdit)(form, "cboNumberField").EditValue = "Amount"
            Dialogs.Part(Of SpinEdit)(form, "txtInterval").EditValue = 100
            Click(form, "btnIntervalGrouping")
            ' NotBetween 50 and 150 colours 45.25, 300, 15 and 210, and leaves 120.5 and 80 plain.
            AddAmountCondition(person, form, DevExpress.XtraGrid.FormatConditionEnum.NotBetween, 50, 150)
            ' Earlier messages are cleared, so the assertion below checks only what the save
            ' produces.
            person.Messages.Clear()
            person.Answers.Enqueue("Yes")
            person.Files.Enqueue(again)
            Click(form, "mnu_XMLSave")
            Assert.Equal({"Do you want to save xml with data?", "Report Saved Successfully."}, person.Messages)
        End Using
        Using person As New ViewPerson(), form = Open(again, person)
            Dim rows = SeenRows(form)
            ' Without the Fig row there are four Amount intervals. The first one holds 15, 45.25
            ' and 80 in that order, and their Twice values are 30, 90.5 and 160.
            Assert.Equal(4, rows.Count(Function(r) r.StartsWith("> Amount: ")))
            Assert.Equal({"East|Pear|30", "South|Apple|90.5", "North|Pear|160"}, rows.Skip(1).Take(3))
            Dim view = DirectCast(form.MyGrid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
            Assert.Equal("#,##0.00", view.Columns("Amount").DisplayFormat.FormatString)
            ' Two conditions are expected after the round trip, although only one was added.
            Assert.Equal(2, view.FormatConditions.Count)
            ' Both copies of the restored condition keep its upper bound: 80 and 120.5 stay plain.
            view.Columns("Amount").GroupIndex = -1
            ' Colours are compared by ARGB because a colour that was saved and reloaded can differ
            ' from the named Color.Yellow while having the same value.
            Dim yellow = Seen(form).Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Cells(2).Style.BackColor.ToArgb() = Color.Yellow.ToArgb()).Select(Function(r) r.Cells(2).Value).ToArray()
            Assert.Equal({"45.25", "300.00", "15.00", "210.00"}, yellow)
            Assert.Equal("", String.Join(" | ", person.Messages))
        End Using
    End Sub

    ''' <summary>In the style-condition dialog for Amount: a condition such as "greater than 100" with a yellow back colour.</summary>
    Private Shared Sub AddAmountCondition(person As ViewPerson, form As FrmView, condition As DevExpress.XtraGrid.FormatConditionEnum, value1 As Integer, Optional value2 As Integer = 0)
            ' The handler is registered before btnStyleConditions is clicked, because that click
            ' is what opens the dialog. It adds one condition, sets its bounds and yellow back
            ' colour, applies it and closes.
            person.OnForm("frmStyleCondition") = Sub(f)
                                                    Click(f, "sbAdd")
                                                    ' The editor's control type is not fixed here, so it
                                                    ' is read as Object and only EditValue is used.
                                                    Dialogs.Part(Of Object)(f, "icbCondition").EditValue = condition
                                                    Dialogs.Part(Of SpinEdit)(f, "seValue1").EditValue = value1
                                                    ' value2 defaults to 0. It only affects range
                                                    ' conditions such as NotBetween.
                                                    Dialogs.Part(Of SpinEdit)(f, "seValue2").EditValue = value2
                                                    Dialogs.Part(Of Object)(f, "ColorBack").EditValue = Color.Yellow
                                                    Click(f, "btnApply")
                                                    Click(f, "btnexit")
                                                End Sub
            Dialogs.Expand(form, "nbg_StyleConditions")
            Dialogs.Part(Of ComboBoxEdit)(form, "cboStyleCondition").EditValue = "Amount"
            Click(form, "btnStyleConditions")
    End Sub

    <Theory>
    <InlineData("ExpHtml", ".html", "<td>Plum</td>")>
    <InlineData("ExpExcel", ".xlsx", "PK")>
    <InlineData("ExpXML", ".xml", "<Product>Plum</Product>")>
    <InlineData("ExpText", ".txt", "South;Plum;300")>
    <InlineData("ExpPDF", ".pdf", "Plum     300")>
    <InlineData("bbi_Exp_CSV", ".csv", "South;Plum;300")>
    Public Sub ExportWritesTheShownRows(item As String, extension As String, expected As String)
        ' The export file sits beside the saved report, with the extension of the format under
        ' test.
        Dim target = Path.ChangeExtension(saved, extension)
        Using person As New ViewPerson(target), form = Open(saved, person)
            ' The Separator handler sets ";" for the text and CSV exports. That is why their
            ' expected line is South;Plum;300.
            person.OnForm("Separator") = Sub(f)
                                             Dialogs.Part(Of TextBox)(f, "txtSeperator").Text = ";"
                                             Click(f, "OK_Button")
                                         End Sub
            ' Two answers are queued in order for the prompts the export raises.
            person.Answers.Enqueue("OK")
            person.Answers.Enqueue("No")
            Click(form, item)
        End Using
        ' The file is read after the Using block ends, so the form and the export are finished and
        ' the file is closed.
        Assert.Contains(expected, File.ReadAllText(target))
        ' An .xlsx file is a zip archive, so the text check only finds the "PK" header. The
        ' workbook is opened to check an actual cell. Row index 4, counted from zero past a header
        ' row, is the fourth data row, South|Plum, and cell 1 is its Product.
        If extension = ".xlsx" Then
            Using wb As New NPOI.XSSF.UserModel.XSSFWorkbook(target)
                Assert.Equal("Plum", wb.GetSheetAt(0).GetRow(4).GetCell(1).StringCellValue)
            End Using
        End If
    End Sub

    <Theory>
    <InlineData("mnumailexcel", ".xlsx")>
    <InlineData("mnumailxml", ".xml")>
    <InlineData("mnumailhtml", ".html")>
    <InlineData("mnuEmailText", ".txt")>
    <InlineData("EmailPDF", ".pdf")>
    <InlineData("bbi_Email_CSV", ".csv")>
    Public Sub MailSendsTheExportAsAnAttachmentIntoTheOutbox(item As String, extension As String)
        ' A GUID-named folder gives each run its own outbox, so the single .eml found below can
        ' only come from this test.
        Dim outbox = Path.Combine(Path.GetTempPath(), "outbox-" & Guid.NewGuid().ToString("N"))
        ' VELLEVO_OUTBOX names the folder that the sent mail is written into as an .eml file.
        Environment.SetEnvironmentVariable("VELLEVO_OUTBOX", outbox)
        Dim attachment = Path.ChangeExtension(saved, ".mail" & extension)
        Using person As New ViewPerson(attachment), form = Open(saved, person)
            person.OnForm("Separator") = Sub(f)
                                             Dialogs.Part(Of TextBox)(f, "txtSeperator").Text = ";"
                                             Click(f, "OK_Button")
                                         End Sub
            ' The send dialog fills in recipient, subject and body, then presses Send. The form
            ' reports success through a message.
            person.OnForm("frmSendEmail") = Sub(f)
                                             Dialogs.Part(Of TextEdit)(f, "txt_To").Text = "boss@example.com"
                                             Dialogs.Part(Of TextEdit)(f, "txt_subject").Text = "Sales"
                                             Dialogs.Part(Of MemoEdit)(f, "me_draft").Text = "See the sheet."
                                             Click(f, "btn_Send")
                                         End Sub
            Click(form, item)
            Assert.Contains("Message Send successfully", person.Messages)
        End Using
        Dim mail = File.ReadAllText(Directory.GetFiles(outbox, "*.eml").Single())
        Assert.Contains("To: boss@example.com", mail)
        Assert.Contains("Subject: Sales", mail)
        ' The attachment's file name, followed by a quote, appears in the mail as a quoted name.
        Assert.Contains(Path.GetFileName(attachment) & """", mail)
        ' The exported attachment is deleted after sending, so no copy stays beside the report.
        Assert.False(File.Exists(attachment))
    End Sub

    <Fact>
    Public Sub PrintPreviewShowsPagesOfTheRows()
        Using person As New ViewPerson(), form = Open(saved, person)
            Dim pages = 0
            ' The preview handler counts the pages and closes the preview, so the click returns.
            ' Six rows fit on one page.
            person.OnForm("PrintPreviewForm") = Sub(f)
                                                    pages = DirectCast(f, DevExpress.XtraPrinting.PrintPreviewForm).Pages.Count
                                                    f.Close()
                                                End Sub
            Click(form, "mnuPrintPrv")
            Assert.Equal(1, pages)
        End Using
    End Sub

    <Fact>
    Public Sub PanelsShowAndHideAndExitAsksFirst()
        Using person As New ViewPerson(), form = Open(saved, person)
            Dim panel = Dialogs.Part(Of Control)(form, "RuntimeCustomization")
            ' The same bar item toggles the customization panel: the first click shows it, the
            ' second hides it.
            Click(form, "BarCheckItem1")
            Assert.True(panel.Visible)
            Click(form, "BarCheckItem1")
            Assert.False(panel.Visible)
            ' Show Parameters reports through a message that starts with the selected files.
            Click(form, "btnShowParameters")
            Assert.StartsWith("Selected Files : ", person.Messages.Last())
            ' Exit asks first. "No" keeps the form open, while "Yes" hides it.
            person.Answers.Enqueue("No")
            Click(form, "mnuExit")
            Assert.True(form.Visible)
            person.Answers.Enqueue("Yes")
            Click(form, "mnuExit")
            Assert.False(form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ViewMenuAndToolbarSetTheGridOptions()
        Using person As New ViewPerson(), form = Open(saved, person)
            Dim options = DirectCast(form.MyGrid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).OptionsView
            ' The three flags are captured before clicking, so the check holds whatever their
            ' starting values are. Each click should invert exactly one of them.
            Dim before = {options.ShowColumnHeaders, options.ShowIndicator, options.ShowGroupPanel}
            Click(form, "tlbheader")
            Click(form, "mnuindicator")
            Click(form, "mnugroup")
            Assert.Equal(before.Select(Function(b) Not b), {options.ShowColumnHeaders, options.ShowIndicator, options.ShowGroupPanel})
            ' The column-header setting also shows in the grid that the tests read.
            Assert.Equal(options.ShowColumnHeaders, Seen(form).ColumnHeadersVisible)
            Click(form, "mnuincsearch")
            Assert.True(DirectCast(form.MyGrid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).OptionsBehavior.AllowIncrementalSearch)
            Assert.Equal("", String.Join(" | ", person.Messages))
        End Using
    End Sub
End Class
