' Moves the field picked in the available-fields combo into the pivot grid area chosen in cboArea,
' then adds it to the form's helper combos and lists for that area. With an empty AppRptType the
' field is set up from its row in the dsRpt column-metadata table. Non-default columns there get a
' formula, either as an unbound decimal field or as a computed column added to the level data
' table. The metadata row is then marked as pivoted and the available list is rebuilt. With a
' non-empty AppRptType only the field's Tag letter drives formatting, and the grid is bound to the
' TextViewer table.
#Region " Imports "

Option Strict Off
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports System.Data.OleDb
Imports DevExpress.Data.PivotGrid
Imports FileReader
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraCharts

#End Region

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Code added for show available fields to add"

    ''' <summary>
    ''' Handles one add at a time. Any exception from the steps below reaches the outer Catch, which
    ''' shows the message and leaves the grid and combos as far as they got.
    ''' </summary>
    Private Sub btnAddToCube_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToCube.Click
        Dim rowFie As DataRow()
        Try
            Dim newField As New PivotGridField
            ' The field object is the edit value of the available-fields combo itself, so the
            ' instance placed in the grid is the one listed there. It is Nothing when no item is
            ' selected.
            newField = cboAvailableFields.EditValue
            If newField Is Nothing Then Exit Sub
            ' Byte-array columns in the level data are refused only in the metadata-driven mode,
            ' before anything is changed.
            If AppRptType = "" Then
                If dsleveldata.Tables(0).Columns.Contains(newField.FieldName) Then
                    If dsleveldata.Tables(0).Columns(newField.FieldName).DataType.ToString.ToLower = "system.byte[]" Then
                        MsgBox("User cannot add image column in cube")
                        Exit Sub
                    End If
                End If
            End If
            ' The area is set before counting, so the new field is counted only if it is already
            ' in the grid's Fields collection.
            newField.Area = CInt(cboArea.EditValue)
            Dim rowField, columnField, datafield As Integer
            rowField = 0
            columnField = 0
            datafield = 0
            ' Counts the fields already in the row, column and data areas. Filter-area fields are
            ' not counted and have no limit.
            For Each fld As PivotGridField In PivotGridControl1.Fields
                If fld.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea Then
                    rowField += 1
                ElseIf fld.Area = DevExpress.XtraPivotGrid.PivotArea.ColumnArea Then
                    columnField += 1
                ElseIf fld.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea Then
                    datafield += 1
                End If
            Next
            If newField.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea Then
                ' The add is refused only when the target area already holds exactly 255 fields.
                ' For example, 255 row fields stop a new row field, while 254 let it through.
                If rowField = 255 Then
                    MsgBox("Maximum size of column in row area is 256.Cannot add column")
                    Exit Sub
                End If
            ElseIf newField.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea Then
                If datafield = 255 Then
                    MsgBox("Maximum size of column in Data area is 256.Cannot add column")
                    Exit Sub
                End If
            ElseIf newField.Area = DevExpress.XtraPivotGrid.PivotArea.ColumnArea Then
                If columnField = 255 Then
                    MsgBox("Maximum size of column in column area is 256.Cannot add column")
                    Exit Sub
                End If
            End If


            If AppRptType = "" Then
                ' The field's Name must convert to an integer, or CInt throws into the outer
                ' handler. Single quotes are doubled for the Select filter syntax, so O'Neil is
                ' matched as 'O''Neil'.
                rowFie = dsRpt.Tables(tboRptCol).Select("RptColId = " & CInt(newField.Name) & " and smyfieldnm='" & Replace(newField.FieldName, "'", "''") & "'")
                ' A field with no metadata row is silently ignored. Nothing has been added to the
                ' grid at this point.
                If rowFie.Length = 0 Then
                    Exit Sub
                End If
                ' Non-default columns are renamed to ColName, and their FieldName column holds a
                ' formula expression.
                If rowFie(0)("IsDefault") = False Then
                    newField.FieldName = Trim(rowFie(0)("ColName"))
                    ' Columns not based on actual data become unbound decimal fields whose
                    ' expression is the stored formula, with a Custom summary. This happens only
                    ' for type N.
                    If rowFie(0)("IsOnActualData") = False Then
                        If rowFie(0)("IsOnActualData") = False And rowFie(0)("ColumnType") = "N" Then
                            newField.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                            newField.UnboundFieldName = Trim(rowFie(0)("FieldName"))
                            newField.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
                            RemoveFieldFromCombos(newField)
                        End If
                        newField.CellFormat.FormatType = FormatType.Numeric
                        cboFormulaList.Properties.Items.Add(newField.FieldName)
                    Else
                        ' A formula on actual data becomes a computed column on the level table,
                        ' created only once per ColName so repeated adds reuse it.
                        If Not dsleveldata.Tables(0).Columns.Contains(Trim(rowFie(0)("ColName"))) Then
                            Try
                                If rowFie(0)("ColumnType") = "N" Then
                                    ' The DataTable evaluates the third argument as a column
                                    ' expression for each row. A ColumnType other than N, C or D
                                    ' adds no column, yet ColName still reaches the formula list.
                                    dsleveldata.Tables(0).Columns.Add(Trim(rowFie(0)("ColName")), Type.[GetType]("System.Decimal"), Trim(rowFie(0)("FieldName")))
                                ElseIf rowFie(0)("ColumnType") = "C" Then
                                    dsleveldata.Tables(0).Columns.Add(Trim(rowFie(0)("ColName")), Type.[GetType]("System.String"), Trim(rowFie(0)("FieldName")))
                                ElseIf rowFie(0)("ColumnType") = "D" Then
                                    dsleveldata.Tables(0).Columns.Add(Trim(rowFie(0)("ColName")), Type.[GetType]("System.DateTime"), Trim(rowFie(0)("FieldName")))
                                End If
                            Catch ex As Exception
                                ' A bad expression throws here. The message is shown lowercased
                                ' with a library name replaced, and the add stops before the field
                                ' reaches the grid.
                                MessageBox.Show(ex.Message.ToLower.Replace("devexpress", "DRATANIX"))
                                Exit Sub
                            End Try
                            If Not cboFormulaList.Properties.Items.Contains(rowFie(0)("ColName")) Then
                                cboFormulaList.Properties.Items.Add(rowFie(0)("ColName"))
                            End If
                        End If
                    End If
                    ' The header tooltip shows the formula text, so users can see how the column
                    ' is computed.
                    newField.ToolTips.HeaderText = Trim(rowFie(0)("FieldName"))
                End If
                If rowFie(0)("ColumnType") = "D" Then
                    ' GroupInterval holds the numeric value of the library's PivotGroupInterval
                    ' enum, read from the metadata row.
                    newField.GroupInterval = CInt(Trim(rowFie(0)("GroupInterval")))
                    ' The values 0 and 1 are Default and Date, which keep whole dates, so the
                    ' stored display format can be applied. Other intervals leave the grouped
                    ' values as they are.
                    If newField.GroupInterval = 1 Or newField.GroupInterval = 0 Then
                        If Not IsDBNull(rowFie(0)("DisplayFmt")) Then
                            newField.ValueFormat.FormatString = Trim(rowFie(0)("DisplayFmt"))
                            newField.ValueFormat.FormatType = FormatType.DateTime
                        End If
                    End If
                ElseIf rowFie(0)("ColumnType") = "C" Then
                    newField.Width = CInt(Trim(rowFie(0)("width")))
                ElseIf rowFie(0)("ColumnType") = "N" Then
                    If Not IsDBNull(rowFie(0)("DisplayFmt")) Then
                        newField.CellFormat.FormatString = Trim(rowFie(0)("DisplayFmt"))
                    End If
                    newField.CellFormat.FormatType = FormatType.Numeric
                End If
                ' The type letter is kept in Tag, and later code tests Tag instead of the metadata
                ' row.
                newField.Tag = rowFie(0)("ColumnType")
            Else
                If newField.Tag = "D" Then
                    newField.GroupInterval = PivotGroupInterval.Default
                ElseIf newField.Tag = "C" Then
                    newField.Width = 100
                ElseIf newField.Tag = "N" Then
                    newField.CellFormat.FormatString = "#.##"
                    newField.CellFormat.FormatType = FormatType.Numeric
                ElseIf newField.Tag = "I" Then
                    Exit Sub
                End If
            End If
            ' The Contains check keeps a field that is already present from being added to the
            ' grid twice.
            If Not PivotGridControl1.Fields.Contains(newField) Then PivotGridControl1.Fields.Add(newField)
            ' With a non-empty AppRptType the field leaves the available list here, once it is in
            ' the grid.
            If Not AppRptType = ("") Then
                If cboAvailableFields.Properties.Items.IndexOf(newField) >= 0 Then
                    cboAvailableFields.Properties.Items.RemoveAt(cboAvailableFields.Properties.Items.IndexOf(newField))
                End If
            End If
            If AppRptType = "" Then
                PivotGridControl1.DataSource = dsleveldata.Tables(0)
            End If
            ' cboAvailableFields1 lists the fields now in the cube.
            cboAvailableFields1.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
            If AppRptType = "" Then
                cboAvailableFields.Properties.Items.Remove(newField)
            End If
            ' Only bound fields without a Custom summary go into the area-specific combos. Unbound
            ' formula fields only reach the style-condition combo in the Else branch.
            If newField.UnboundFieldName = "" And newField.SummaryType <> PivotSummaryType.Custom Then
                ' Area values follow PivotArea: 0 is Row, 1 is Column, 2 is Filter and 3 is Data.
                If newField.Area = 3 Then
                    If Not AppRptType = "" Then
                        If newField.Tag = "N" Or newField.Tag = "C" Then
                            cboStyleCondition.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                            cboStyleCondition.SelectedIndex = 0
                        End If
                    Else
                        ' rowFie is assigned only when AppRptType is empty, and every use of it
                        ' here and below is guarded by that same test.
                        If rowFie(0)("ColumnType") = "N" Or rowFie(0)("ColumnType") = "C" Then
                            cboStyleCondition.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                            cboStyleCondition.SelectedIndex = 0
                        End If
                    End If
                    cboField.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                    cboField.SelectedIndex = 0
                    cboFieldSortBy.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                    cboFieldSortBy.SelectedIndex = 0
                    cboBasedOn.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                    cboFieldForSummaryVariation.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                    cboBasedOn.SelectedIndex = 0
                ElseIf newField.Area = 0 Then
                    cboFieldSortFor.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                    cboFieldSortFor.SelectedIndex = 0
                    cboFieldMultipalTotal.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                    cboFieldMultipalTotal.SelectedIndex = 0
                    cboValueforthefield.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                    cboValueforthefield.SelectedIndex = 0
                ElseIf newField.Area = 1 Then
                    cboFieldMultipalTotal.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                    cboFieldMultipalTotal.SelectedIndex = 0
                    cboValueforthefield.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                    cboValueforthefield.SelectedIndex = 0
                End If
                ' Filter-area fields are kept out of the field group list. Create Group is enabled
                ' only when a group already exists.
                If Not newField.Area = 2 Then lstFieldGroupList.Items.Add(newField)
                If lstGroupList.Items.Count > 0 Then
                    btnCreateGroup.Enabled = True
                End If
            Else
                If Not AppRptType = "" Then
                    If newField.Tag = "N" Or newField.Tag = "C" Then
                        cboStyleCondition.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                        cboStyleCondition.SelectedIndex = 0
                    End If
                Else
                    If rowFie(0)("ColumnType") = "N" Or rowFie(0)("ColumnType") = "C" Then
                        cboStyleCondition.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                        cboStyleCondition.SelectedIndex = 0
                    End If
                End If
            End If
            If AppRptType = "" Then
                ' Date fields feed both the date and display-format combos. Numeric fields feed
                ' only the display-format combo.
                If rowFie(0)("ColumnType") = "D" Then
                    cboDateField.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                    cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                    cboDateField.SelectedIndex = 0
                ElseIf rowFie(0)("ColumnType") = "N" Then
                    cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                End If
                ' Marks the metadata row as pivoted so the refill below reflects it.
                rowFie(0)("IsPivot") = 1
                ' PivotArea is stored one-based. For example, a Data field (3) is saved as 4 and a
                ' Row field (0) as 1.
                rowFie(0)("PivotArea") = newField.Area + 1
                ' The combo is cleared and then handed to FillAvailableColumns, replacing the
                ' single removal done above.
                cboAvailableFields.Properties.Items.Clear()
                FillAvailableColumns()
            Else
                If newField.Tag = "D" Then
                    cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                    cboDateField.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                    cboDateField.SelectedIndex = 0
                ElseIf newField.Tag = "N" Then
                    cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField, -1))
                End If
            End If
            ' The Add button stays enabled only while fields remain to add.
            If cboAvailableFields.Properties.Items.Count > 0 Then
                cboAvailableFields.SelectedIndex = 0
                btnAddToCube.Enabled = True
            Else
                btnAddToCube.Enabled = False
            End If
            ' The grid is rebound to a new DataView over the mode's source table, so it picks up
            ' any computed column added above.
            Dim tView As DataView
            If Not AppRptType = "" Then
                tView = New DataView(dsRpt.Tables("TextViewer"))
                PivotGridControl1.DataSource = tView
            Else
                tView = New DataView(dsleveldata.Tables(0))
                PivotGridControl1.DataSource = tView
            End If
            ' Selects the first field in the cube list whenever the list has items.
            If cboAvailableFields1.Properties.Items.Count > 0 Then
                cboAvailableFields1.SelectedIndex = 0
            End If
            cboAvailableFields1.Refresh()
            If cboAvailableFields.Properties.Items.Count = 0 Then
                cboAvailableFields.SelectedIndex = -1
            End If
        Catch ex As Exception
            ' Reports the error with its original message. Any steps that ran before it stay in
            ' effect.
            MessageBox.Show(ex.Message)
        End Try
    End Sub


#End Region

End Class
