' Event handlers on the main form that remove pivot field groups, open a conditional-formatting
' dialog, add or remove a derived percentage column, and show a field's summary type. The combo
' boxes hold PivotGridField or PivotGridGroup objects as their values, and the handlers read
' EditValue to find the object to act on. The add and remove percentage handlers keep four things
' in step: the grid's Fields, the cboPercetage items, the pipe-separated str_FldPer string, and
' the IsPercentage flag in the RptColumn table of dsRpt. Each event handler catches exceptions and
' shows the message in a message box.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Data.PivotGrid

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Group/Ungroup"

    ''' <summary>
    ''' The remove button is enabled only while the combo holds at least one group; an empty list
    ''' disables it.
    ''' </summary>
    Private Sub cboRemoveGroup_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRemoveGroup.TextChanged
        Try
            If cboRemoveGroup.Properties.Items.Count > 0 Then
                btnRemoveGroup.Enabled = True
            Else
                btnRemoveGroup.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnRemoveGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveGroup.Click
        Try
            Dim selGroup As New PivotGridGroup

            'get group from combobox
            selGroup = cboRemoveGroup.EditValue
            ' Nothing selected means nothing to remove.
            If selGroup Is Nothing Then Exit Sub

            ' remove selected group item
            PivotGridControl1.Groups.Remove(selGroup)
            PivotGridControl1.Refresh()
            cboRemoveGroup.Properties.Items.Remove(selGroup)
            cboRemoveGroup.SelectedIndex = 0

            ' After the group is removed, its fields are offered again in lstFieldGroupList so
            ' they can be regrouped. Fields already listed and fields in the filter area are
            ' skipped. When no groups remain, every other field is added. Otherwise a field is
            ' added if at least one remaining group does not contain it. For example, with one
            ' group {Region}, every non-filter field except Region is added.
            Dim i As Integer = 0
            Dim pvtfield As PivotGridField
            For Each pvtfield In PivotGridControl1.Fields
                If Not (Me.lstFieldGroupList.Items.Contains(pvtfield)) Then
                    If Not (pvtfield.Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea) Then
                        If PivotGridControl1.Groups.Count = 0 Then
                            If Not (lstFieldGroupList.Items.Contains(pvtfield)) Then
                                lstFieldGroupList.Items.Add(pvtfield)
                            End If
                        Else
                            For i = 0 To PivotGridControl1.Groups.Count - 1
                                Dim g As New PivotGridGroup
                                g = PivotGridControl1.Groups(i)
                                If Not (g.Fields.Contains(pvtfield)) Then
                                    If Not (lstFieldGroupList.Items.Contains(pvtfield)) Then

                                        lstFieldGroupList.Items.Add(pvtfield)
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

#Region "Conditional Formatting"

    ''' <summary>
    ''' Enables the style button when there are fields to choose from, then sets the two percentage
    ''' buttons by whether a percentage field for the selected field already exists.
    ''' </summary>
    Private Sub cboStyleCondition_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStyleCondition.TextChanged
        Try
            If cboStyleCondition.Properties.Items.Count > 0 Then
                btnStyleConditions.Enabled = True
            Else
                btnStyleConditions.Enabled = False
            End If

            Dim pvt As New PivotGridField
            Dim pvtItems As New PivotGridField
            pvt = cboStyleCondition.EditValue
            ' With no field selected, only the remove button is changed; the add button keeps its
            ' current state.
            If pvt Is Nothing Then
                btnRemovePercentage.Enabled = False
                Exit Sub
            End If

            For Each pvtItems In cboPercetage.Properties.Items.Cast(Of ImageComboBoxItem).Select(Function(c) c.Value)
                ' A match needs the same FieldName and a caption equal to the field's caption plus
                ' "(%)". For example, a field captioned "Sales" matches a percentage field
                ' "Sales(%)".
                If pvtItems.FieldName = pvt.FieldName And pvtItems.Caption = pvt.Caption + "(%)" Then          'Withot % Column then enable and with % column then Disable control

                    btnRemovePercentage.Enabled = True
                    btnPercentageColumn.Enabled = False
                    Exit Sub
                End If
            Next
            btnRemovePercentage.Enabled = False
            btnPercentageColumn.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnStyleConditions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStyleConditions.Click
        Try
            Dim pvtfld As PivotGridField = cboStyleCondition.EditValue
            If pvtfld Is Nothing Then Exit Sub
            ' The field must belong to this grid and be visible before the dialog opens.
            If PivotGridControl1.Fields.Contains(pvtfld) Then
                If Not pvtfld.Visible Then
                    XtraMessageBox.Show("This function is not applicable for Hidden field", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Exit Sub
                End If
                Dim frmConditionStyle As frmStyleConditions
                ' When AppRptType is set, the dialog gets the TextViewer table of dsRpt as its
                ' data; otherwise it gets the first table of dsleveldata. Either way it opens just
                ' below the button, at the button's bottom-left corner mapped to screen
                ' coordinates.
                If AppRptType <> "" Then
                    frmConditionStyle = New frmStyleConditions(PointToScreen(New Point(btnStyleConditions.Left, btnStyleConditions.Top + btnStyleConditions.Height)), pvtfld, dsRpt.Tables("TextViewer"), PivotGridControl1)
                Else
                    frmConditionStyle = New frmStyleConditions(PointToScreen(New Point(btnStyleConditions.Left, btnStyleConditions.Top + btnStyleConditions.Height)), pvtfld, dsleveldata.Tables(0), PivotGridControl1)
                End If
                frmConditionStyle.ShowDialog()

                ' After the modal dialog closes, the info list is rebuilt so it shows the
                ' conditions as they now stand.
                ShowStyleInfo()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds lstfilterinfo with one line per format condition, in the same order. Item i
    ''' therefore matches condition i, and that is what lets each item take its condition's back
    ''' colour. Exceptions are rethrown to the caller, which reports them.
    ''' </summary>
    Private Sub ShowStyleInfo()
        Try
            Dim str_msg As String
            lstfilterinfo.Items.Clear()
            lstfilterinfo.Refresh()
            For i As Integer = 0 To PivotGridControl1.FormatConditions.Count - 1
                str_msg = "Filter For " + PivotGridControl1.FormatConditions(i).Field.Caption + "  " + New DemoFormatCondition(PivotGridControl1.FormatConditions(i)).ToString()
                lstfilterinfo.Items.Add(str_msg)
                lstfilterinfo.Items(i).BackColor = PivotGridControl1.FormatConditions(i).Appearance.BackColor
            Next
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    Private Sub btnPercentageColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPercentageColumn.Click
        Try
            Dim pvtField As PivotGridField
            Dim pvtfldPer As PivotGridField
            pvtField = cboStyleCondition.EditValue
            If pvtField Is Nothing Then Exit Sub
            If Not pvtField.Visible Then
                XtraMessageBox.Show("This function is not applicable for Hidden field", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If
            ' An unbound field with a custom summary is rejected.
            If pvtField.UnboundFieldName <> "" And pvtField.SummaryType = PivotSummaryType.Custom Then
                XtraMessageBox.Show("This function is not applicable for Formula field on Pivot", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            ' The new field is bound to the same source column as the selected field.
            pvtfldPer = New PivotGridField
            pvtfldPer.FieldName = pvtField.FieldName      'Active Field Data

            ''''Remove % if % is already there


            Dim bolPer As Integer = pvtField.Caption.IndexOf("(")
            ' The base name is the caption up to its first "(". For example, "Sales(%)" gives
            ' "Sales", and a caption with no "(" is used whole. This keeps a second click from
            ' producing "Sales(%)(%)".
            Dim str_filedName As String
            If bolPer < 0 Then
                str_filedName = pvtField.Caption
            Else
                str_filedName = Strings.Left(pvtField.Caption, bolPer)
            End If

            pvtfldPer.Caption = str_filedName & "(%)"            'Active Field Data
            pvtfldPer.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea ' Actgive Field Area
            pvtfldPer.Tag = "N"
            ' The new field takes the selected field's area index in the data area.
            pvtfldPer.AreaIndex = pvtField.AreaIndex 'Active FielDRea Index
            pvtfldPer.CellFormat.FormatType = pvtField.CellFormat.FormatType
            pvtfldPer.Name = 0


            ' The field is added only if no grid field has both the same caption and the same
            ' FieldName. The combo and str_FldPer are updated only in that case, so repeated
            ' clicks add no duplicates.
            If isPivotContains(Me.PivotGridControl1, pvtfldPer) = False Then
                PivotGridControl1.Fields.Add(pvtfldPer)
                cboPercetage.Properties.Items.Add(New ImageComboBoxItem(pvtfldPer.ToString(), pvtfldPer, -1))
                PivotGridControl1.Refresh()

                ' str_FldPer grows as a pipe-joined list of base names. For example, "" becomes
                ' "Sales", then "Sales|Qty".
                If str_FldPer = "" Then
                    str_FldPer = str_filedName
                Else
                    str_FldPer = str_FldPer & "|" & str_filedName
                End If
            End If

            Dim iRow As Integer
            ' Flags the first RptColumn row whose ColCaption equals the selected field's full
            ' caption. AcceptChanges then commits the edit so the row is no longer marked as
            ' modified.
            For iRow = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
                If dsRpt.Tables("RptColumn").Rows(iRow).Item("ColCaption") = pvtField.Caption Then
                    dsRpt.Tables("RptColumn").Rows(iRow).Item("IsPercentage") = True
                    Exit For
                End If
            Next
            dsRpt.Tables("RptColumn").AcceptChanges()

            btnRemovePercentage.Enabled = True
            btnPercentageColumn.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Matches by value, not by reference: any grid field with equal Caption and FieldName counts
    ''' as present.
    ''' </summary>
    Private Function isPivotContains(ByVal pivotGrid As PivotGridControl, ByVal fld As PivotGridField) As Boolean
        For Each fld_o As PivotGridField In pivotGrid.Fields
            If fld_o.Caption = fld.Caption And fld_o.FieldName = fld.FieldName Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub btnRemovePercentage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemovePercentage.Click
        Try
            Dim str_ResultF As String
            Dim pvtField As PivotGridField = cboStyleCondition.EditValue
            If pvtField Is Nothing Then Exit Sub

            Dim pvtfieldper As PivotGridField
            ' Looks for the percentage field paired with the selected field, using the same
            ' base-name rule as the add handler.
            For Each pvtfieldper In Me.cboPercetage.Properties.Items.Cast(Of ImageComboBoxItem).Select(Function(c) c.Value)

                Dim intpos As Integer = pvtField.Caption.IndexOf("(")
                Dim str_filedName As String
                If intpos < 0 Then
                    str_filedName = pvtField.Caption
                Else
                    str_filedName = Strings.Left(pvtField.Caption, intpos)
                End If

                If pvtfieldper.FieldName = pvtField.FieldName And pvtfieldper.Caption = str_filedName + "(%)" Then
                    ' The item is removed during the For Each, and the Exit For below ends the
                    ' loop straight after, so enumeration does not continue over the changed list.
                    cboPercetage.Properties.Items.Remove(pvtfieldper)
                    ' The field is removed from the grid only if it is still there.
                    If PivotGridControl1.Fields.Contains(pvtfieldper) Then
                        PivotGridControl1.Fields.Remove(pvtfieldper)
                    End If

                    PivotGridControl1.Refresh()

                    '''FOR String
                    str_ResultF = ""
                    ' Rebuilds str_FldPer without any entry equal to the base name. For example,
                    ' "Sales|Qty" with "Sales" removed becomes "Qty", and removing the only entry
                    ' leaves "".
                    For i As Integer = 0 To str_FldPer.Split("|"c).Length - 1
                        If str_FldPer.Split("|"c)(i) = str_filedName Then
                        Else
                            If str_ResultF = "" Then
                                str_ResultF = str_FldPer.Split("|"c)(i)
                            Else
                                str_ResultF = str_ResultF & "|" & str_FldPer.Split("|"c)(i)
                            End If
                        End If
                    Next
                    str_FldPer = ""
                    str_FldPer = str_ResultF
                    Exit For
                End If
            Next

            Dim iRow As Integer
            ' The IsPercentage flag is cleared even when no matching percentage field was found in
            ' the combo.
            For iRow = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
                If dsRpt.Tables("RptColumn").Rows(iRow).Item("ColCaption") = pvtField.Caption Then
                    dsRpt.Tables("RptColumn").Rows(iRow).Item("IsPercentage") = False
                    Exit For
                End If
            Next
            dsRpt.Tables("RptColumn").AcceptChanges()
            btnRemovePercentage.Enabled = False
            btnPercentageColumn.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#End Region

#Region "Summary"

    ''' <summary>
    ''' Submit is disabled when there are no fields. Otherwise cboSummaryType is set to the selected
    ''' field's current summary type.
    ''' </summary>
    Private Sub cboField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboField.SelectedIndexChanged
        Try
            If cboField.Properties.Items.Count = 0 Then
                btnSubmit.Enabled = False
            Else
                btnSubmit.Enabled = True
                If cboField.EditValue IsNot Nothing Then
                    Dim pivotField As PivotGridField = cboField.EditValue
                    Me.cboSummaryType.SelectedItem = pivotField.SummaryType
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

End Class
