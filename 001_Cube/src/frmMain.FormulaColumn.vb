' These handlers let the user define a formula column, check its name and formula, and add it to
' the pivot grid. When AppRptType is non-empty the formula acts on the report dataset's
' "TextViewer" table, and otherwise on the first table of dsleveldata. The column is added as a
' DataColumn expression on that table unless the type is "System.Decimal" and chkOnActualData is
' unchecked; in that case the pivot grid computes it as an unbound field with a custom summary.
' The expected order is: enter a name, build the formula in the dialog (which enables btnFormula),
' then click btnFormula.
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraCharts.Printing
Imports DevExpress.Data.PivotGrid
Imports System.Data.OleDb
Imports System.Xml.XPath
Imports DevExpress.XtraCharts
Imports System.Data.SqlClient

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Clears the custom format of the field chosen in cboDisplayFmtField. It uses the Tag letter
    ''' set in btnFormula_Click: "D" clears the value format and "N" clears the cell format. Fields
    ''' tagged "S", or with no tag, keep their format, and nothing is cleared while txtDisplayFormat
    ''' is empty.
    ''' </summary>
    Private Sub btnDisplayFormatDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayFormatDefault.Click
        Try
            ' With no fields to choose from, the apply-format button is disabled.
            If cboDisplayFmtField.Properties.Items.Count = 0 Then
                btnDisplayFormat.Enabled = False
            Else
                btnDisplayFormat.Enabled = True
                If cboDisplayFmtField.EditValue IsNot Nothing Then
                    Dim pgDispField As PivotGridField = cboDisplayFmtField.EditValue
                    If txtDisplayFormat.Text <> "" Then
                        If pgDispField.Tag = "D" Then
                            pgDispField.ValueFormat.FormatString = ""
                        ElseIf pgDispField.Tag = "N" Then
                            pgDispField.CellFormat.FormatString = ""
                        End If
                        ' Unbound fields with a custom summary get their values during data
                        ' processing, so they need a full RefreshData; for other fields the
                        ' repaint below is enough.
                        If pgDispField.UnboundFieldName <> "" And pgDispField.SummaryType = PivotSummaryType.Custom Then
                            PivotGridControl1.RefreshData()
                        End If
                    End If
                End If
            End If

            PivotGridControl1.Refresh()
        Catch ex As Exception
            ' The message is lowercased, and another name is put in place of the library name.
            MsgBox(ex.Message.ToLower.Replace("devexpress", "DRATANIX"))
        End Try
    End Sub
    ''' <summary>
    ''' Any change of type goes back to computing on actual data, because only decimal formulas may
    ''' do otherwise.
    ''' </summary>
    Private Sub cboType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType.SelectedIndexChanged
        chkOnActualData.Checked = True
    End Sub
    ''' <summary>
    ''' Opens the formula editor with the grid, the current formula, the chosen type and the same
    ''' table that btnFormula_Click adds to. OK stores the new formula; No clears both the formula
    ''' and the name; any other result leaves both as they were.
    ''' </summary>
    Private Sub txtbtnFormula_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtbtnFormula.ButtonClick
        Dim result As String
        Dim dlg As frmFormulaColumn
        Try
            If Trim(txtName.Text) = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Enter Name Of Column", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The non-empty or empty AppRptType selects the table here exactly as it does in
            ' btnFormula_Click.
            If AppRptType <> "" Then
                dlg = New frmFormulaColumn(Me.PivotGridControl1, Me.txtbtnFormula.Text, Trim(cboType.EditValue), dsRpt.Tables("TextViewer"), "")
            Else
                dlg = New frmFormulaColumn(Me.PivotGridControl1, Me.txtbtnFormula.Text, Trim(cboType.EditValue), dsleveldata.Tables(0), "")
            End If
            result = dlg.ShowDialog()
            If dlg.DialogResult = DialogResult.OK Then
                Me.txtbtnFormula.Text = dlg.formulaString
            ElseIf dlg.DialogResult = DialogResult.No Then
                Me.txtbtnFormula.Text = ""
                txtName.Text = ""
            End If
            dlg.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The add button is enabled only when the formula has non-blank text, so "   " leaves it
    ''' disabled.
    ''' </summary>
    Private Sub txtbtnFormula_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbtnFormula.TextChanged
        Try
            If Trim(txtbtnFormula.Text).Length > 0 Then
                btnFormula.Enabled = True
            Else
                btnFormula.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Unchecking is undone unless the type is "System.Decimal", because only decimal formulas can
    ''' become unbound pivot fields instead of table columns.
    ''' </summary>
    Private Sub chkOnActualData_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOnActualData.CheckedChanged
        Try
            If Not chkOnActualData.Checked Then
                If cboType.EditValue <> "System.Decimal" Then
                    MessageBox.Show("This feature is available for decimal formula column")
                    chkOnActualData.Checked = True
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub btnFormula_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFormula.Click
        ' Counts the fields in the data area; adding stops once 255 are there.
        Dim Count As Integer = 0
        For Each field As PivotGridField In PivotGridControl1.Fields
            If field.Area = PivotArea.DataArea Then
                Count += 1
            End If
        Next
        If Count >= 255 Then
            MsgBox("Maximum size of column in data area is 256.Cannot add column")
            Exit Sub
        End If
        If Trim(txtName.Text) = "" Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Enter Name Of Column", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If Trim(txtbtnFormula.Text) = "" Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Enter Formula", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' The name must differ from every grid field caption found by getFieldByCaption and from
        ' every caption in cboAvailableFields, compared after trimming.
        If getFieldByCaption(Me.txtName.Text) Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Column Of this Name already exist. Enter different name", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            Dim pgRowField1 As New Object
            For Each pgRowField1 In cboAvailableFields.Properties.Items
                If (DirectCast(pgRowField1.Value, PivotGridField).Caption.Trim = txtName.Text.Trim) Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Column Of this Name already exist(Present in Add To Cube). Enter different name", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Next
        End If

        Try
            Dim typeName As String = Me.cboType.EditValue
            Dim dvAuto As DataView
            If AppRptType <> "" Then
                ' A DataColumn whose Expression is the formula is added unless the type is decimal
                ' and the box is unchecked. Columns.Add throws on a bad expression or a duplicate
                ' name, and the outer Catch then removes the column.
                If Me.chkOnActualData.Checked Or Not typeName = "System.Decimal" Then
                    dsRpt.Tables("TextViewer").Columns.Add(Me.txtName.Text, Type.GetType(Me.cboType.EditValue), Me.txtbtnFormula.Text)
                End If
                ' The grid is rebound to a new view of the table so that it picks up the new
                ' column.
                dvAuto = New DataView(dsRpt.Tables("TextViewer"))
            Else
                If Me.chkOnActualData.Checked Or Not typeName = "System.Decimal" Then
                    dsleveldata.Tables(0).Columns.Add(Me.txtName.Text, Type.GetType(Me.cboType.EditValue), Me.txtbtnFormula.Text)
                End If
                dvAuto = New DataView(dsleveldata.Tables(0))

            End If


            Try


            Catch ex As Exception
                If ex.Message.ToLower.IndexOf("syntax") >= 0 Then
                    MsgBox("Syntax Error in Expression")
                Else
                    MsgBox(ex.Message.ToLower.Replace("devexpress", "DRATANIX"))
                End If
                If AppRptType = "" Then
                    If dsleveldata.Tables(0).Columns.Contains(Me.txtName.Text) Then
                        dsleveldata.Tables(0).Columns.Remove(Me.txtName.Text)
                    End If
                End If
                Exit Sub
            End Try

            ' Fields are refreshed, then the grid is rebound, then the combo boxes are rebuilt,
            ' before the new field is added and registered below.
            Me.RefreshFields(True)
            Me.PivotGridControl1.DataSource = dvAuto
            InitComboBoxes()

            ' FieldName matches the column name. In the unbound decimal case, the formula text
            ' goes into UnboundFieldName, and the summary type is set to Custom.
            Dim pgf As PivotGridField = New PivotGridField()
            pgf.FieldName = Me.txtName.Text
            If Not chkOnActualData.Checked And typeName = "System.Decimal" Then
                pgf.CellFormat.FormatType = FormatType.Numeric
                pgf.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                pgf.UnboundFieldName = Me.txtbtnFormula.Text
                pgf.SummaryType = PivotSummaryType.Custom
            End If
            pgf.ToolTips.HeaderText = Me.txtbtnFormula.Text
            ' The shared id counter gives each new field a distinct Name.
            id = id + 1
            pgf.Name = id
            ' These Tag letters are what btnDisplayFormatDefault_Click reads back.
            If (typeName = "System.DateTime") Then
                pgf.Tag = "D"
            ElseIf (typeName = "System.String") Then
                pgf.Tag = "S"
            ElseIf (typeName = "System.Decimal") Then
                pgf.Tag = "N"
            End If
            pgf.Caption = Me.txtName.Text
            pgf.ToolTips.ValueText = Me.txtbtnFormula.Text
            ' Strings and dates become row groupings. Other types go to the data area with the
            ' format "00.00", so a value of 3.5 shows as 03.50.
            If (typeName = "System.String" Or typeName = "System.DateTime") Then
                pgf.Area = PivotArea.RowArea
            Else
                pgf.CellFormat.FormatString = "00.00"
                pgf.CellFormat.FormatType = FormatType.Numeric
                pgf.Area = PivotArea.DataArea
            End If
            Me.PivotGridControl1.Fields.Add(pgf)
            ' A field that is backed by a table column and is decimal joins every numeric combo.
            ' Each field backed by a column joins the available fields, the formula list and the
            ' group list, and date fields also join the format and date combos. Unbound decimals
            ' join only the style, format, available-field and formula lists.
            If Me.chkOnActualData.Checked Or Not typeName = "System.Decimal" Then
                If typeName = "System.Decimal" Then
                    Me.cboStyleCondition.Properties.Items.Add(New ImageComboBoxItem(pgf.ToString, pgf))
                    Me.cboStyleCondition.SelectedIndex = 0

                    Me.cboFieldForSummaryVariation.Properties.Items.Add(New ImageComboBoxItem(pgf.ToString, pgf))
                    Me.cboFieldForSummaryVariation.SelectedIndex = 0

                    Me.cboFieldSortBy.Properties.Items.Add(New ImageComboBoxItem(pgf.ToString, pgf))
                    Me.cboFieldSortBy.SelectedIndex = 0

                    Me.cboBasedOn.Properties.Items.Add(New ImageComboBoxItem(pgf.ToString, pgf))
                    Me.cboBasedOn.SelectedIndex = 0

                    Me.cboField.Properties.Items.Add(New ImageComboBoxItem(pgf.ToString, pgf))
                    Me.cboField.SelectedIndex = 0

                    Me.cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(pgf.ToString, pgf))
                    Me.cboField.SelectedIndex = 0
                End If

                Me.cboAvailableFields1.Properties.Items.Add(New ImageComboBoxItem(pgf.ToString, pgf))
                Me.cboAvailableFields1.SelectedIndex = 0
                Me.cboFormulaList.Properties.Items.Add(pgf.Caption)
                Me.cboFormulaList.SelectedIndex = 0

                Me.lstFieldGroupList.Items.Add(pgf)

                If (typeName = "System.DateTime") Then
                    Me.cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(pgf.ToString, pgf))
                    Me.cboField.SelectedIndex = 0
                    Me.cboDateField.Properties.Items.Add(New ImageComboBoxItem(pgf.ToString, pgf))
                    Me.cboDateField.SelectedIndex = 0
                End If
            Else
                Me.cboStyleCondition.Properties.Items.Add(New ImageComboBoxItem(pgf.ToString, pgf))
                Me.cboStyleCondition.SelectedIndex = 0

                Me.cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(pgf.ToString, pgf))
                Me.cboField.SelectedIndex = 0

                Me.cboAvailableFields1.Properties.Items.Add(New ImageComboBoxItem(pgf.ToString, pgf))
                Me.cboAvailableFields1.SelectedIndex = 0
                Me.cboFormulaList.Properties.Items.Add(pgf.Caption)
                Me.cboFormulaList.SelectedIndex = 0
            End If

            ' Clearing the formula also disables btnFormula through its TextChanged handler.
            Me.txtbtnFormula.Text = ""
            Me.txtName.Text = ""

            ' Saves automatically only for these three report types, matched case-insensitively.
            If AppRptType.ToUpper = "DATABASE" Or AppRptType.ToUpper = "TEXT" Or AppRptType.ToUpper = "EXCEL" Then
                Save()
            End If

        Catch ex As Exception
            ' On failure, the column is taken out of whichever table was chosen, so the same name
            ' can be tried again without a duplicate error.
            If ex.Message.ToLower.IndexOf("syntax") >= 0 Then
                MsgBox("Syntax Error in Expression")
            Else
                MsgBox(ex.Message.ToLower.Replace("devexpress", "DRATANIX"))
            End If
            If AppRptType = "" Then
                If dsleveldata.Tables(0).Columns.Contains(Me.txtName.Text) Then
                    dsleveldata.Tables(0).Columns.Remove(Me.txtName.Text)
                End If
            Else
                If dsRpt.Tables("TextViewer").Columns.Contains(Me.txtName.Text) Then
                    dsRpt.Tables("TextViewer").Columns.Remove(Me.txtName.Text)
                End If
            End If
        End Try

        ' This counter still increases after an error caught by the outer Catch. Only the early
        ' Exit Sub paths skip it.
        Int_formulaCount = Int_formulaCount + 1

    End Sub

End Class
