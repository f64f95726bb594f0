Imports System.Reflection
Imports DevExpress.XtraEditors
Imports NPOI.XSSF.UserModel

''' <summary>
''' Acts as a person at Cube's start and in its dialogs: picks New or Open in the options dialog, takes the Excel
''' wizard through a workbook (its sheet, numeric Quantity and Amount, Date a date), gives each file dialog the next of Files,
''' and answers each message box with the next of Answers ("Yes", "No" ...; with none left the box is closed, its text kept in Messages); a text export's
''' separator is a comma; the mail dialog sends to boss@example.com.
''' </summary>
Public NotInheritable Class CubePerson
    Implements IDisposable
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of String)
    Public ReadOnly Files As New Queue(Of String)
    Private ReadOnly choice As String
    Private ReadOnly handled As New HashSet(Of Form)
    Private WithEvents watch As New Timer With {.Interval = 100}

    Public Sub New(optionsButton As String, ParamArray files As String())
        choice = optionsButton
        For Each f In files
            Me.Files.Enqueue(f)
        Next
        Cube.frmMain.dsRpt = New DataSet
        Cube.frmMain.AppRptType = "Excel"
        watch.Start()
    End Sub

    ''' <summary>A workbook of sales: Region, Product, Date, Quantity, Amount.</summary>
    Public Shared Function Workbook() As String
        Dim book = Path.Combine(Path.GetTempPath(), "cube-" & Guid.NewGuid().ToString("N") & ".xlsx")
        Dim wb As New XSSFWorkbook()
        Dialogs.AddSheet(wb, "Sales", New Object() {"Region", "Product", "Date", "Quantity", "Amount"},
                         New Object() {"East", "Apple", "2024-01-15", 10, 25.5}, New Object() {"East", "Pear", "2024-02-10", 4, 12},
                         New Object() {"West", "Apple", "2024-01-20", 7, 17.5}, New Object() {"West", "Pear", "2024-04-05", 3, 9},
                         New Object() {"East", "Apple", "2024-05-01", 5, 12.5}, New Object() {"North", "Plum", "2024-06-30", 8, 20})
        Using fs As New FileStream(book, FileMode.Create)
            wb.Write(fs)
        End Using
        Return book
    End Function

    Private Sub Act(sender As Object, e As EventArgs) Handles watch.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse Not handled.Add(f) Then Continue For
            Select Case f.GetType().Name
                Case "frmCubeOptions"
                    Dialogs.Find(Of SimpleButton)(f, choice).PerformClick()
                Case "ER"
                    Dim wizard = f
                    wizard.BeginInvoke(New MethodInvoker(Sub() CubePerson.Wizard(wizard)))
                Case "frmStyleConditions"
                    Dim styles = f
                    styles.BeginInvoke(New MethodInvoker(Sub() CubePerson.StyleCondition(styles)))
                Case "frmSendEmail"
                    Dialogs.Find(Of TextEdit)(f, "txt_To").Text = "boss@example.com"
                    Dialogs.Find(Of TextEdit)(f, "txt_subject").Text = "Cube report"
                    Dim send = Dialogs.Find(Of SimpleButton)(f, "btn_Send")
                    f.BeginInvoke(New MethodInvoker(AddressOf send.PerformClick))
                Case "Separator"
                    Dialogs.Find(Of TextBox)(f, "txtSeperator").Text = ","
                    Dialogs.Find(Of Button)(f, "OK_Button").PerformClick()
                Case "DialogForm"
                    Dialogs.FileDialogAnswer(f, Files).PerformClick()
                Case "MessageBoxForm"
                    Messages.Add(Dialogs.MessageOf(f))
                    Dim button = If(Answers.Count = 0, Nothing, f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = Answers.Peek()))
                    If button Is Nothing Then f.Close() Else Answers.Dequeue() : button.PerformClick()
            End Select
        Next
    End Sub

    Private Shared Sub Wizard(wizard As Form)
        Dialogs.Browse(wizard, "bte_ExcelBrowse")
        Dialogs.Find(Of ListBoxControl)(wizard, "lst_AvailableSheets").SelectedIndex = 0
        Dialogs.Find(Of Button)(wizard, "btn_Add").PerformClick()
        Dialogs.Find(Of Button)(wizard, "btn_Next").PerformClick()
        Dialogs.Settle()
        Dim grid = Dialogs.Find(Of DataGridView)(wizard, "DGC_Data")
        For Each name In {"Quantity", "Amount", "Date"}
            Dialogs.SelectColumn(grid, name)
            Dialogs.Find(Of ComboBoxEdit)(wizard, "cmb_DataType").SelectedIndex = If(name = "Date", 2, 0)
        Next
        Dialogs.Find(Of Button)(wizard, "btn_Finish").PerformClick()
    End Sub

    ''' <summary>Adds one condition, cells greater than 20 in green, and closes the dialog.</summary>
    Private Shared Sub StyleCondition(dialog As Form)
        Dialogs.Find(Of SimpleButton)(dialog, "btnAdd").PerformClick()
        Dialogs.Find(Of TextEdit)(dialog, "txtValue1").Text = "20"
        Dialogs.Find(Of SimpleButton)(dialog, "btnApply").PerformClick()
        Dialogs.Find(Of SimpleButton)(dialog, "btnClose").PerformClick()
    End Sub

    ''' <summary>Chooses the item whose text is given, as a person picks it from the list.</summary>
    Public Shared Sub Pick(form As Control, combo As String, text As String)
        Dim box = Dialogs.Find(Of ComboBoxEdit)(form, combo)
        box.SelectedIndex = box.Properties.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToList().IndexOf(text)
        Dialogs.Settle()
    End Sub

    ''' <summary>Adds a field to an area through the Add To Cube panel.</summary>
    Public Shared Sub AddToCube(form As Control, field As String, area As String)
        Dialogs.Expand(form, "AddToCube")
        Pick(form, "cboAvailableFields", field)
        Pick(form, "cboArea", area)
        Dialogs.Find(Of SimpleButton)(form, "btnAddToCube").PerformClick()
        Dialogs.Settle()
    End Sub

    ''' <summary>
    ''' The messages a person would not expect: all but the question whether to open an export.
    ''' </summary>
    Public Shared Function Unexpected(messages As IEnumerable(Of String)) As IEnumerable(Of String)
        Return messages.Where(Function(m) m <> "Do you want to open this file?")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        watch.Stop()
        watch.Dispose()
    End Sub
End Class
