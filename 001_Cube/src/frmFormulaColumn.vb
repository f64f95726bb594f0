' Builds a formula string for a pivot grid column in a dialog: the user double-clicks fields
' listed in a tree and clicks operator, digit, quote and dot buttons, and each click appends text
' to txtFormula. The constructor receives the grid, the starting formula, a target type name, a
' DataTable and the name of the field being defined. Load uses these to list only fields whose
' type suits the target type. Every text change re-runs enableDisable to set the button states.
' The caller reads formulaString and DialogResult after the dialog closes.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Data.PivotGrid
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.Utils.Controls
Public Class frmFormulaColumn

#Region "Global Variable Declaraction"
    ''' <summary>
    ''' Grid whose Fields collection supplies the candidate fields in Load.
    ''' </summary>
    Private pivotgridcontrol1 As PivotGridControl
    ''' <summary>
    ''' Assigned only in Ok_Click, from the text box as it stands, even when that text is blank.
    ''' </summary>
    Public formulaString As String
    ''' <summary>
    ''' Full .NET type name of the target column; "System.DateTime" and "System.Decimal" change
    ''' which fields are listed, which buttons work and how a field reference is written.
    ''' </summary>
    Private dttype As String
    ''' <summary>
    ''' Column types here take precedence over the grid field's own DataType whenever a column with
    ''' the field's name exists.
    ''' </summary>
    Private tab As New DataTable
    ''' <summary>
    ''' Field being defined; Load leaves it out of the tree by comparing names with trailing spaces
    ''' trimmed.
    ''' </summary>
    Dim formulaName As String
#End Region

    Public Sub New(ByVal pivotgridcontrol1 As PivotGridControl, ByVal formulastr As String, ByVal dttype As String, ByVal tab As DataTable, Optional ByVal forName As String = "")

        ' The grid is kept before InitializeComponent, but the text is set after it, because
        ' txtFormula exists only once InitializeComponent has created the controls.
        Me.pivotgridcontrol1 = pivotgridcontrol1
        InitializeComponent()
        txtFormula.Text = formulastr
        Me.dttype = dttype
        Me.tab = tab
        formulaName = forName
    End Sub

    Private Sub frmFormulaColumn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Single root node; every offered field becomes its child, so fields sit at Level 1 and
        ' the root at Level 0.
        Dim Updatentree As New TreeNode
        Dim treenodec As TreeNode
        Updatentree.Text = "Select"
        For i = 0 To pivotgridcontrol1.Fields.Count - 1
            ' Fields with any SummaryVariation other than zero are never offered.
            If pivotgridcontrol1.Fields(i).SummaryVariation <> 0 Then
                Continue For
            End If
            treenodec = New TreeNode
            treenodec.Name = pivotgridcontrol1.Fields(i).FieldName
            treenodec.Text = pivotgridcontrol1.Fields(i).Caption
            ' An unbound field (UnboundFieldName not empty) is dropped unless its type, taken from
            ' the table column when one exists and from the field otherwise, is DateTime.
            If tab.Columns(treenodec.Name) IsNot Nothing Then
                If tab.Columns(treenodec.Name).DataType.ToString <> "System.DateTime" Then
                    If pivotgridcontrol1.Fields(i).UnboundFieldName <> "" Then
                        GoTo lblcontinue
                    End If
                End If
            Else
                If pivotgridcontrol1.Fields(i).DataType.ToString <> "System.DateTime" Then
                    If pivotgridcontrol1.Fields(i).UnboundFieldName <> "" Then
                        GoTo lblcontinue
                    End If
                End If
            End If
            ' Stops the field being defined from appearing in its own formula.
            If formulaName.TrimEnd = treenodec.Name.TrimEnd Then
                GoTo lblcontinue
            End If
            ' Any caption containing a percent sign is skipped, whatever its type.
            If treenodec.Text.Trim.Contains("%") = True Then GoTo lblcontinue
            ' DateTime target: only DateTime fields are added, using the table type first and the
            ' field type as fallback.
            If dttype = "System.DateTime" Then
                If tab.Columns(treenodec.Name) IsNot Nothing Then
                    If tab.Columns(treenodec.Name).DataType.ToString = "System.DateTime" Then
                        Updatentree.Nodes.Add(treenodec)
                    End If
                Else
                    If pivotgridcontrol1.Fields(i).DataType.ToString = "System.DateTime" Then
                        Updatentree.Nodes.Add(treenodec)
                    End If
                End If
            ElseIf Trim(dttype) = "System.Decimal" Then
                If tab.Columns(treenodec.Name) IsNot Nothing Then
                    If tab.Columns(treenodec.Name).DataType.ToString = "System.Decimal" Or tab.Columns(treenodec.Name).DataType.ToString = "System.Int16" Or _
                    tab.Columns(treenodec.Name).DataType.ToString = "System.Int32" Or tab.Columns(treenodec.Name).DataType.ToString = "System.Int64" _
                    Or tab.Columns(treenodec.Name).DataType.ToString = "System.Double" Or tab.Columns(treenodec.Name).DataType.ToString = "System.Single" Then
                        Updatentree.Nodes.Add(treenodec)
                    End If
                Else
                    ' Only this fallback path guards against a field with no DataType; such a
                    ' field is simply not listed.
                    If pivotgridcontrol1.Fields(i).DataType Is Nothing = False Then
                        If pivotgridcontrol1.Fields(i).DataType.ToString = "System.Decimal" Or pivotgridcontrol1.Fields(i).DataType.ToString = "System.Int16" Or _
                            pivotgridcontrol1.Fields(i).DataType.ToString = "System.Int32" Or pivotgridcontrol1.Fields(i).DataType.ToString = "System.Int64" _
                            Or pivotgridcontrol1.Fields(i).DataType.ToString = "System.Double" Or pivotgridcontrol1.Fields(i).DataType.ToString = "System.Single" Then
                            Updatentree.Nodes.Add(treenodec)
                        End If
                    End If
                End If
            Else
                ' For any other target type, every field that survived the filters above is
                ' listed.
                Updatentree.Nodes.Add(treenodec)
            End If
' Target of every GoTo above, so a skipped field reaches here without being added to the root.
lblcontinue:
            treenodec = Nothing
        Next
        ' The root is attached once, after the loop, so the tree always has one "Select" node even
        ' when no field qualifies.
        Me.TreeView1.Nodes.Add(Updatentree)
        ' OK and Clear start enabled only when the initial formula has non-blank text.
        If Trim(txtFormula.Text).Length > 0 Then
            btnClear.Enabled = True
            btnOk.Enabled = True
        Else
            btnClear.Enabled = False
            btnOk.Enabled = False
        End If
        ' For a DateTime target, operator and digit buttons are off from the start.
        If Trim(dttype) = "System.DateTime" Then
            enableDisable(False)
        End If
    End Sub

    ''' <summary>
    ''' For a DateTime target the flag is ignored and every operator, digit, quote and dot button is
    ''' disabled, leaving btnClear and btnOk untouched, so such formulas can only be built from
    ''' field references. Otherwise every button listed, btnClear included, follows the flag.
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

    ''' <summary>
    ''' A blank formula closes with Cancel rather than OK, even though formulaString is still
    ''' assigned.
    ''' </summary>
    Private Sub Ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        formulaString = txtFormula.Text
        If Trim(txtFormula.Text) = "" Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
        Me.Close()
    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        txtFormula.Text = ""
    End Sub

    ''' <summary>
    ''' Blank text yields No and non-blank yields Cancel, so the caller can distinguish cancelling
    ''' an empty formula from cancelling one with text.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If Trim(txtFormula.Text) = "" Then
            Me.DialogResult = Windows.Forms.DialogResult.No
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Operators are padded with spaces, so "[A]" then * then "[B]" gives "[A] * [B]".
    ''' </summary>
    Private Sub btnMultiply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMultiply.Click
        txtFormula.Text = txtFormula.Text & " * "
    End Sub

    Private Sub btnDevide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDevide.Click
        txtFormula.Text = txtFormula.Text & " / "
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        txtFormula.Text = txtFormula.Text & " + "
    End Sub

    Private Sub btnMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinus.Click
        txtFormula.Text = txtFormula.Text & " - "
    End Sub

    Private Sub btnLeftParanthesis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeftParanthesis.Click
        txtFormula.Text = txtFormula.Text & " ( "
    End Sub

    Private Sub btnRightParanthesis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRightParanthesis.Click
        txtFormula.Text = txtFormula.Text & " ) "
    End Sub

    ''' <summary>
    ''' Double-clicking the root (Level 0) inserts nothing. The node Name (the FieldName) is used,
    ''' not the caption. For a Decimal target the reference is wrapped so nulls count as zero: field
    ''' Amount becomes "IIF([Amount] IS NULL,0,[Amount])".
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        If TreeView1.SelectedNode.Level <> 0 Then
            If dttype = "System.Decimal" Then
                txtFormula.Text = txtFormula.Text & "IIF([" & TreeView1.SelectedNode.Name & "] IS NULL,0,[" & TreeView1.SelectedNode.Name & "])"
            Else
                txtFormula.Text = txtFormula.Text & "[" & TreeView1.SelectedNode.Name & "]"
            End If
        End If
        ' Runs even when the root was double-clicked and nothing was appended.
        enableDisable(True)
    End Sub

    Private Sub btnLessThan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLessThan.Click
        txtFormula.Text = txtFormula.Text & " < "
    End Sub

    Private Sub btnGreaterThan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGreaterThan.Click
        txtFormula.Text = txtFormula.Text & " > "
    End Sub

    Private Sub btnAnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnd.Click
        ' Appends an ampersand operator, padded like the other operators.
        txtFormula.Text = txtFormula.Text & " & "
    End Sub

    Private Sub btnEqual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEqual.Click
        txtFormula.Text = txtFormula.Text & " = "
    End Sub

    Private Sub btnPercent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPercent.Click
        txtFormula.Text = txtFormula.Text & " % "
    End Sub

    ''' <summary>
    ''' Keeps OK, Clear and the operator buttons in step with the text; this also runs when Clear
    ''' empties the box, disabling everything again.
    ''' </summary>
    Private Sub txtFormula_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFormula.TextChanged
        If Trim(txtFormula.Text).Length > 0 Then
            btnClear.Enabled = True
            btnOk.Enabled = True
            enableDisable(True)
        Else
            btnClear.Enabled = False
            btnOk.Enabled = False
            enableDisable(False)
        End If
    End Sub

    ''' <summary>
    ''' Button names do not follow the digits: SimpleButton3 appends 0, SimpleButton1 appends 3, and
    ''' SimpleButton7 through SimpleButton10 append 6 through 9.
    ''' </summary>
    Private Sub SimpleButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton3.Click
        ' Digits are appended without padding, so clicking 1 then 2 forms "12".
        txtFormula.Text = txtFormula.Text & "0"
    End Sub

    Private Sub btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        txtFormula.Text = txtFormula.Text & "1"
    End Sub

    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click
        txtFormula.Text = txtFormula.Text & "2"
    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        txtFormula.Text = txtFormula.Text & "3"
    End Sub

    Private Sub SimpleButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton4.Click
        txtFormula.Text = txtFormula.Text & "4"
    End Sub

    Private Sub SimpleButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton5.Click
        txtFormula.Text = txtFormula.Text & "5"
    End Sub

    Private Sub SimpleButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton7.Click
        txtFormula.Text = txtFormula.Text & "6"
    End Sub

    Private Sub SimpleButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton8.Click
        txtFormula.Text = txtFormula.Text & "7"
    End Sub

    Private Sub SimpleButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton9.Click
        txtFormula.Text = txtFormula.Text & "8"
    End Sub

    Private Sub SimpleButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton10.Click
        txtFormula.Text = txtFormula.Text & "9"
    End Sub

    ''' <summary>
    ''' Appends a single quote with no padding.
    ''' </summary>
    Private Sub SimpleButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton11.Click
        txtFormula.Text = txtFormula.Text & "'"
    End Sub

    Private Sub btndot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndot.Click
        ' No padding, so "1", "." and "5" join into "1.5".
        txtFormula.Text = txtFormula.Text & "."
    End Sub
End Class
