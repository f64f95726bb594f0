Imports System.Reflection
Imports NPOI.XSSF.UserModel
Imports View

''' <summary>
''' Acts as the person at the viewer: answers message boxes with the button named next in Answers
''' (OK when none is left; each text kept in Messages), types the next path of Files into a file
''' dialog, and hands any other dialog to the action registered for its form type.
''' </summary>
Public NotInheritable Class ViewPerson
    Implements IDisposable
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of String)
    Public ReadOnly Files As New Queue(Of String)
    Public ReadOnly OnForm As New Dictionary(Of String, Action(Of Form))
    Private WithEvents watch As New Timer With {.Interval = 50}

    Public Sub New(ParamArray files As String())
        For Each f In files
            Me.Files.Enqueue(f)
        Next
        watch.Start()
    End Sub

    Private ReadOnly seen As New HashSet(Of Form)

    ''' <summary>Each dialog is answered once, out of this tick, so that a dialog the answer opens is answered too.</summary>
    Private Sub Act(sender As Object, e As EventArgs) Handles watch.Tick
        Dim open = Application.OpenForms.Cast(Of Form)().ToList()
        seen.RemoveWhere(Function(f) Not open.Contains(f) OrElse Not f.Visible)
        For Each f As Form In open
            If Not f.Visible OrElse seen.Contains(f) Then Continue For
            Dim name = f.GetType().Name
            Dim buttons = f.Controls.OfType(Of Button)().ToList()
            Dim answer As Action = Nothing
            If name = "MessageBoxForm" Then
                Messages.Add(Dialogs.MessageOf(f))
                Dim text = If(Answers.Count > 0, Answers.Dequeue(), "OK")
                Dim b = buttons.FirstOrDefault(Function(x) x.Text.Replace("&", "") = text)
                answer = If(b Is Nothing, New Action(AddressOf f.Close), New Action(AddressOf b.PerformClick))
            ElseIf name = "DialogForm" Then
                answer = AddressOf Dialogs.FileDialogAnswer(f, Files).PerformClick
            ElseIf OnForm.ContainsKey(name) Then
                Dim act = OnForm(name)
                OnForm.Remove(name)
                answer = Sub() act(f)
            End If
            If answer Is Nothing Then Continue For
            seen.Add(f)
            f.BeginInvoke(Sub()
                              Try
                                  answer()
                              Finally
                                  seen.Remove(f) ' a dialog form shown again is answered again
                              End Try
                          End Sub)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        watch.Stop()
        watch.Dispose()
    End Sub
End Class

''' <summary>Opens reports in the viewer and works its menus as a person does.</summary>
Public Module ViewRun
    ''' <summary>A workbook of six sales rows: Region, Product, Amount (number), Sold (date).</summary>
    Public Function SalesBook() As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "view-" & Guid.NewGuid().ToString("N") & ".xlsx")
        Dim wb As New XSSFWorkbook()
        Dialogs.AddSheet(wb, "Sales", New Object() {"Region", "Product", "Amount"}, New Object() {"North", "Apple", 120.5}, New Object() {"North", "Pear", 80},
                         New Object() {"South", "Apple", 45.25}, New Object() {"South", "Plum", 300}, New Object() {"East", "Pear", 15}, New Object() {"West", "Apple", 210})
        Using fs As New FileStream(path, FileMode.Create)
            wb.Write(fs)
        End Using
        Return path
    End Function

    ''' <summary>A saved report with its data, made in the Excel wizard: the workbook's sheet, Amount typed as a number.</summary>
    Public Function SavedReport(book As String) As String
        FileReader.ClsConstant.AppMode = FileReader.ClsConstant.eMODE.AddNew
        Dim saved = IO.Path.ChangeExtension(book, ".xml")
        Using person As New ViewPerson(book), wizard As New FileReader.ER()
            wizard.Show()
            FillExcelWizard(wizard)
            wizard.Ddetails.WriteXml(saved, XmlWriteMode.WriteSchema)
        End Using
        Return saved
    End Function

    ''' <summary>In the Excel wizard: browse for the workbook (the next file of the person), take its sheet with its
    ''' header row, type Amount as a number, finish.</summary>
    Public Sub FillExcelWizard(wizard As FileReader.ER)
        Dialogs.Browse(wizard, "bte_ExcelBrowse")
        Dialogs.Find(Of DevExpress.XtraEditors.ListBoxControl)(wizard, "lst_AvailableSheets").SelectedIndex = 0
        Dialogs.Find(Of Button)(wizard, "btn_Add").PerformClick()
        Dialogs.Find(Of DevExpress.XtraEditors.CheckEdit)(wizard, "Chk_ColumnHeader").Checked = True
        Dialogs.Find(Of Button)(wizard, "btn_Next").PerformClick()
        Dialogs.Settle()
        Dialogs.SelectColumn(Dialogs.Find(Of DataGridView)(wizard, "DGC_Data"), "Amount")
        Dialogs.Find(Of DevExpress.XtraEditors.ComboBoxEdit)(wizard, "cmb_DataType").SelectedIndex = 0
        Dialogs.Find(Of Button)(wizard, "btn_Finish").PerformClick()
    End Sub

    ''' <summary>Opens a saved report the way the launcher's Open does.</summary>
    Public Function Open(saved As String, person As ViewPerson) As FrmView
        FrmView.dsRpt = New DataSet
        cln_Data.Appmode = 2
        cln_Data.RptType = "Excel"
        cln_Data.AppRptType = "Excel"
        Dim later = person.Files.ToList()
        person.Files.Clear()
        For Each f In {saved}.Concat(later)
            person.Files.Enqueue(f)
        Next
        Dim form As New FrmView()
        form.Show()
        Dialogs.Settle()
        Return form
    End Function

    ''' <summary>A click into a control that is no button (a text box's Click).</summary>
    Public Sub ClickInto(box As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {EventArgs.Empty})
        Dialogs.Settle()
    End Sub

    ''' <summary>Clicks a menu or toolbar item, or a button.</summary>
    Public Sub Click(form As Form, name As String)
        Dim item = Dialogs.Part(Of Object)(form, name)
        If TypeOf item Is DevExpress.XtraBars.BarItem Then DirectCast(item, DevExpress.XtraBars.BarItem).PerformClick() Else DirectCast(item, Button).PerformClick()
        Dialogs.Settle()
    End Sub

    ''' <summary>The main view's shown rows, one string each, cells joined by "|".</summary>
    Public Function Shown(form As FrmView) As String()
        Dim v = DirectCast(form.MyGrid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
        Dim cols = v.Columns.Cast(Of DevExpress.XtraGrid.Columns.GridColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList()
        Return Enumerable.Range(0, v.RowCount).Select(Function(i) String.Join("|", cols.Select(Function(c) Convert.ToString(v.GetRowCellValue(i, c))))).ToArray()
    End Function
End Module

Public Module ViewScreen
    ''' <summary>The table a person sees in the grid.</summary>
    Public Function Seen(form As FrmView) As DataGridView
        form.MyGrid.RefreshDataSource()
        Return form.MyGrid.Controls.OfType(Of DataGridView)().First(Function(g) g.Visible)
    End Function

    ''' <summary>The visible rows as a person reads them: a group row's text, or the cells joined by "|".</summary>
    Public Function SeenRows(form As FrmView) As String()
        Return Seen(form).Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible).Select(Function(r) If(TypeOf r.Tag Is Integer, String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) Convert.ToString(c.FormattedValue))), "> " & r.Tag.GetType().GetField("Text").GetValue(r.Tag).ToString())).ToArray()
    End Function
End Module
