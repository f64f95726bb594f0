' Handles the form's formula and display-format editing. Picking a formula column loads its
' expression and data type into the edit boxes, and the edit button opens frmFormulaBuilder over
' either the main grid view or a report level's view. Picking a display-format field sorts its
' grid column into "C", "N" or "D" through Tag, fills the suggestion list and shows the current
' format string. The apply button writes txtDisplayFormat to the column's DisplayFormat and copies
' it into the RptColumn and ColumnDefination tables. Every handler branches on whether
' cln_Data.AppRptType is empty and shares dsRpt, MyGrid and levelSelectflag.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' When AppRptType is not empty the builder works on the main grid view and the "Viewer" table.
    ''' Otherwise it works on the level view that GetLevelByName returns, and on the dataset table
    ''' named by the same level value. txtBtnFormulaEdit changes only when the dialog closes with
    ''' OK, so cancelling keeps the old formula.
    ''' </summary>
    Private Sub txtBtnFormulaEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txtBtnFormulaEdit.Click
        Try
            Dim dk As New Object
            Dim frm As frmFormulaBuilder
            ' No formula column is chosen, so there is nothing to edit; FieldName is read from
            ' EditValue further down.
            If cboFormulaList.EditValue Is Nothing Then Exit Sub
            If Not Convert.ToString(cln_Data.AppRptType) = "" Then
                Dim gvw As GridView
                gvw = MyGrid.MainView

                ' The builder receives the current formula text, the trimmed type text, the source
                ' table and the selected column's field name.
                frm = New frmFormulaBuilder(gvw, txtBtnFormulaEdit.Text, Trim(txtFormulaType.Text), dsRpt.Tables("Viewer"), cboFormulaList.EditValue.FieldName.ToString)
                Dim ret As String = frm.ShowDialog()
                If frm.DialogResult = DialogResult.OK Then
                    txtBtnFormulaEdit.Text = frm.formulaString
                End If

            Else
                dk = GetLevelByName(cboLevelFormulaColumnEdit.EditValue)
                Dim str As String = cboLevelFormulaColumnEdit.EditValue

                ' Nothing means no level matches the selected name, so no builder opens.
                If dk Is Nothing Then Exit Sub

                ' The table is looked up by the level value itself (str), not by the level
                ' object's Name.
                frm = New frmFormulaBuilder(dk, txtBtnFormulaEdit.Text, Trim(txtFormulaType.Text), dsRpt.Tables(str), cboFormulaList.EditValue.FieldName.ToString)
                Dim ret As String = frm.ShowDialog()
                If frm.DialogResult = DialogResult.OK Then
                    txtBtnFormulaEdit.Text = frm.formulaString
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the selected formula column's expression and data type. In report mode the item may be
    ''' a DataColumn (read ColumnName) or a grid column (read FieldName), told apart by comparing
    ''' the type name as a string. In level mode the table is found through the Name of the level
    ''' object.
    ''' </summary>
    Private Sub cboFormulaList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboFormulaList.SelectedIndexChanged
        Try
            Dim dk As New Object
            Dim ColName As String
            If cboFormulaList.EditValue Is Nothing Then Exit Sub
            ColName = ""
            If Not (cln_Data.AppRptType = "") Then
                dk = MyGrid.MainView
                If cboFormulaList.EditValue.GetType.ToString = "System.Data.DataColumn" Then
                    ColName = cboFormulaList.EditValue.ColumnName
                Else
                    ColName = cboFormulaList.EditValue.FieldName
                End If

                ' Only columns that exist in the Viewer table are loaded; otherwise both boxes
                ' keep whatever text they held before.
                If dsRpt.Tables("Viewer").Columns.Contains(ColName) Then
                    txtBtnFormulaEdit.Text = dsRpt.Tables("Viewer").Columns(ColName).expression
                    txtFormulaType.Text = dsRpt.Tables("Viewer").Columns(ColName).DataType.ToString
                End If
            Else
                Dim str As String
                str = cboLevelFormulaColumnEdit.EditValue
                dk = GetLevelByName(cboLevelFormulaColumnEdit.EditValue.ToString)
                If dsRpt.Tables.Item(dk.Name).Columns.Contains(cboFormulaList.EditValue.FieldName.ToString) Then
                    txtBtnFormulaEdit.Text = dsRpt.Tables.Item(dk.Name).Columns.Item(cboFormulaList.EditValue.FieldName.ToString).Expression
                    txtFormulaType.Text = dsRpt.Tables.Item(dk.Name).Columns.Item(cboFormulaList.EditValue.FieldName.ToString).datatype.ToString
                End If
            End If


            ' With an empty formula list the boxes are cleared and Update/Remove are disabled;
            ' otherwise both buttons are enabled again.
            If cboFormulaList.Properties.Items.Count <= 0 Then
                txtBtnFormulaEdit.Text = ""
                txtFormulaType.Text = ""
                btnFormulaUpdate.Enabled = False
                btnFormulaRemove.Enabled = False
            Else
                btnFormulaUpdate.Enabled = True
                btnFormulaRemove.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Finds the view first. In level mode a level must be chosen; levelSelectflag True means the
    ''' main view, otherwise the level is looked up by name. In report mode it is always the main
    ''' view.
    ''' </summary>
    Private Sub cboDisplayFmtField_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboDisplayFmtField.SelectedIndexChanged
        Dim BandCol As GridColumn
        Try
            Dim ColName As String
            Dim dck As Object

            If cln_Data.AppRptType = "" Then
                If cboLevelDisplayFormat.EditValue Is Nothing Then Exit Sub
                If levelSelectflag = True Then
                    dck = MyGrid.MainView
                Else
                    dck = GetLevelByName(cboLevelDisplayFormat.EditValue)
                End If
            Else
                dck = MyGrid.MainView
            End If
            If dck Is Nothing Then Exit Sub

            ' With no fields the apply button is disabled and BandCol stays Nothing, so the text
            ' box is cleared further down.
            If cboDisplayFmtField.Properties.Items.Count = 0 Then
                btnDisplayFormat.Enabled = False
            Else
                btnDisplayFormat.Enabled = True
                ' Cleared on every selection so the suggestions match the new field's kind.
                cboDisplayFormat.Properties.Items.Clear()
                If Not cboDisplayFmtField.EditValue Is Nothing Then
                    If cboDisplayFmtField.EditValue.GetType.ToString = "System.Data.DataColumn" Then
                        ColName = cboDisplayFmtField.EditValue.ColumnName
                    Else
                        ColName = cboDisplayFmtField.EditValue.FieldName
                    End If
                    ' Columns is accessed late-bound on the view. If no column matches, the
                    ' handler exits before the text update, so txtDisplayFormat keeps its previous
                    ' value.
                    BandCol = dck.Columns(ColName)
                    If BandCol Is Nothing Then Exit Sub
                    ' Tag is worked out once, from the lowercased type name; for example, an Int32
                    ' column gives "system.int32" and so "N". Other types, such as Boolean, keep a
                    ' Nothing Tag, get no suggestions and show empty text. A Tag that is already
                    ' set is never recalculated.
                    If BandCol.Tag Is Nothing Then
                        If BandCol.ColumnType.ToString.ToLower = "system.string" Then
                            BandCol.Tag = "C"
                        End If
                        If BandCol.ColumnType.ToString.ToLower = "system.decimal" Or BandCol.ColumnType.ToString.ToLower = "system.int16" Or BandCol.ColumnType.ToString.ToLower = "system.int32" Or BandCol.ColumnType.ToString.ToLower = "system.int64" Or BandCol.ColumnType.ToString.ToLower = "system.double" Or BandCol.ColumnType.ToString.ToLower = "system.single" Then
                            BandCol.Tag = "N"
                        End If
                        If BandCol.ColumnType.ToString.ToLower = "system.datetime" Then
                            BandCol.Tag = "D"
                        End If
                    End If

                    ' Date suggestions are .NET custom date/time patterns, for example "d-MMM-yy"
                    ' shows 5 March 2024 as 5-Mar-24.
                    If BandCol.Tag = "D" Then
                        cboDisplayFormat.Properties.Items.Add("M/d/yyyy")
                        cboDisplayFormat.Properties.Items.Add("d-MMM-yy")
                        cboDisplayFormat.Properties.Items.Add("d-MMM")
                        cboDisplayFormat.Properties.Items.Add("MMM-yy")
                        cboDisplayFormat.Properties.Items.Add("MMMM dd, yyyy")
                        cboDisplayFormat.Properties.Items.Add("M/d/yyyy h:mm")
                        cboDisplayFormat.Properties.Items.Add("h:mm tt")
                        cboDisplayFormat.Properties.Items.Add("h:mm:ss tt")
                        cboDisplayFormat.Properties.Items.Add("h:mm")
                        cboDisplayFormat.Properties.Items.Add("h:mm:ss")
                        cboDisplayFormat.Properties.Items.Add("mm:ss")
                        cboDisplayFormat.Properties.Items.Add("mm:ss:0")
                    ElseIf BandCol.Tag = "N" Then
                        ' Numeric suggestions; in a pattern with a semicolon the second section
                        ' formats negative values, so -1234 with "#,##0;(#,##0)" shows "(1,234)".
                        ' "c" is the standard currency specifier.
                        cboDisplayFormat.Properties.Items.Add("0")
                        cboDisplayFormat.Properties.Items.Add("0.00")
                        cboDisplayFormat.Properties.Items.Add("#,##0")
                        cboDisplayFormat.Properties.Items.Add("#,##0.00")
                        cboDisplayFormat.Properties.Items.Add("#,##0;(#,##0)")
                        cboDisplayFormat.Properties.Items.Add("#,##0.00;(#,##0.00)")
                        cboDisplayFormat.Properties.Items.Add("$#,##0;($#,##0)")
                        cboDisplayFormat.Properties.Items.Add("$#,##0.00;($#,##0.00)")
                        cboDisplayFormat.Properties.Items.Add("0%")
                        cboDisplayFormat.Properties.Items.Add("0.00%")
                        cboDisplayFormat.Properties.Items.Add("0.00E+00")
                        cboDisplayFormat.Properties.Items.Add("##0.0E+0")
                        cboDisplayFormat.Properties.Items.Add("# ?/?")
                        cboDisplayFormat.Properties.Items.Add("# ??/??")
                        cboDisplayFormat.Properties.Items.Add("c")

                    End If
                End If
            End If

            ' Shows the current format. Date columns show it only when GroupInterval is Date or
            ' Default; under any other interval the box is empty, matching the apply button, which
            ' refuses formats in that case.
            If BandCol Is Nothing Then
                txtDisplayFormat.Text = ""
            ElseIf BandCol.Tag = "D" Then
                If BandCol.GroupInterval = DevExpress.XtraGrid.ColumnGroupInterval.Date Or BandCol.GroupInterval = DevExpress.XtraGrid.ColumnGroupInterval.Default Then
                    If Not BandCol.DisplayFormat.FormatString Is Nothing Then
                        txtDisplayFormat.Text = BandCol.DisplayFormat.FormatString
                    Else
                        txtDisplayFormat.Text = ""
                    End If
                Else
                    txtDisplayFormat.Text = ""
                End If
            ElseIf BandCol.Tag = "N" Then
                If Not BandCol.DisplayFormat.FormatString Is Nothing Then
                    txtDisplayFormat.Text = BandCol.DisplayFormat.FormatString
                Else
                    txtDisplayFormat.Text = ""
                End If
            Else
                txtDisplayFormat.Text = ""
            End If
            ' Clears any suggestion still selected from the previous field.
            cboDisplayFormat.SelectedIndex = -1
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the chosen suggestion into txtDisplayFormat, the only box the apply button reads; a
    ''' custom pattern can also be typed there directly.
    ''' </summary>
    Private Sub cboDisplayFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboDisplayFormat.SelectedIndexChanged
        Try
            If Not cboDisplayFormat.EditValue Is Nothing Then
                txtDisplayFormat.Text = cboDisplayFormat.EditValue
            Else
                txtDisplayFormat.Text = ""
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Finds the view the same way as the field handler, except that in level mode with no level
    ''' chosen it shows a message, and Exit Try then leaves the handler.
    ''' </summary>
    Private Sub btnDisplayFormat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDisplayFormat.Click
        Try
            Dim ColName As String
            Dim dck As Object

            If Convert.ToString(cln_Data.AppRptType) = "" Then
                If cboLevelDisplayFormat.EditValue Is Nothing Then
                    MsgBox("Select Level First")
                    Exit Try
                End If
                If levelSelectflag = True Then
                    dck = MyGrid.MainView
                Else
                    dck = GetLevelByName(cboLevelDisplayFormat.EditValue)
                End If
            Else
                dck = MyGrid.MainView
            End If
            If dck Is Nothing Then Exit Sub

            ' ColName is set before the nested checks because the ColumnDefination update at the
            ' end uses it as well.
            If cboDisplayFmtField.EditValue.GetType.ToString = "System.Data.DataColumn" Then
                ColName = cboDisplayFmtField.EditValue.ColumnName
            Else
                ColName = cboDisplayFmtField.EditValue.FieldName
            End If

            If cboDisplayFmtField.Properties.Items.Count = 0 Then
                btnDisplayFormat.Enabled = False
            Else
                btnDisplayFormat.Enabled = True
                If Not cboDisplayFmtField.EditValue Is Nothing Then
                    Dim BandCol As GridColumn

                    BandCol = dck.Columns(ColName)
                    If BandCol Is Nothing Then Exit Sub
                    ' Empty text leaves the grid column unchanged, yet in report mode the
                    ' ColumnDefination loop below still writes the empty text.
                    If Not txtDisplayFormat.Text = "" Then
                        If BandCol.Tag = "D" Then
                            ' FormatType is set only when it is None, so a type already chosen is
                            ' kept and the new format string takes effect.
                            If BandCol.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None Then
                                BandCol.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                            End If
                            If BandCol.GroupInterval = DevExpress.XtraGrid.ColumnGroupInterval.Date Or BandCol.GroupInterval = DevExpress.XtraGrid.ColumnGroupInterval.Default Then
                                BandCol.DisplayFormat.FormatString = txtDisplayFormat.Text.Trim
                                ' Copies the format into every RptColumn row whose level id and
                                ' caption match, so two columns with the same caption on one level
                                ' both change. AcceptChanges then marks the rows as unchanged, so
                                ' they no longer show as modified.
                                If dsRpt.Tables.Contains("RptColumn") Then
                                    For i As Integer = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
                                        If dsRpt.Tables("RptColumn").Rows(i).Item("RptLevelId") = cboLevelDisplayFormat.EditValue Then
                                            If dsRpt.Tables("RptColumn").Rows(i).Item("ColCaption") = BandCol.Caption Then
                                                dsRpt.Tables("RptColumn").Rows(i).Item("DisplayFmt") = txtDisplayFormat.Text.Trim
                                            End If
                                        End If
                                    Next
                                    dsRpt.Tables("RptColumn").AcceptChanges()
                                End If
                            Else
                                ' A column grouped by an interval other than Date or Default keeps
                                ' its old format.
                                MsgBox("Display Format cannot be assigned to field having interval grouping")
                            End If
                        ElseIf BandCol.Tag = "N" Then
                            ' Same steps as the date branch, but numeric columns have no
                            ' grouping-interval restriction.
                            If BandCol.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None Then
                                BandCol.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            End If
                            BandCol.DisplayFormat.FormatString = txtDisplayFormat.Text.Trim
                            If dsRpt.Tables.Contains("RptColumn") Then
                                For i As Integer = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
                                    If dsRpt.Tables("RptColumn").Rows(i).Item("RptLevelId") = cboLevelDisplayFormat.EditValue Then
                                        If dsRpt.Tables("RptColumn").Rows(i).Item("ColCaption") = BandCol.Caption Then
                                            dsRpt.Tables("RptColumn").Rows(i).Item("DisplayFmt") = txtDisplayFormat.Text.Trim
                                        End If
                                    End If
                                Next
                                dsRpt.Tables("RptColumn").AcceptChanges()
                            End If

                        End If
                    End If
                End If
            End If

            ' In report mode, ColumnDefination rows whose ColName matches get the text even when
            ' the grid step was skipped, for example for a "C" column or empty text.
            If Not (Convert.ToString(cln_Data.AppRptType) = "") Then
                For i As Integer = 0 To dsRpt.Tables("ColumnDefination").Rows.Count - 1
                    If dsRpt.Tables("ColumnDefination").Rows(i).Item("ColName") = ColName Then
                        dsRpt.Tables("ColumnDefination").Rows(i).Item("DisplayFormat") = txtDisplayFormat.Text.Trim
                    End If
                Next
                dsRpt.Tables("ColumnDefination").AcceptChanges()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
