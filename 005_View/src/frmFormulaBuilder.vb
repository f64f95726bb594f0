' A modal dialog that lets the user compose a formula string for a grid column by clicking field
' names and operator, digit and punctuation buttons, each of which appends text to txtFormula. The
' constructor receives four things: the grid view whose columns are offered, the starting formula,
' the target type name in dttype, and the DataTable that supplies each column's data type. The
' Load handler filters those columns into a one-level tree by the target type. The text change
' handler and enableDisable keep the Clear, OK and operator buttons in step with whether the
' formula is empty and whether the target is a date. The caller reads formulaString after the
' dialog closes with OK.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.SqlClient

Imports CommonLibrary.FileReader
Imports Report_Query_Designer

Public Class frmFormulaBuilder
    ''' <summary>
    ''' Supplies the columns listed in the tree; each column's FieldName is also used as the key
    ''' into tab to find its data type.
    ''' </summary>
    Dim myview As GridView
    ''' <summary>
    ''' Result handed back to the caller; only btnOk_Click assigns it, so after Cancel it keeps
    ''' whatever value it had before.
    ''' </summary>
    Public formulaString As String
    ''' <summary>
    ''' Target type as a .NET type name string such as "System.DateTime" or "System.Decimal", always
    ''' compared after Trim; any other value, including Nothing (which Trim turns into an empty
    ''' string), selects the unfiltered mode.
    ''' </summary>
    Public dttype As String
    ''' <summary>
    ''' Schema source whose columns are indexed by the grid field names to read each column's
    ''' DataType.
    ''' </summary>
    Dim tab As DataTable
    ''' <summary>
    ''' Field name of the column being defined; Load compares it with trailing spaces trimmed and
    ''' leaves that column out of the tree, so a formula cannot reference its own column.
    ''' </summary>
    Dim formulaName As String
    Public Sub New(ByVal myview As GridView, ByVal formulastr As String, ByVal dttype As String, ByVal tab As DataTable, Optional ByVal forName As String = "")
        ' myview is stored before InitializeComponent, but txtFormula can only be filled after it,
        ' since the designer code creates that control.
        Me.myview = myview
        InitializeComponent()
        txtFormula.Text = formulastr
        Me.dttype = dttype
        Me.tab = tab
        formulaName = forName
    End Sub

    Private Sub frmFormulaBuilder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A single root node holds every offered column; the level-0 checks in the
            ' double-click handlers rely on this to ignore clicks on the root.
            Dim node As New TreeNode
            node.Text = "Select"

            For a = 0 To myview.Columns.Count - 1

                Dim ch As New TreeNode
                ' Name carries the field name that is inserted into the formula, while Text shows
                ' the caption, falling back to the field name when the caption is empty.
                ch.Name = myview.Columns.Item(a).FieldName
                ch.Text = myview.Columns.Item(a).Caption
                If ch.Text = "" Then
                    ch.Text = myview.Columns.Item(a).FieldName
                End If
                If formulaName.TrimEnd = ch.Name.TrimEnd Then Continue For
                ' Types are matched by their full name string, and binary columns are skipped in
                ' every mode. A grid field that tab does not contain makes the lookup return
                ' Nothing, and the resulting exception jumps to the message box.
                If tab.Columns(ch.Name).DataType.ToString = "System.Byte[]" Then
                    Continue For
                ElseIf Trim(dttype) = "System.DateTime" Then
                    If tab.Columns(ch.Name).DataType.ToString = "System.DateTime" Then node.Nodes.Add(ch)
                ElseIf Trim(dttype) = "System.Decimal" Then
                    ' A numeric target accepts Decimal, Int16, Int32, Int64, Double and Single
                    ' columns; for example, with dttype "System.Decimal" an Int32 column is listed
                    ' and a String column is not.
                    If tab.Columns(ch.Name).DataType.ToString = "System.Decimal" Or tab.Columns(ch.Name).DataType.ToString = "System.Int16" Or tab.Columns(ch.Name).DataType.ToString = "System.Int32" Or tab.Columns(ch.Name).DataType.ToString = "System.Int64" Or tab.Columns(ch.Name).DataType.ToString = "System.Double" Or tab.Columns(ch.Name).DataType.ToString = "System.Single" Then node.Nodes.Add(ch)
                Else
                    ' Any other target type lists every remaining non-binary column.
                    node.Nodes.Add(ch)
                End If
                ch = Nothing
            Next
            ' The root is attached only after the loop finishes, so an exception partway through
            ' leaves the tree empty.
            TreeView1.Nodes.Add(node)
            ' A whitespace-only starting formula counts as empty, so Clear and OK start disabled
            ' until something is added.
            If Trim(txtFormula.Text).Length > 0 Then
                btnClear.Enabled = True
                btnOk.Enabled = True
            Else
                btnClear.Enabled = False
                btnOk.Enabled = False
            End If
            ' A date formula is a single column reference, so all operator and digit buttons are
            ' switched off before the user does anything.
            If Trim(dttype) = "System.DateTime" Then
                enableDisable(False)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Toggles the operator, digit, quote and dot buttons together. In date mode flag is ignored,
    ''' those buttons are always disabled and btnClear is left as it is; otherwise all of them,
    ''' btnClear included, take the value of flag.
    ''' </summary>
    Private Sub enableDisable(ByVal flag As Boolean)
        If Trim(dttype) = "System.DateTime" Then

            btnAdd.Enabled = False
            btnAnd.Enabled = False
            btnDevide.Enabled = False
            btnEqual.Enabled = False
            btnGreaterThan.Enabled = False
            btnLeftParanthesis.Enabled = False
            btnLessThan.Enabled = False
            btnMinus.Enabled = False
            btnMultiply.Enabled = False
            btnPercent.Enabled = False
            btnRightParanthesis.Enabled = False
            btn1.Enabled = False
            SimpleButton1.Enabled = False
            SimpleButton2.Enabled = False
            SimpleButton3.Enabled = False
            SimpleButton4.Enabled = False
            SimpleButton5.Enabled = False
            SimpleButton7.Enabled = False
            SimpleButton8.Enabled = False
            SimpleButton9.Enabled = False
            SimpleButton10.Enabled = False
            SimpleButton11.Enabled = False
            btndot.Enabled = False
        Else
            btnAdd.Enabled = flag
            btnAnd.Enabled = flag
            btnClear.Enabled = flag
            btnDevide.Enabled = flag
            btnEqual.Enabled = flag
            btnGreaterThan.Enabled = flag
            btnLeftParanthesis.Enabled = flag
            btnLessThan.Enabled = flag
            btnMinus.Enabled = flag
            btnMultiply.Enabled = flag
            btnPercent.Enabled = flag
            btnRightParanthesis.Enabled = flag
            btn1.Enabled = flag
            SimpleButton1.Enabled = flag
            SimpleButton2.Enabled = flag
            SimpleButton3.Enabled = flag
            SimpleButton4.Enabled = flag
            SimpleButton5.Enabled = flag
            SimpleButton7.Enabled = flag
            SimpleButton8.Enabled = flag
            SimpleButton9.Enabled = flag
            SimpleButton10.Enabled = flag
            SimpleButton11.Enabled = flag
            btndot.Enabled = flag
        End If
    End Sub

    Private Sub frmFormulaBuilder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' The text is copied before closing so the caller can read formulaString once
            ' ShowDialog returns OK.
            formulaString = txtFormula.Text
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            ' Emptying the text raises EditValueChanged, whose handler then disables Clear and OK.
            txtFormula.Text = ""
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same logic as TreeView1_DoubleClick, except that in non-date mode it appends the bare
    ''' bracketed field name without the IIF null guard.
    ''' </summary>
    Private Sub TreeList1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If TreeView1.SelectedNode.Level <> 0 Then
                If Trim(dttype) = "System.DateTime" Then
                    txtFormula.Text = "[" & TreeView1.SelectedNode.Name & "]"
                    enableDisable(False)
                    btnOk.Enabled = True
                Else
                    txtFormula.Text = txtFormula.Text & "[" & TreeView1.SelectedNode.Name & "]"
                    enableDisable(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every text change, including those made by the buttons, so button state follows the
    ''' current text. Trimmed length decides, so "  " counts as empty. In date mode enableDisable
    ''' keeps the operator buttons off whichever branch runs.
    ''' </summary>
    Private Sub MemoEdit1_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFormula.EditValueChanged
        Try
            If Trim(txtFormula.Text).Length > 0 Then
                btnClear.Enabled = True
                btnOk.Enabled = True
                enableDisable(True)
            Else
                btnClear.Enabled = False
                btnOk.Enabled = False
                enableDisable(False)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Operators are appended padded with spaces, so clicking Multiply after "[A]" gives "[A] * ".
    ''' </summary>
    Private Sub btnMultiply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMultiply.Click
        Try
            txtFormula.Text = txtFormula.Text & " * "
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnDevide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDevide.Click
        Try
            txtFormula.Text = txtFormula.Text & " / "
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Try
            txtFormula.Text = txtFormula.Text & " + "
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinus.Click
        Try
            txtFormula.Text = txtFormula.Text & " - "
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnLeftParanthesis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeftParanthesis.Click
        Try
            txtFormula.Text = txtFormula.Text & " ( "

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnRightParanthesis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRightParanthesis.Click
        Try
            txtFormula.Text = txtFormula.Text & " ) "
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnLessThan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLessThan.Click
        Try
            txtFormula.Text = txtFormula.Text & " < "
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnGreaterThan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGreaterThan.Click
        Try
            txtFormula.Text = txtFormula.Text & " > "
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnEqual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEqual.Click
        Try
            txtFormula.Text = txtFormula.Text & " = "
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnAnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnd.Click
        Try
            ' The And button inserts the "&" symbol, padded like the other operators, rather than
            ' a word operator.
            txtFormula.Text = txtFormula.Text & " & "
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnPercent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPercent.Click
        Try
            txtFormula.Text = txtFormula.Text & " % "
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SimpleButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton11.Click
        Try
            ' The quote is appended with no padding, so it sits directly against the characters
            ' typed next.
            txtFormula.Text = txtFormula.Text & "'"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Dot and digits are appended without spaces so a number stays contiguous: clicking 1, 2, dot
    ''' and 5 yields "12.5".
    ''' </summary>
    Private Sub btndot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndot.Click
        Try
            txtFormula.Text = txtFormula.Text & "."
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Digit buttons do not follow their names: SimpleButton3 gives 0, btn1 gives 1, SimpleButton2
    ''' gives 2 and SimpleButton1 gives 3.
    ''' </summary>
    Private Sub SimpleButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton3.Click
        Try
            txtFormula.Text = txtFormula.Text & "0"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        Try
            txtFormula.Text = txtFormula.Text & "1"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click
        Try
            txtFormula.Text = txtFormula.Text & "2"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        Try
            txtFormula.Text = txtFormula.Text & "3"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SimpleButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton4.Click
        Try
            txtFormula.Text = txtFormula.Text & "4"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SimpleButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton5.Click
        Try
            txtFormula.Text = txtFormula.Text & "5"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' From here on each button's number is one more than the digit it appends, through
    ''' SimpleButton10 giving 9.
    ''' </summary>
    Private Sub SimpleButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton7.Click
        Try
            txtFormula.Text = txtFormula.Text & "6"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SimpleButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton8.Click
        Try
            txtFormula.Text = txtFormula.Text & "7"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SimpleButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton9.Click
        Try
            txtFormula.Text = txtFormula.Text & "8"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SimpleButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton10.Click
        Try
            txtFormula.Text = txtFormula.Text & "9"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        Try
            ' The root is level 0 and is ignored. With no node selected, SelectedNode is Nothing
            ' and the exception lands in the message box.
            If TreeView1.SelectedNode.Level <> 0 Then
                If Trim(dttype) = "System.DateTime" Then
                    ' Date mode replaces the whole text, so the formula is always exactly one
                    ' column reference; OK is enabled explicitly because enableDisable never sets
                    ' it.
                    txtFormula.Text = "[" & TreeView1.SelectedNode.Name & "]"
                    enableDisable(False)
                    btnOk.Enabled = True
                Else
                    ' Otherwise the field name, not the caption, is appended inside a null guard:
                    ' for field Qty this adds "IIF([Qty] IS NULL,0,[Qty])", so a null value reads
                    ' as 0. Nothing is inserted between consecutive fields, so an operator has to
                    ' be clicked between them.
                    txtFormula.Text = txtFormula.Text & "IIF([" & TreeView1.SelectedNode.Name & "] IS NULL,0,[" & TreeView1.SelectedNode.Name & "])"
                    enableDisable(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
