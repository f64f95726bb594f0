' Keeps the pivot-grid option combos and field lists in step with the fields on the cube, and
' builds field groups from fields the user picks. Removing a field runs through
' btnRemovefromCube_Click: it refuses grouped fields and fields with a percentage column, then
' drops the field from PivotGridControl1 and cboAvailableFields1, updates its report-column row
' and level data, and calls RemoveFieldFromCombos. Then it refills the available columns and calls
' EnableDisable, which recomputes every button state from item counts. Grouping stages fields from
' lstFieldGroupList into lstGroupList, then btnCreateGroup_Click turns them into a PivotGridGroup
' and refreshes cboRemoveGroup. listcontains and removeFromList match fields by FieldName and
' GroupInterval.
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Data.PivotGrid
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraCharts
Imports System.Security.Cryptography
Imports DevExpress.Data.Filtering
Imports DevExpress.Data
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid.Localization
Imports DevExpress.XtraCharts.Localization
Imports DevExpress.Utils
Imports DevExpress.Data.Filtering.Helpers
Imports DevExpress.XtraBars


Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Removes one field from every combo and list that may hold it. Each combo that loses the
    ''' field selects its first remaining item, or is cleared to index -1 when empty, so none is
    ''' left pointing at a removed field. Some combos also switch their action button here; the rest
    ''' wait for EnableDisable, which btnRemovefromCube_Click calls afterwards.
    ''' </summary>
    Private Sub RemoveFieldFromCombos(ByVal remItem As DevExpress.XtraPivotGrid.PivotGridField)
        Try
            ' Both branches of this test take the same steps, so the style combo loses the field
            ' whatever its unbound name or summary type.
            If remItem.UnboundFieldName = "" And remItem.SummaryType <> PivotSummaryType.Custom Then
                If cboStyleCondition.Properties.Items.Contains(remItem) = True Then
                    cboStyleCondition.Properties.Items.Remove(remItem)
                    ' When items remain, the first is selected and the button stays usable; when
                    ' none remain, the empty combo gets index -1 and its button is disabled so it
                    ' cannot run without a field.
                    If cboStyleCondition.Properties.Items.Count > 0 Then
                        cboStyleCondition.SelectedIndex = 0
                        btnStyleConditions.Enabled = True
                    Else
                        cboStyleCondition.Properties.Items.Clear()
                        cboStyleCondition.SelectedIndex = -1
                        btnStyleConditions.Enabled = False
                    End If
                End If
            Else
                If cboStyleCondition.Properties.Items.Contains(remItem) = True Then
                    cboStyleCondition.Properties.Items.Remove(remItem)
                    If cboStyleCondition.Properties.Items.Count > 0 Then
                        cboStyleCondition.SelectedIndex = 0
                        btnStyleConditions.Enabled = True
                    Else
                        cboStyleCondition.Properties.Items.Clear()
                        cboStyleCondition.SelectedIndex = -1
                        btnStyleConditions.Enabled = False
                    End If
                End If
            End If

            ' The date-field combo drives interval grouping, so btnIntervalGrouping follows
            ' whether any date field is left.
            If cboDateField.Properties.Items.Contains(remItem) = True Then
                cboDateField.Properties.Items.Remove(remItem)
                If cboDateField.Properties.Items.Count > 0 Then
                    cboDateField.SelectedIndex = 0
                    btnIntervalGrouping.Enabled = True
                Else
                    cboDateField.Properties.Items.Clear()
                    cboDateField.SelectedIndex = -1
                    btnIntervalGrouping.Enabled = False
                End If
            End If

            ' As with the style combo, both branches remove the field from the display-format
            ' combo the same way.
            If remItem.UnboundFieldName = "" And remItem.SummaryType <> PivotSummaryType.Custom Then
                If cboDisplayFmtField.Properties.Items.Contains(remItem) = True Then
                    cboDisplayFmtField.Properties.Items.Remove(remItem)
                    If cboDisplayFmtField.Properties.Items.Count > 0 Then
                        cboDisplayFmtField.SelectedIndex = 0
                        btnDisplayFormat.Enabled = True
                    Else
                        cboDisplayFmtField.Properties.Items.Clear()
                        cboDisplayFmtField.SelectedIndex = -1
                        btnDisplayFormat.Enabled = False
                    End If

                End If
            Else
                If cboDisplayFmtField.Properties.Items.Contains(remItem) = True Then
                    cboDisplayFmtField.Properties.Items.Remove(remItem)
                    If cboDisplayFmtField.Properties.Items.Count > 0 Then
                        cboDisplayFmtField.SelectedIndex = 0
                        btnDisplayFormat.Enabled = True
                    Else
                        cboDisplayFmtField.Properties.Items.Clear()
                        cboDisplayFmtField.SelectedIndex = -1
                        btnDisplayFormat.Enabled = False
                    End If

                End If
            End If

            ' The sort, total, variation and top-value combos switch no button here; EnableDisable
            ' sets those buttons from their counts later.
            If cboFieldSortFor.Properties.Items.Contains(remItem) = True Then
                cboFieldSortFor.Properties.Items.Remove(remItem)
                If cboFieldSortFor.Properties.Items.Count > 0 Then
                    cboFieldSortFor.SelectedIndex = 0
                Else
                    cboFieldSortFor.Properties.Items.Clear()
                    cboFieldSortFor.SelectedIndex = -1
                End If
            End If

            If cboFieldSortBy.Properties.Items.Contains(remItem) = True Then
                cboFieldSortBy.Properties.Items.Remove(remItem)
                If cboFieldSortBy.Properties.Items.Count > 0 Then
                    cboFieldSortBy.SelectedIndex = 0
                Else
                    cboFieldSortBy.Properties.Items.Clear()
                    cboFieldSortBy.SelectedIndex = -1
                End If
            End If

            If cboField.Properties.Items.Contains(remItem) = True Then
                cboField.Properties.Items.Remove(remItem)
                If cboField.Properties.Items.Count > 0 Then
                    cboField.SelectedIndex = 0
                Else
                    cboField.Properties.Items.Clear()
                    cboField.SelectedIndex = -1
                End If
            End If

            If cboFieldMultipalTotal.Properties.Items.Contains(remItem) = True Then
                cboFieldMultipalTotal.Properties.Items.Remove(remItem)
                If cboFieldMultipalTotal.Properties.Items.Count > 0 Then
                    cboFieldMultipalTotal.SelectedIndex = 0
                Else
                    cboFieldMultipalTotal.Properties.Items.Clear()
                    cboFieldMultipalTotal.SelectedIndex = -1
                End If
            End If

            ' The outer count test only skips the lookup when the combo is already empty.
            If cboFieldHideMultipal.Properties.Items.Count > 0 Then
                If cboFieldHideMultipal.Properties.Items.Contains(remItem) = True Then
                    cboFieldHideMultipal.Properties.Items.Remove(remItem)
                    If cboFieldHideMultipal.Properties.Items.Count > 0 Then
                        cboFieldHideMultipal.SelectedIndex = 0
                    Else
                        cboFieldHideMultipal.Properties.Items.Clear()
                        cboFieldHideMultipal.SelectedIndex = -1
                    End If
                End If
            End If

            If cboFieldForSummaryVariation.Properties.Items.Contains(remItem) = True Then
                cboFieldForSummaryVariation.Properties.Items.Remove(remItem)
                If cboFieldForSummaryVariation.Properties.Items.Count > 0 Then
                    cboFieldForSummaryVariation.SelectedIndex = 0
                Else
                    cboFieldForSummaryVariation.Properties.Items.Clear()
                    cboFieldForSummaryVariation.SelectedIndex = -1
                End If
            End If

            If cboValueforthefield.Properties.Items.Contains(remItem) = True Then
                cboValueforthefield.Properties.Items.Remove(remItem)
                If cboValueforthefield.Properties.Items.Count > 0 Then
                    cboValueforthefield.SelectedIndex = 0
                Else
                    cboValueforthefield.Properties.Items.Clear()
                    cboValueforthefield.SelectedIndex = -1
                End If
            End If

            If cboBasedOn.Properties.Items.Contains(remItem) = True Then
                cboBasedOn.Properties.Items.Remove(remItem)
                If cboBasedOn.Properties.Items.Count > 0 Then
                    cboBasedOn.SelectedIndex = 0
                Else
                    cboBasedOn.Properties.Items.Clear()
                    cboBasedOn.SelectedIndex = -1
                End If
            End If

            'Remove from Field group list

            If listcontains(remItem, lstFieldGroupList) Then
                ' The field is dropped from the candidate list for new groups; once that list is
                ' empty there is nothing to group.
                removeFromList(remItem, lstFieldGroupList)
                If lstFieldGroupList.Items.Count = 0 Then
                    btnCreateGroup.Enabled = False
                End If
            End If

            'Remove from Group list

            If listcontains(remItem, lstGroupList) Then
                ' The field is also dropped from the staged list of fields waiting to become a
                ' group.
                removeFromList(remItem, lstGroupList)
            End If
        Catch ex As Exception
            ' Errors go to the caller, which in btnRemovefromCube_Click reports them in a message
            ' box.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the list has an item with the same FieldName and GroupInterval. Only the
    ''' first item with a matching name is checked: if its interval differs the result is False,
    ''' even if a later item would match. For example, with OrderDate by Year listed before
    ''' OrderDate by Month, asking for OrderDate by Month returns False.
    ''' </summary>
    Private Function listcontains(ByVal field1 As DevExpress.XtraPivotGrid.PivotGridField, ByVal lstcontrol As DevExpress.XtraEditors.ListBoxControl) As Boolean
        Dim i As Integer
        Dim f As PivotGridField
        For i = 0 To lstcontrol.Items.Count - 1
            ' Every list item must be a PivotGridField, or this assignment fails.
            f = lstcontrol.GetItem(i)
            If f.FieldName = field1.FieldName Then
                If f.GroupInterval <> field1.GroupInterval Then
                    Return False
                End If
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Uses the same first-name-match rule as listcontains, so it removes at most one item, and
    ''' only when that first same-named item also has the same GroupInterval.
    ''' </summary>
    Private Sub removeFromList(ByVal field1 As DevExpress.XtraPivotGrid.PivotGridField, ByVal lstcontrol As DevExpress.XtraEditors.ListBoxControl)
        Try
            Dim i As Integer
            Dim f As PivotGridField
            For i = 0 To lstcontrol.Items.Count - 1
                f = lstcontrol.GetItem(i)
                If f.FieldName = field1.FieldName Then
                    If f.GroupInterval <> field1.GroupInterval Then
                        Exit Sub
                    End If
                    ' Leaving right after the removal keeps the loop from reading past the
                    ' shortened item count.
                    lstcontrol.Items.Remove(f)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The button follows whether the combo has any items, not whether one is selected.
    ''' </summary>
    Private Sub cboAvailableFields1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAvailableFields1.SelectedIndexChanged
        If cboAvailableFields1.Properties.Items.Count > 0 Then
            btnRemovefromCube.Enabled = True
        Else
            btnRemovefromCube.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Removes the selected field from the cube and resyncs every dependent control. Error messages
    ''' are shown from the catch below, so a failure partway leaves earlier steps done.
    ''' </summary>
    Private Sub btnRemovefromCube_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemovefromCube.Click
        Try
            Dim fieldName As New PivotGridField
            Dim fieldName1 As New PivotGridField
            fieldName = cboAvailableFields1.EditValue
            ' With nothing selected the click does nothing.
            If fieldName Is Nothing Then Exit Sub
            Dim cnt As Integer = 0
            ' A field inside a pivot group is refused; the group must be removed first.
            If Not PivotGridControl1.Groups.GetGroupByField(fieldName) Is Nothing Then
                MsgBox("Access Denied. This column is used in Groups. Remove group first")
                Exit Sub
            End If
            ' When showCustomization is set, the customization window is destroyed before the
            ' Fields collection changes.
            If showCustomization = True Then
                PivotGridControl1.DestroyCustomization()
            End If
            Dim txtfld As String
            Dim indx As Integer
            ' Each percentage combo item stores its field as the value, so the loop walks those
            ' fields.
            For Each f As PivotGridField In cboPercetage.Properties.Items.Cast(Of ImageComboBoxItem).Select(Function(c) c.Value)

                ' The base caption is the text before the first "(". For a field captioned
                ' "Sales(%)" the base is "Sales", and "Sales" & "(%)" matches the caption, so
                ' removal is refused. For "Sales (Net)(%)" the base is "Sales ", giving "Sales
                ' (%)", which does not match.
                indx = f.Caption.IndexOf("(")
                If indx < 0 Then
                    txtfld = f.Caption
                Else
                    txtfld = Microsoft.VisualBasic.Left(f.Caption, indx)
                End If

                If f.FieldName = fieldName.FieldName And f.Caption = txtfld & "(%)" Then
                    MsgBox("Percentage column of this field is exist. Remove percentage first.")
                    Exit Sub
                End If
            Next
            ' The field leaves the grid only if the grid still holds it; the combo removal below
            ' runs either way.
            If PivotGridControl1.Fields.Contains(fieldName) = True Then
                PivotGridControl1.Fields.Remove(fieldName)
            End If
            cboAvailableFields1.Properties.Items.Remove(fieldName)
            ' The report-column table is updated only when AppRptType is empty.
            If AppRptType = "" Then
                ' The row is found by RptColId, taken from the field's Name through CInt, so a
                ' non-numeric Name throws and the catch reports it. Single quotes in the field
                ' name are doubled so the filter expression still parses.
                Dim dr() As DataRow = dsRpt.Tables(tboRptCol).Select("RptColId = " & CInt(fieldName.Name) & " and fieldname='" & fieldName.FieldName.Replace("'", "''") & "'")
                If dr.Length = 0 Then
                    ' When no row matches on fieldname, the same id is tried against colName.
                    dr = dsRpt.Tables(tboRptCol).Select("RptColId = " & CInt(fieldName.Name) & " and colName='" & fieldName.FieldName.Replace("'", "''") & "'")
                End If
                If dr.Length > 0 Then
                    dr(0)("IsPivot") = 1
                    dr(0)("PivotArea") = 0
                    ' For rows whose IsDefault is False, the column named in ColName is also
                    ' dropped from the first level-data table, if that table has it.
                    If dr(0)("IsDefault") = False Then
                        If dsleveldata.Tables(0).Columns.Contains(dr(0)("ColName")) Then
                            dsleveldata.Tables(0).Columns.Remove(dr(0)("ColName"))
                        End If
                    End If

                End If

            End If
            ' RemoveFieldFromCombos reads UnboundFieldName in its branch tests, so it is cleared
            ' on the field first.
            fieldName.UnboundFieldName = ""
            RemoveFieldFromCombos(fieldName)
            ' With no fields left, both this combo and the group-removal combo are set to no
            ' selection.
            If cboAvailableFields1.Properties.Items.Count = 0 Then
                cboAvailableFields1.SelectedIndex = -1
                cboRemoveGroup.SelectedIndex = -1
            End If
            cboFormulaList.Refresh()
            Try
                ' The formula combo holds captions, so the field is matched by caption; any error
                ' here is ignored so the removal can go on.
                If cboFormulaList.Properties.Items.Contains(fieldName.Caption) = True Then
                    cboFormulaList.Properties.Items.Remove(fieldName.Caption)
                End If
            Catch ex As Exception

            End Try

            cboFormulaList.SelectedIndex = 0
            ' The available-fields combo is emptied so FillAvailableColumns starts from an empty
            ' list.
            cboAvailableFields.Properties.Items.Clear()
            FillAvailableColumns()

            ' Reselects the first remaining field and keeps the remove button in step with the
            ' count, as the SelectedIndexChanged handler does.
            If cboAvailableFields1.Properties.Items.Count > 0 Then
                cboAvailableFields1.SelectedIndex = 0
                btnRemovefromCube.Enabled = True
            Else
                btnRemovefromCube.Enabled = False
            End If

            ' All other buttons are recomputed from the combos just changed.
            EnableDisable()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#Region " Enable/Disable Buttons "
    ''' <summary>
    ''' Sets each action button from its source control: most are enabled when their combo has at
    ''' least one item. Sort by summary and show top need both of their combos non-empty, create
    ''' group needs at least two staged fields, and the formula button needs non-blank text. Errors
    ''' are shown with their stack trace under the EnableDisable title.
    ''' </summary>
    Private Sub EnableDisable()
        Try
            If Trim(txtbtnFormula.Text).Length > 0 Then
                btnFormula.Enabled = True
            Else
                btnFormula.Enabled = False
            End If
            If cboStyleCondition.Properties.Items.Count > 0 Then
                btnStyleConditions.Enabled = True
            Else
                btnStyleConditions.Enabled = False
            End If

            If cboDateField.Properties.Items.Count > 0 Then
                btnIntervalGrouping.Enabled = True
            Else
                btnIntervalGrouping.Enabled = False
            End If
            If lstGroupList.Items.Count > 1 Then
                btnCreateGroup.Enabled = True
            Else
                btnCreateGroup.Enabled = False
            End If
            If cboRemoveGroup.Properties.Items.Count > 0 Then
                btnRemoveGroup.Enabled = True
            Else
                btnRemoveGroup.Enabled = False
            End If

            If cboFieldSortFor.Properties.Items.Count = 0 Or cboFieldSortBy.Properties.Items.Count = 0 Then
                btnSortbySummary.Enabled = False
            Else
                btnSortbySummary.Enabled = True
            End If
            If cboFieldForSummaryVariation.Properties.Items.Count = 0 Then
                btnSummaryVariationType.Enabled = False
            Else
                btnSummaryVariationType.Enabled = True
            End If
            If cboField.Properties.Items.Count = 0 Then
                btnSubmit.Enabled = False
            Else
                btnSubmit.Enabled = True
            End If

            If cboDisplayFmtField.Properties.Items.Count = 0 Then
                btnDisplayFormat.Enabled = False
            Else
                btnDisplayFormat.Enabled = True
            End If
            If cboFieldMultipalTotal.Properties.Items.Count = 0 Then
                btnMultipalTotal.Enabled = False
            Else
                btnMultipalTotal.Enabled = True
            End If
            If cboFieldHideMultipal.Properties.Items.Count = 0 Then
                btnHideMultipalTotal.Enabled = False
            Else
                btnHideMultipalTotal.Enabled = True
            End If

            If cboValueforthefield.Properties.Items.Count = 0 Or cboBasedOn.Properties.Items.Count = 0 Then
                btnShowTop.Enabled = False
            Else
                btnShowTop.Enabled = True
            End If
            If cboAvailableFields.Properties.Items.Count = 0 Then
                btnAddToCube.Enabled = False
            Else
                btnAddToCube.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, , "EnableDisable")
        End Try


    End Sub
#End Region

    ''' <summary>
    ''' Copies each selected candidate field into the staged group list, skipping fields
    ''' listcontains already finds there, then allows group creation once two or more are staged.
    ''' </summary>
    Private Sub btnAddToList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToList.Click
        Try
            Dim i As Integer
            Dim f As PivotGridField
            For i = 0 To lstFieldGroupList.SelectedIndices.Count - 1
                f = lstFieldGroupList.GetItem(lstFieldGroupList.SelectedIndices(i))
                If Not listcontains(f, lstGroupList) Then
                    lstGroupList.Items.Add(f)
                End If
            Next
            If lstGroupList.Items.Count > 1 Then
                btnCreateGroup.Enabled = True
            Else
                btnCreateGroup.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The selected fields are gathered first and removed afterwards, because removing inside the
    ''' first loop would shift the remaining SelectedIndices. The array has 101 slots, indices 0 to
    ''' 100; unused slots stay Nothing and are skipped.
    ''' </summary>
    Private Sub btnRemoveFromList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveFromList.Click
        Try
            Dim f(100) As PivotGridField
            Dim i As Integer
            Dim pgf As PivotGridField
            For i = 0 To lstGroupList.SelectedIndices.Count - 1
                pgf = lstGroupList.GetItem(lstGroupList.SelectedIndices(i))
                f(i) = pgf
            Next
            For Each pgf In f
                If Not pgf Is Nothing Then lstGroupList.Items.Remove(pgf)
            Next
            ' The create button again needs at least two staged fields.
            If lstGroupList.Items.Count > 1 Then
                btnCreateGroup.Enabled = True
            Else
                btnCreateGroup.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one PivotGridGroup from every staged field, adds it to the grid, rebuilds
    ''' cboRemoveGroup from all grid groups and takes the grouped fields out of the candidate list.
    ''' </summary>
    Private Sub btnCreateGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateGroup.Click
        Try
            Dim pivotgrpfields As PivotGridField
            Dim pivotgrp As PivotGridGroup
            Dim pf As PivotGridField
            Dim i As Integer
            Dim j As Integer
            Dim pvgrp As PivotGridGroup


            If lstGroupList.Items.Count = 0 Then Exit Sub
            pivotgrp = New PivotGridGroup
            ' With no groups listed in cboRemoveGroup, the grid's groups are cleared first so the
            ' grid and the combo agree.
            If cboRemoveGroup.Properties.Items.Count = 0 Then
                PivotGridControl1.Groups.Clear()
            End If

            For i = 0 To lstGroupList.Items.Count - 1
                ' A single staged field is refused on the first pass, before anything is added to
                ' the new group.
                If lstGroupList.Items.Count = 1 Then
                    XtraMessageBox.Show("There must be more than two columns for group", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                pf = lstGroupList.GetItem(i)
                ' Any staged field that already belongs to a group stops the whole creation; the
                ' staged list is kept so the user can change it.
                If Not pf.Group Is Nothing Then
                    XtraMessageBox.Show("Group for field " & pf.Caption & " is already present", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                pivotgrp.Fields.Add(pf)
            Next


            If PivotGridControl1.Groups.Contains(pivotgrp) = False Then
                PivotGridControl1.Groups.Add(pivotgrp)
                cboRemoveGroup.Properties.Items.Clear()
                cboRemoveGroup.Refresh()
                ' The combo is rebuilt from every group on the grid, showing each group's text
                ' with the group as value and image index -1. The selection is reset on every
                ' pass, so the first group ends up selected.
                For j = 0 To PivotGridControl1.Groups.Count - 1
                    pvgrp = New PivotGridGroup
                    pvgrp = PivotGridControl1.Groups.Item(j)
                    cboRemoveGroup.Properties.Items.Add(New ImageComboBoxItem(pvgrp.ToString, pvgrp, -1))
                    cboRemoveGroup.SelectedIndex = 0
                Next

                ' Grouped fields leave the candidate list so they cannot be staged for another
                ' group.
                For j = 0 To pivotgrp.Fields.Count - 1
                    pivotgrpfields = pivotgrp.Fields.Item(j)
                    If lstFieldGroupList.Items.Contains(pivotgrpfields) Then
                        lstFieldGroupList.Items.Remove(pivotgrpfields)
                    End If
                Next
            Else
                XtraMessageBox.Show("This group is already created", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' The staged list is emptied in both branches, so the check below always disables
            ' btnCreateGroup after this point.
            lstGroupList.Items.Clear()

            If lstGroupList.Items.Count > 1 Then
                btnCreateGroup.Enabled = True
            Else
                btnCreateGroup.Enabled = False
            End If
        Catch ex As Exception
            ' Errors are shown to the user; a group added before the error stays on the grid.
            MessageBox.Show(ex.Message)
        End Try

    End Sub


End Class
