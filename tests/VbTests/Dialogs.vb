Imports System.Reflection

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
                    Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Messages.Add(CStr(text.GetValue(f)))
                    f.Close()
                Case "DialogForm"
                    Dim buttons = f.Controls.OfType(Of Button)()
                    If FilesToOpen.Count = 0 Then
                        buttons.First(Function(b) b.Text = "Cancel").PerformClick()
                    Else
                        f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = FilesToOpen.Dequeue()
                        buttons.First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                    End If
            End Select
        Next
    End Sub

    ''' <summary>Lets the form's queued events run, as they would between a person's acts.</summary>
    Public Shared Sub Settle()
        For i = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>Shows the wizard and presses the button of its file box, so that the next file of FilesToOpen is picked.</summary>
    Public Shared Sub ShowAndBrowse(form As Form, fileBox As String)
        form.Show()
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
