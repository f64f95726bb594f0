Imports System.Reflection
Imports NPOI.SS.UserModel

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the modal dialogs that the code under test opens, as a person would: each message box
''' is read and closed (its text kept in Messages), and a file dialog gets the next path of
''' FilesToOpen typed into its file name box before Open is clicked.
''' </summary>
Public NotInheritable Class Dialogs
    Implements IDisposable
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly FilesToOpen As New Queue(Of String)
    Private WithEvents watch As New Timer With {.Interval = 100}

    Public Sub New(ParamArray files As String())
        For Each f In files
            FilesToOpen.Enqueue(f)
        Next
        watch.Start()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs) Handles watch.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible Then Continue For
            Select Case f.GetType().Name
                Case "MessageBoxForm"
                    Messages.Add(MessageOf(f))
                    f.Close()
                Case "DialogForm"
                    FileDialogAnswer(f, FilesToOpen).PerformClick()
            End Select
        Next
    End Sub

    ''' <summary>The text of a message box that the code under test shows.</summary>
    Public Shared Function MessageOf(box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

    ''' <summary>The button a person presses in a file dialog: Open (or Save) with the next of files typed in, Cancel when none is left.</summary>
    Public Shared Function FileDialogAnswer(dialog As Form, files As Queue(Of String)) As Button
        Dim buttons = dialog.Controls.OfType(Of Button)()
        If files.Count = 0 Then Return buttons.First(Function(b) b.Text = "Cancel")
        dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = files.Dequeue()
        Return buttons.First(Function(b) b.Text = "Open" OrElse b.Text = "Save")
    End Function

    ''' <summary>Adds a sheet of the given rows to a workbook: text cells for strings, number cells for the rest.</summary>
    Public Shared Sub AddSheet(wb As IWorkbook, name As String, ParamArray rows As Object()())
        Dim sheet = wb.CreateSheet(name)
        For r = 0 To rows.Length - 1
            Dim row = sheet.CreateRow(r)
            For c = 0 To rows(r).Length - 1
                If TypeOf rows(r)(c) Is String Then row.CreateCell(c).SetCellValue(CStr(rows(r)(c))) Else row.CreateCell(c).SetCellValue(CDbl(rows(r)(c)))
            Next
        Next
    End Sub

    ''' <summary>Lets the form's queued events run, as they would between a person's acts.</summary>
    Public Shared Sub Settle()
        For i = 1 To 10
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>A form's designer field that is no child control (a bar item, a link, a panel group), as the person reaches it on screen.</summary>
    Public Shared Function Part(Of T)(form As Object, name As String) As T
        Const flags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase
        Dim p = form.GetType().GetProperty(name, flags)
        Return DirectCast(If(p IsNot Nothing, p.GetValue(form), form.GetType().GetField(name, flags).GetValue(form)), T)
    End Function

    ''' <summary>Opens a group of the tool panel, as a click on its header does.</summary>
    Public Shared Sub Expand(form As Object, group As String)
        Part(Of DevExpress.XtraNavBar.NavBarGroup)(form, group).Expanded = True
        Settle()
    End Sub

    ''' <summary>Shows the wizard and presses the button of its file box, so that the next file of FilesToOpen is picked.</summary>
    Public Shared Sub ShowAndBrowse(form As Form, fileBox As String)
        form.Show()
        Browse(form, fileBox)
    End Sub

    ''' <summary>Presses the button of the wizard's file box, so that the next file of the person is picked.</summary>
    Public Shared Sub Browse(form As Form, fileBox As String)
        Settle()
        Dim box = Find(Of DevExpress.XtraEditors.ButtonEdit)(form, fileBox)
        box.PerformClick(box.Properties.Buttons(0))
        Settle()
    End Sub

    ''' <summary>Selects one whole column, as a click on its header does.</summary>
    Public Shared Sub SelectColumn(grid As DataGridView, name As String)
        grid.ClearSelection()
        grid.Columns(name).Selected = True
    End Sub

    Public Shared Function Find(Of T As Control)(form As Control, name As String) As T
        Return DirectCast(form.Controls.Find(name, True).Single(), T)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        watch.Stop()
        watch.Dispose()
    End Sub
End Class
