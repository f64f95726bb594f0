' Rebuilds a formula column after the user edits its expression, by removing the column and adding
' a new one with the same name, the type named in txtFormulaType and the text in
' txtBtnFormulaEdit. When cln_Data.AppRptType is non-empty, only the "Viewer" table of dsRpt and
' MyGrid.MainView are involved. The matching ColumnDefination row is also updated, and display
' formats are reapplied. Otherwise the column is taken out of the level's grid view and out of the
' same-named tables in both dsRpt and ds_data, re-added there, and the regenerated grid column
' gets back the width, grouping and sort settings of the removed one. If the new expression fails,
' the old column or old expression is put back so the tables keep a working formula.
Imports QueryDesigner
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid

Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Formula Variables"

#End Region

#Region "Formula Events"

    ''' <summary>
    ''' Handles the update button. The selected formula comes from cboFormulaList, the level name
    ''' from cboLevelFormulaColumnEdit, and the new expression text from txtBtnFormulaEdit.
    ''' </summary>
    Private Sub btnFormulaUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormulaUpdate.Click
        Try
            Dim objGrid As Object
            Dim ColumnName As String
            Dim gcView As GridColumn
            Dim SortMode As String
            Dim strColName As String

            ' objGrid is late-bound, so the same member calls (Columns, levelname, GetType) work
            ' on whatever view object is found, including the CardView check further down.
            objGrid = New Object
            Dim strLevel As String = ""
            Dim gcCol As GridColumn
            Dim dcNew As DataColumn
            Dim dcOrg As DataColumn
            ' With no formula selected, nothing is removed or changed.
            If cboFormulaList.EditValue Is Nothing Then Exit Sub
            Dim StrLevelName As String = cboLevelFormulaColumnEdit.EditValue
            Dim r As Integer = 0

            ' A non-empty report type selects the single-table "Viewer" path; an empty one selects
            ' the per-level path below.
            If Not cln_Data.AppRptType = "" Then
                objGrid = MyGrid.MainView
                If objGrid Is Nothing Then Exit Sub


                ' The editor value is either a DataColumn, which exposes ColumnName, or a grid
                ' column, which exposes FieldName; the type is told apart by comparing its full
                ' type name as a string.
                If cboFormulaList.EditValue.GetType().ToString = "System.Data.DataColumn" Then
                    ColumnName = cboFormulaList.EditValue.ColumnName
                Else
                    ColumnName = cboFormulaList.EditValue.FieldName
                End If
                ' dcOrg keeps the removed DataColumn so the catch handler of the re-add can attach
                ' it again if the new expression is rejected.
                If dsRpt.Tables("Viewer").Columns.Contains(ColumnName) Then
                    dcOrg = dsRpt.Tables("Viewer").Columns(ColumnName)
                    dsRpt.Tables("Viewer").Columns.Remove(ColumnName)
                    strColName = DirectCast(objGrid, GridView).Columns(ColumnName).Name
                    r = DirectCast(objGrid, GridView).Columns(ColumnName).AbsoluteIndex
                End If
                SetStyleConditions()
                If dsRpt.Tables("InterValGrouping").Rows.Count > 0 Then
                    SetIntervalGrouping()
                End If
            Else
                ' Level path: the view is looked up by the level name chosen in the level editor.
                objGrid = GetLevelByName(cboLevelFormulaColumnEdit.EditValue.ToString)

                If objGrid Is Nothing Then Exit Sub

                ' A blank or whitespace-only expression is rejected before anything is removed, so
                ' the level stays intact.
                If Trim(txtBtnFormulaEdit.Text) = "" Then
                    MsgBox("Enter Formula")
                    Exit Sub
                End If

                ' Refuses the edit if any column in the level table has an expression naming this
                ' column in brackets. For example, if another formula uses "[Net] * 2", then Net
                ' cannot be removed and rebuilt.
                For Each gc As DataColumn In dsRpt.Tables(StrLevelName).Columns
                    If gc.Expression.Contains("[" & cboFormulaList.EditValue.FieldName.ToString & "]") Then
                        MsgBox("Access Denied. This Formula Column is Realated to Other formula Column.")
                        Exit Sub
                    End If
                Next

                ' Finds the grid column by field name and keeps it in gcView, along with its
                ' SortMode, so its settings can be copied to the rebuilt column later. Exit Try
                ' leaves the loop at the first match. Any exception here is ignored so the table
                ' work below still runs.
                Try
                    strColName = DirectCast(objGrid, GridView).Columns(cboFormulaList.EditValue.FieldName.ToString).Name

                    For intCol As Integer = 0 To objGrid.columns.count - 1
                        If (objGrid.columns(intCol).fieldname = cboFormulaList.EditValue.FieldName.ToString) Then
                            SortMode = objGrid.columns(intCol).SortMode
                            gcView = objGrid.columns(intCol)
                            objGrid.columns(intCol).SortMode = DevExpress.XtraGrid.ColumnSortMode.Value
                            objGrid.Columns.Remove(objGrid.columns(intCol))

                            Exit Try
                        End If
                    Next
                Catch ex As Exception

                End Try
                ' The old expression and name are saved in strLevel and ColumnName before removal.
                ' When both tables have the column, the ds_data values are the ones kept. The
                ' catch near the re-add uses them to rebuild the old column.
                If dsRpt.Tables(StrLevelName).Columns.Contains(cboFormulaList.EditValue.FieldName.ToString) Then
                    dcOrg = dsRpt.Tables(StrLevelName).Columns(cboFormulaList.EditValue.FieldName.ToString)
                    strLevel = dcOrg.Expression.ToString
                    ColumnName = dcOrg.ColumnName
                    dsRpt.Tables(StrLevelName).Columns.Remove(cboFormulaList.EditValue.FieldName.ToString)
                End If

                If ds_data.Tables(StrLevelName).Columns.Contains(cboFormulaList.EditValue.FieldName.ToString) Then
                    dcNew = ds_data.Tables(StrLevelName).Columns(cboFormulaList.EditValue.FieldName.ToString)
                    strLevel = dcNew.Expression.ToString
                    ColumnName = dcNew.ColumnName
                    ds_data.Tables(StrLevelName).Columns.Remove(cboFormulaList.EditValue.FieldName.ToString)
                End If
            End If

            ' Report path: re-add the column to "Viewer" with the new expression.
            If Not Convert.ToString(cln_Data.AppRptType) = "" Then

                Try
                    If cboFormulaList.EditValue.GetType().ToString = "System.Data.DataColumn" Then
                        ColumnName = cboFormulaList.EditValue.ColumnName
                    Else
                        ColumnName = cboFormulaList.EditValue.FieldName
                    End If

                    ' Type.GetType resolves the typed name, such as "System.Decimal". An invalid
                    ' expression throws here and is handled by the catch below.
                    dsRpt.Tables("Viewer").Columns.Add(ColumnName, System.Type.GetType(txtFormulaType.Text), txtBtnFormulaEdit.Text)

                    ' Clearing the levels and views, rebinding, and calling PopulateColumns
                    ' regenerates every column from the table, so gcView has to be fetched again
                    ' by field name afterwards.
                    MyGrid.LevelTree.Nodes.Clear()
                    MyGrid.ViewCollection.Clear()
                    MyGrid.DataSource = dsRpt.Tables("Viewer")
                    MyGrid.MainView.PopulateColumns()

                    gcView = CType(DirectCast(MyGrid.MainView, GridView).Columns.ColumnByFieldName(ColumnName), DevExpress.XtraGrid.Columns.GridColumn)

                    ' Keeps the stored definition in step. Only rows marked IsFormula whose
                    ' ColName matches get the new Expression. AcceptChanges then commits these
                    ' edits so the rows no longer count as modified.
                    For i As Integer = 0 To dsRpt.Tables("ColumnDefination").Rows.Count - 1
                        If dsRpt.Tables("ColumnDefination").Rows(i)("IsFormula") = True Then
                            If dsRpt.Tables("ColumnDefination").Rows(i)("ColName") = ColumnName Then
                                dsRpt.Tables("ColumnDefination").Rows(i)("Expression") = txtBtnFormulaEdit.Text
                            End If
                        End If
                    Next

                    dsRpt.Tables("ColumnDefination").AcceptChanges()

                    ' An empty caption falls back to the field name, and the tooltip shows the
                    ' expression now in use.
                    If gcView.Caption = "" Then
                        gcView.Caption = gcView.FieldName
                    End If
                    gcView.ToolTip = txtBtnFormulaEdit.Text

                Catch ex As Exception
                    ' Any message containing "syntax" is shortened to a fixed text; other messages
                    ' are shown as they are. The original column is then re-attached unless a
                    ' column with its name is already in the table.
                    If ex.Message.ToLower().IndexOf("syntax") >= 0 Then
                        MsgBox("Syntax Error in Expression")
                    Else
                        MsgBox(ex.Message)
                    End If
                    If Not dcOrg Is Nothing AndAlso Not dsRpt.Tables("Viewer").Columns.Contains(dcOrg.ColumnName) Then
                        dsRpt.Tables("Viewer").Columns.Add(dcOrg)
                    End If
                End Try
                ' Refreshes the formula editor fields for the current selection.
                Call cboFormulaList_SelectedIndexChanged(sender, e)


                SetStyleConditions()
                If dsRpt.Tables("InterValGrouping").Rows.Count > 0 Then
                    SetIntervalGrouping()
                End If

                ' Display formats are reapplied from every ColumnDefination row with a non-empty
                ' DisplayFormat, because the regenerated columns start without them.
                If dsRpt.Tables("ColumnDefination").Select("DisplayFormat <> ''").Length > 0 Then

                    For i As Integer = 0 To dsRpt.Tables("ColumnDefination").Select("DisplayFormat <> ''").Length - 1
                        Dim strColType As String = ""
                        Dim drRpt As DataRow = dsRpt.Tables("ColumnDefination").Select("DisplayFormat <> ''")(i)

                        strColType = Trim(drRpt.Item("ColType"))
                        gcView = CType(DirectCast(MyGrid.MainView, GridView).Columns.ColumnByFieldName(Trim(drRpt.Item("ColName"))), DevExpress.XtraGrid.Columns.GridColumn)
                        ' The format type is set only while it is still None: DateTime for
                        ' "System.DateTime", Numeric for "System.Decimal" or "System.Double". The
                        ' format string always comes from the row's seventh field (index 6).
                        If strColType = "System.DateTime" Then
                            If gcView.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None Then
                                gcView.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                            End If
                        ElseIf strColType = "System.Decimal" Or strColType = "System.Double" Then
                            If gcView.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None Then
                                gcView.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            End If
                        End If
                        gcView.DisplayFormat.FormatString = drRpt.ItemArray(6)
                    Next
                End If
                ' The report path ends here; the code below runs only for the level path.
                Exit Sub
            End If

            Try
                objGrid = GetLevelByName(CType(cboLevelFormulaColumnEdit.EditValue, String))


                ' When levelSelectflag is set, the main view is used instead of the view found by
                ' level name.
                If levelSelectflag Then
                    objGrid = MyGrid.MainView
                End If

                If objGrid Is Nothing Then Exit Sub

                ' For a CardView, nothing is re-added; the method only clears the expression box
                ' further down.
                If Not objGrid.GetType().Name = "CardView" Then
                    If Not objGrid.Columns.ColumnByName("[" & cboFormulaList.EditValue.FieldName.ToString & "]") Is Nothing Then
                        MsgBox("Column Of this Name already exist. Enter different name")
                        Exit Sub
                    End If

                    Try
                        ' The column is added to the level table in both dsRpt and ds_data. If
                        ' either add fails, the catch removes whatever now exists under ColumnName
                        ' in each table and re-adds it with strLevel, the saved old expression.
                        ' Both tables then end up with the previous formula.
                        dsRpt.Tables(StrLevelName).Columns.Add(cboFormulaList.EditValue.FieldName.ToString, System.Type.GetType(txtFormulaType.Text), txtBtnFormulaEdit.Text)
                        ds_data.Tables(StrLevelName).Columns.Add(cboFormulaList.EditValue.FieldName.ToString, System.Type.GetType(txtFormulaType.Text), txtBtnFormulaEdit.Text)
                    Catch ex As Exception
                        If ex.Message.ToLower().IndexOf("syntax") >= 0 Then
                            MsgBox("Syntax Error in Expression")
                        Else
                            MsgBox(ex.Message)
                        End If
                        If Not dsRpt.Tables(StrLevelName).Columns(ColumnName) Is Nothing Then
                            dsRpt.Tables(StrLevelName).Columns.Remove(ColumnName)
                        End If
                        dsRpt.Tables(StrLevelName).Columns.Add(ColumnName, System.Type.GetType(txtFormulaType.Text), strLevel)

                        If Not ds_data.Tables(StrLevelName).Columns(ColumnName) Is Nothing Then
                            ds_data.Tables(StrLevelName).Columns.Remove(ColumnName)
                        End If
                        ds_data.Tables(StrLevelName).Columns.Add(ColumnName, System.Type.GetType(txtFormulaType.Text), strLevel)
                    End Try

                    ' The level tree and view collection are rebuilt only when the view was not
                    ' taken from the main view.
                    If Not levelSelectflag Then
                        MyGrid.LevelTree.Nodes.Clear()
                        MyGrid.ViewCollection.Clear()
                    End If

                    Dim strViewLevelName As String

                    If Not levelSelectflag Then
                        strViewLevelName = objGrid.levelname
                    Else
                        strViewLevelName = tboLevelNames.EditValue
                    End If

                    ' gcCol is a template that copies the removed column's sort mode, group
                    ' interval, width and group index. It is added to the view only when
                    ' CreateGridColumn does not produce a column for this field.
                    gcCol = New GridColumn
                    gcCol.Name = strColName
                    gcCol.FieldName = cboFormulaList.EditValue.FieldName.ToString
                    gcCol.ToolTip = txtBtnFormulaEdit.Text
                    gcCol.Visible = True
                    gcCol.SortMode = gcView.SortMode
                    gcCol.GroupInterval = gcView.GroupInterval
                    gcCol.Width = gcView.Width
                    gcCol.GroupIndex = gcView.GroupIndex

                    ' After rebinding to the first ds_data table and regenerating the columns, the
                    ' view is looked up again, because the earlier reference may no longer be the
                    ' one shown.
                    MyGrid.DataSource = ds_data.Tables(0)
                    CreateGridColumn()

                    objGrid = GetLevelByName(CType(cboLevelFormulaColumnEdit.EditValue, String))

                    ' On the main-view path, an existing column is first given the name "0" and
                    ' the saved settings; the block after this one then renames it to gcView.Name.
                    If levelSelectflag Then
                        If Not DirectCast(objGrid, GridView).Columns.ColumnByFieldName(gcCol.FieldName) Is Nothing Then
                            DirectCast(objGrid, GridView).Columns.ColumnByFieldName(gcCol.FieldName).Name = "0"
                            DirectCast(objGrid, GridView).Columns.ColumnByFieldName(gcCol.FieldName).SortMode = SortMode
                            DirectCast(objGrid, GridView).Columns.ColumnByFieldName(gcCol.FieldName).GroupInterval = gcView.GroupInterval
                            DirectCast(objGrid, GridView).Columns.ColumnByFieldName(gcCol.FieldName).GroupIndex = gcView.GroupIndex
                            DirectCast(objGrid, GridView).Columns.ColumnByFieldName(gcCol.FieldName).Width = gcView.Width
                        Else
                            objGrid.Columns.Add(gcCol)
                        End If
                    End If

                    ' Copies the saved settings onto the regenerated column, using the SortMode
                    ' captured before the old column was removed.
                    If Not DirectCast(objGrid, GridView).Columns.ColumnByFieldName(gcCol.FieldName) Is Nothing Then
                        DirectCast(objGrid, GridView).Columns.ColumnByFieldName(gcCol.FieldName).Name = gcView.Name
                        DirectCast(objGrid, GridView).Columns.ColumnByFieldName(gcCol.FieldName).SortMode = SortMode
                        DirectCast(objGrid, GridView).Columns.ColumnByFieldName(gcCol.FieldName).GroupInterval = gcView.GroupInterval
                        DirectCast(objGrid, GridView).Columns.ColumnByFieldName(gcCol.FieldName).GroupIndex = gcView.GroupIndex
                        DirectCast(objGrid, GridView).Columns.ColumnByFieldName(gcCol.FieldName).Width = gcView.Width
                    Else
                        objGrid.Columns.Add(gcCol)
                    End If

                End If

            Catch ex As Exception
                ' Uses the same message rule as the other handlers: a fixed text for syntax
                ' errors, otherwise the exception message.
                If ex.Message.ToLower().IndexOf("syntax") >= 0 Then
                    MsgBox("Syntax Error in Expression")
                Else
                    MsgBox(ex.Message)
                End If
            End Try

            ' The expression box is cleared only on the level path. The report path and the early
            ' exits leave it unchanged.
            txtBtnFormulaEdit.Text = ""
        Catch ex As Exception
            ' Any unexpected error from either path ends up here and is shown in an error box
            ' titled "View".
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
