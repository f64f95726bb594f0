Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPivotGrid

Namespace Common

    ''' <summary>
    ''' The style conditions of one data field: added, changed and removed in the pivot's FormatConditions, and kept
    ''' in the report's StyleConditions table (one row per condition, keyed by the field name) when the dialog closes.
    ''' </summary>
    Public Class frmStyleConditions
        ''' <summary>
        ''' The field being edited. A condition belongs to this dialog only when its Field is this
        ''' same object, both when the list is loaded and when rows are saved.
        ''' </summary>
        Private pivotField As PivotGridField
        Private pivotGrid As PivotGridControl
        ''' <summary>
        ''' The table behind the pivot. btnApply_Click reads it only to see whether this field's
        ''' column has a numeric type.
        ''' </summary>
        Private dataTable As DataTable
        ''' <summary>
        ''' Set while the editors or list items are being filled in code, so that
        ''' lstConditions_SelectedIndexChanged does not reload the editors in the middle of that
        ''' work.
        ''' </summary>
        Private loading As Boolean = False

        Public Sub New(ByVal location As Point, ByVal field As PivotGridField, ByVal table As DataTable, ByVal pivot As PivotGridControl)
            InitializeComponent()
            pivotField = field
            pivotGrid = pivot
            dataTable = table
            ' The requested point is clamped so the whole form stays inside the working area of
            ' the screen that holds it. For example, with an area 1920 wide, a form 400 wide and X
            ' = 1800, X becomes Min(1800, 1520) = 1520.
            Me.StartPosition = FormStartPosition.Manual
            Dim area As Rectangle = Screen.FromPoint(location).WorkingArea
            Me.Location = New Point(Math.Max(area.Left, Math.Min(location.X, area.Right - Me.Width)), Math.Max(area.Top, Math.Min(location.Y, area.Bottom - Me.Height)))
            Me.Text = Me.Text + String.Format(" for the [{0}] field", field.Caption)
            ' Every FormatConditionEnum value except Expression is offered. Each item shows the
            ' value's name, stores the enum value itself, and has image index -1.
            For Each value As FormatConditionEnum In [Enum].GetValues(GetType(FormatConditionEnum))
                If value <> FormatConditionEnum.Expression Then icbCondition.Properties.Items.Add(New ImageComboBoxItem(value.ToString(), value, -1))
            Next
            ' Conditions of other fields are left out of the list. Each shown one is wrapped in a
            ' DemoFormatCondition, and SelectedCondition unwraps it again.
            For Each condition As PivotGridStyleFormatCondition In pivotGrid.FormatConditions
                If condition.Field Is pivotField Then lstConditions.Items.Add(New DemoFormatCondition(condition))
            Next
            If lstConditions.Items.Count > 0 Then lstConditions.SelectedIndex = 0
            ShowSelected()
        End Sub

        ''' <summary>
        ''' Returns Nothing when the list is empty or has no selection. Callers treat Nothing as
        ''' "nothing to edit or remove".
        ''' </summary>
        Private Function SelectedCondition() As PivotGridStyleFormatCondition
            If lstConditions.SelectedIndex < 0 OrElse lstConditions.Items.Count = 0 Then Return Nothing
            Return CType(lstConditions.Items(lstConditions.SelectedIndex), DemoFormatCondition).Condition
        End Function

        ''' <summary>
        ''' Copies the selected condition into the editors. With no selection, the edit group and
        ''' the Remove button are disabled, and the editors keep their last values.
        ''' </summary>
        Private Sub ShowSelected()
            Dim condition As PivotGridStyleFormatCondition = SelectedCondition()
            loading = True
            grpEdit.Enabled = condition IsNot Nothing
            btnRemove.Enabled = condition IsNot Nothing
            If condition IsNot Nothing Then
                icbCondition.EditValue = condition.Condition
                txtValue1.Text = Convert.ToString(condition.Value1)
                txtValue2.Text = Convert.ToString(condition.Value2)
                ceForeColor.EditValue = condition.Appearance.ForeColor
                ceBackColor.EditValue = condition.Appearance.BackColor
                ' Bold shows as checked only when the appearance actually uses its font. A bold
                ' font that is not in use reads as not bold, and SaveConditions uses the same
                ' test.
                chkBold.Checked = condition.Appearance.Options.UseFont AndAlso condition.Appearance.Font.Bold
                chkCell.Checked = condition.ApplyToCell
                chkTotalCell.Checked = condition.ApplyToTotalCell
                chkGrandTotalCell.Checked = condition.ApplyToGrandTotalCell
                chkCustomTotalCell.Checked = condition.ApplyToCustomTotalCell
            End If
            loading = False
        End Sub

        Private Sub lstConditions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstConditions.SelectedIndexChanged
            If Not loading Then ShowSelected()
        End Sub

        ''' <summary>
        ''' New conditions start as "Greater than 0" with black text on light green. They go into
        ''' the pivot at once, become the selected list item and are loaded into the editors.
        ''' </summary>
        Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
            Try
                Dim condition As New PivotGridStyleFormatCondition
                condition.Field = pivotField
                condition.Condition = FormatConditionEnum.Greater
                condition.Value1 = 0
                condition.Value2 = 0
                condition.Appearance.BackColor = Color.LightGreen
                condition.Appearance.ForeColor = Color.Black
                pivotGrid.FormatConditions.Add(condition)
                lstConditions.Items.Add(New DemoFormatCondition(condition))
                lstConditions.SelectedIndex = lstConditions.Items.Count - 1
                ShowSelected()
            Catch ex As Exception
                XtraMessageBox.Show(ex.Message, "Cube", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
            Try
                Dim condition As PivotGridStyleFormatCondition = SelectedCondition()
                If condition Is Nothing Then Exit Sub
                ' The condition leaves the pivot first, and then its list entry goes. Selection
                ' falls back to the first remaining item, or to none, which disables editing.
                pivotGrid.FormatConditions.Remove(condition)
                lstConditions.Items.RemoveAt(lstConditions.SelectedIndex)
                If lstConditions.Items.Count > 0 Then lstConditions.SelectedIndex = 0
                ShowSelected()
            Catch ex As Exception
                XtraMessageBox.Show(ex.Message, "Cube", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        ''' <summary>
        ''' A value typed for a numeric field is kept as a number; Between and NotBetween need Value2 at least Value1.
        ''' </summary>
        Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
            Try
                Dim condition As PivotGridStyleFormatCondition = SelectedCondition()
                If condition Is Nothing Then Exit Sub
                Dim kind As FormatConditionEnum = CType(icbCondition.EditValue, FormatConditionEnum)
                ' The column's type name must appear inside the joined list of numeric type names.
                ' For example, "System.Int32" is found and "System.String" is not. A field without
                ' a column in the table counts as not numeric.
                Dim numeric As Boolean = dataTable IsNot Nothing AndAlso dataTable.Columns.Contains(pivotField.FieldName) AndAlso _
                    "System.DecimalSystem.DoubleSystem.SingleSystem.Int16System.Int32System.Int64System.Byte".Contains(dataTable.Columns(pivotField.FieldName).DataType.ToString())
                Dim value1 As Object = txtValue1.Text
                Dim value2 As Object = txtValue2.Text
                ' A field Tag of "N" also forces numeric handling. Otherwise both values are
                ' stored as the typed text.
                If numeric Or pivotField.Tag = "N" Then
                    ' Value1 must be numeric, while Value2 may be blank. Nothing on the condition
                    ' changes when a check fails.
                    If Not IsNumeric(txtValue1.Text) Or (Not IsNumeric(txtValue2.Text) And txtValue2.Text <> "") Then
                        XtraMessageBox.Show("Enter numeric values", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    value1 = CDec(txtValue1.Text)
                    ' A blank Value2 becomes 0. So Between with Value1 "5" and Value2 "" compares
                    ' 5 > 0 and is rejected.
                    value2 = CDec(IIf(txtValue2.Text = "", 0, txtValue2.Text))
                    If (kind = FormatConditionEnum.Between Or kind = FormatConditionEnum.NotBetween) And CDec(value1) > CDec(value2) Then
                        XtraMessageBox.Show("Value2 Must Be Greater than Value1", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                End If
                condition.Condition = kind
                condition.Value1 = value1
                condition.Value2 = value2
                condition.Appearance.ForeColor = CType(ceForeColor.EditValue, Color)
                condition.Appearance.BackColor = CType(ceBackColor.EditValue, Color)
                If chkBold.Checked Then
                    ' The new font takes the current font's family and size but only the chosen
                    ' style, so any other style flags are dropped.
                    condition.Appearance.Font = New Font(condition.Appearance.Font, FontStyle.Bold)
                Else
                    condition.Appearance.Font = New Font(condition.Appearance.Font, FontStyle.Regular)
                End If
                condition.ApplyToCell = chkCell.Checked
                condition.ApplyToTotalCell = chkTotalCell.Checked
                condition.ApplyToGrandTotalCell = chkGrandTotalCell.Checked
                condition.ApplyToCustomTotalCell = chkCustomTotalCell.Checked
                ' Assigning a new wrapper to the list item refreshes the text shown for it. The
                ' flag keeps any selection change raised by the replacement from reloading the
                ' editors.
                loading = True
                lstConditions.Items(lstConditions.SelectedIndex) = New DemoFormatCondition(condition)
                loading = False
                ' Redraws the pivot so that the edited condition takes effect on its cells.
                pivotGrid.RefreshData()
            Catch ex As Exception
                XtraMessageBox.Show(ex.Message, "Cube", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        ''' <summary>
        ''' The field's rows of the report's StyleConditions table are replaced by its conditions, as SetStyleConditions
        ''' reads them back when the report is opened.
        ''' </summary>
        Private Sub SaveConditions()
            Dim table As DataTable = frmMain.dsRpt.Tables("StyleConditions")
            ' On the first save the table is created with the columns that SetStyleConditions
            ' reads. The enum is stored as Integer, and colours are stored as ARGB integers.
            If table Is Nothing Then
                table = New DataTable("StyleConditions")
                table.Columns.Add("StyleId", GetType(Integer))
                table.Columns.Add("ColumnName", GetType(String))
                table.Columns.Add("Condition", GetType(Integer))
                table.Columns.Add("Value1", GetType(String))
                table.Columns.Add("Value2", GetType(String))
                table.Columns.Add("IsCell", GetType(Boolean))
                table.Columns.Add("IsTotalCell", GetType(Boolean))
                table.Columns.Add("IsGrandTotalCell", GetType(Boolean))
                table.Columns.Add("IsCustomTotalCell", GetType(Boolean))
                table.Columns.Add("BackColor", GetType(Integer))
                table.Columns.Add("ForeColor", GetType(Integer))
                table.Columns.Add("IsBold", GetType(Boolean))
                frmMain.dsRpt.Tables.Add(table)
            End If
            ' Single quotes are doubled so the name stays one string literal in the Select filter;
            ' for example, Qty's becomes 'Qty''s'. The field's old rows are marked deleted before
            ' its current conditions are written back.
            For Each row As DataRow In table.Select("ColumnName = '" & pivotField.FieldName.Replace("'", "''") & "'")
                row.Delete()
            Next
            For Each condition As PivotGridStyleFormatCondition In pivotGrid.FormatConditions
                If condition.Field Is pivotField Then
                    Dim row As DataRow = table.NewRow()
                    ' StyleId is one more than the table's row count at the moment each row is
                    ' made.
                    row("StyleId") = table.Rows.Count + 1
                    row("ColumnName") = pivotField.FieldName
                    row("Condition") = CInt(condition.Condition)
                    ' Values are kept as text whatever their type. An empty Value2 that was stored
                    ' as 0 is saved as "0".
                    row("Value1") = Convert.ToString(condition.Value1)
                    row("Value2") = Convert.ToString(condition.Value2)
                    row("IsCell") = condition.ApplyToCell
                    row("IsTotalCell") = condition.ApplyToTotalCell
                    row("IsGrandTotalCell") = condition.ApplyToGrandTotalCell
                    row("IsCustomTotalCell") = condition.ApplyToCustomTotalCell
                    row("BackColor") = condition.Appearance.BackColor.ToArgb()
                    row("ForeColor") = condition.Appearance.ForeColor.ToArgb()
                    row("IsBold") = condition.Appearance.Options.UseFont AndAlso condition.Appearance.Font.Bold
                    table.Rows.Add(row)
                End If
            Next
            ' Commits the deletions and additions, so the field's old rows are removed for good
            ' and the table has no pending changes.
            table.AcceptChanges()
        End Sub

        Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
            Me.Close()
        End Sub

        ''' <summary>
        ''' Saving runs on every close path: the Close button, Escape and the window's own close
        ''' box. If saving fails, the error is shown and the form still closes, because the close is
        ''' not cancelled.
        ''' </summary>
        Private Sub frmStyleConditions_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
            Try
                SaveConditions()
            Catch ex As Exception
                XtraMessageBox.Show(ex.Message, "Cube", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        Private Sub frmStyleConditions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
            If e.KeyCode = Keys.Escape Then Me.Close()
        End Sub
    End Class

End Namespace
