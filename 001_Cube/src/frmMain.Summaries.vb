' Lets the user change how pivot grid data fields are summarized. It picks a summary function per
' field, attaches a fixed set of custom totals (Average, Sum, Max, Min, Count) to a field or
' clears them, adds a companion data field that shows a summary variation, and loads the "show
' top" controls from the selected field. Each button handler reads its field from an image combo
' box whose item values are PivotGridField objects and refuses hidden fields. Most handlers then
' record the choice in the "RptColumn" row of dsRpt whose ColCaption matches and call
' AcceptChanges. The SelectedIndexChanged handlers enable each button only while its combo box has
' items.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors
Imports DevExpress.Data.PivotGrid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Measures"
    ''' <summary>
    ''' if this button clicked then it will be applied the item selected into the combo box
    ''' </summary>
    Private Sub btnSubmit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSubmit.Click
        Try

            ' When EditValue is not a PivotGridField, field becomes Nothing and the handler stops
            ' at the next check.
            Dim field As PivotGridField = IIf(TypeOf cboField.EditValue Is PivotGridField, CType(cboField.EditValue, PivotGridField), Nothing)
            Dim nCounter As Integer = 0
            If field Is Nothing Then Exit Sub

            If Not field.Visible Then
                XtraMessageBox.Show("This function is not applicable for Hidden field", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Captions may carry a "(Type)" suffix from SetFieldCaption, and cutting at the first
            ' "(" recovers the base caption. For example, "Qty(Average)" gives "Qty", while "Qty"
            ' with no "(" is kept whole. A base caption that itself contains "(" is also cut at
            ' that point.
            Dim nIndex As Integer = field.Caption.IndexOf("(")
            Dim caption As String

            If nIndex < 0 Then
                caption = field.Caption
            Else
                caption = Strings.Left(field.Caption, nIndex)

            End If

            ' "Default" resets the field to a bare caption and Sum, then returns, so no RptColumn
            ' row is updated for this choice.
            If cboSummaryType.EditValue.ToString = "Default" Then

                field.Caption = caption
                field.SummaryType = PivotSummaryType.Sum
                Try
                    If field.SummaryType = PivotSummaryType.Count Then
                        field.CellFormat.FormatString = field.ValueFormat.FormatString
                    Else
                    End If

                Catch ex As Exception

                End Try
                Exit Sub
            End If

            ' Every other choice is the integer value of a PivotSummaryType held as the combo's
            ' EditValue.
            Dim _PivotSummaryType As PivotSummaryType = CInt(cboSummaryType.EditValue)

            ' StdDevp and Var need grouped data: at least one field listed in cboField must share
            ' the field's area and have a higher AreaIndex. For example, a row field at AreaIndex
            ' 1 with another row field at 2 gives nCounter 1 and passes, while the last row field
            ' keeps nCounter 0 and gets the message.
            If _PivotSummaryType = PivotSummaryType.StdDevp Or _PivotSummaryType = PivotSummaryType.Var Then

                For Each f As PivotGridField In cboField.Properties.Items.Cast(Of ImageComboBoxItem).Select(Function(c) c.Value)

                    If f.Area = field.Area Then

                        If f.AreaIndex > field.AreaIndex Then

                            nCounter += 1

                        End If

                    End If

                Next


                If nCounter = 0 Then

                    XtraMessageBox.Show(String.Concat("Function ", _PivotSummaryType.ToString, " is not applicable for nongrouped data"), "Cube", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            ' Choosing the type already in use only shows a notice; execution continues and the
            ' same type is set again.
            If field.SummaryType = CInt(cboSummaryType.EditValue) Then
                MsgBox("This feature is already applied")
            End If

            ' Unformatted cells switch to numeric formatting here, before the DateTime checks, so
            ' the switch stays even when a check below refuses the type.
            If field.CellFormat.FormatType = FormatType.None Then

                field.CellFormat.FormatType = FormatType.Numeric

            End If

            ' For DateTime fields Sum, Average, StdDev, StdDevp, Var and Varp end the handler;
            ' Count, Max, Min and other types fall through.
            If field.DataType.FullName = "System.DateTime" Or field.DataType.FullName = "System.DateTime" Then

                If _PivotSummaryType = PivotSummaryType.Sum Then
                    MsgBox("Sum is not applicable for non-numeric fields")
                    Exit Sub
                ElseIf _PivotSummaryType = PivotSummaryType.Average Then
                    MsgBox("Average is not applicable for non-numeric fields")
                    Exit Sub
                ElseIf _PivotSummaryType = PivotSummaryType.StdDev Then
                    MsgBox("StdDev is not applicable for non-numeric fields")
                    Exit Sub
                ElseIf _PivotSummaryType = PivotSummaryType.StdDevp Then
                    MsgBox("StdDevp is not applicable for non-numeric fields")
                    Exit Sub
                ElseIf _PivotSummaryType = PivotSummaryType.Var Then
                    MsgBox("Var is not applicable for non-numeric fields")
                    Exit Sub
                ElseIf _PivotSummaryType = PivotSummaryType.Varp Then
                    MsgBox("Varp is not applicable for non-numeric fields")
                    Exit Sub
                End If
            End If

            ' The non-numeric checks above read the chosen type, so a refused type is never set.
            field.SummaryType = CInt(cboSummaryType.EditValue)

            ' Count results are whole numbers, so DateTime fields get "##" instead of a date
            ' format, and other fields reuse their value format string.
            If field.SummaryType = PivotSummaryType.Count Then
                If field.DataType.FullName = "System.DateTime" Then

                    field.CellFormat.FormatString = "##"
                Else
                    field.CellFormat.FormatString = field.ValueFormat.FormatString

                End If
            End If

            ' Sum keeps the bare caption, and any other type gets the "(Type)" suffix that the "("
            ' split above strips on the next run.
            If field.SummaryType <> PivotSummaryType.Sum Then
                SetFieldCaption(field, caption)
            Else
                field.Caption = caption
            End If

            ' Only the first row whose ColCaption equals the base caption is updated; with no
            ' match nothing is stored, and AcceptChanges still runs.
            For i As Integer = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
                If dsRpt.Tables("RptColumn").Rows(i)("ColCaption") = caption Then
                    dsRpt.Tables("RptColumn").Rows(i)("SummaryType") = CType(CInt(cboSummaryType.EditValue), PivotSummaryType)
                    Exit For
                End If
            Next
            dsRpt.Tables("RptColumn").AcceptChanges()

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Builds "cap(Type)" from the enum name, so "Qty" with Average becomes "Qty(Average)". When
    ''' data fields are laid out in the column area, the column is refitted to the new caption. An
    ''' empty cell format string on a Count field is filled from the value format.
    ''' </summary>
    Private Sub SetFieldCaption(ByVal field As PivotGridField, ByVal cap As String)
        Try
            field.Caption = String.Format("{0}({1})", cap, field.SummaryType)

            If Me.PivotGridControl1.OptionsDataField.Area = PivotDataArea.ColumnArea Then
                field.BestFit()
            End If

            If field.SummaryType = PivotSummaryType.Count Then
                If field.CellFormat.FormatString = "" Then
                    field.CellFormat.FormatString = field.ValueFormat.FormatString
                End If
            Else
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, , "SetFieldCaption")
        End Try

    End Sub

   
    Private Sub btnMultipalTotal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMultipalTotal.Click
        Try
            Dim fld As New PivotGridField
            Dim Cfld As New PivotGridField
            Dim nCounter As Integer = 0
            fld = cboFieldMultipalTotal.EditValue
            If fld Is Nothing Then Exit Sub

            If Not fld.Visible Then
                XtraMessageBox.Show("This function is not applicable for Hidden field", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Same grouping rule as the StdDevp/Var check, counted over this combo's items: custom
            ' totals are offered only for a field that has a later field in its area.
            For Each f As PivotGridField In cboFieldMultipalTotal.Properties.Items.Cast(Of ImageComboBoxItem).Select(Function(c) c.Value)
                If f.Area = fld.Area Then
                    If f.AreaIndex > fld.AreaIndex Then
                        nCounter += 1
                    End If
                End If
            Next

            If nCounter = 0 Then
                XtraMessageBox.Show("There is no group for " & fld.Caption, "Cube", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If


            ' All five totals are added in one pass, so a field that already holds five or more
            ' skips this block on a repeated click.
            If fld.CustomTotals.Count < 5 Then
                ''in case of first time clicked

                fld.TotalsVisibility = PivotTotalsVisibility.CustomTotals

                ' The TotalsVisibility switch above makes the grid show this CustomTotals list in
                ' place of the automatic total.
                fld.CustomTotals.Add(PivotSummaryType.Average)

                fld.CellFormat.FormatType = FormatType.Numeric
                fld.CellFormat.FormatString = "n2"

                fld.CustomTotals.Add(PivotSummaryType.Sum)

                fld.CustomTotals.Add(PivotSummaryType.Max)

                fld.CustomTotals.Add(PivotSummaryType.Min)

                fld.CustomTotals.Add(PivotSummaryType.Count)

                fld.CellFormat.FormatType = FormatType.Numeric
                fld.CellFormat.FormatString = "n2"


                ' The field is offered in cboFieldHideMultipal and removed from
                ' cboFieldMultipalTotal, then both combos select their first item.
                cboFieldHideMultipal.Properties.Items.Add(New ImageComboBoxItem(fld.Caption.ToString, fld, -1))
                cboFieldHideMultipal.SelectedIndex = 0
                cboFieldMultipalTotal.Properties.Items.Remove(fld)
                cboFieldMultipalTotal.SelectedIndex = 0

                For i As Integer = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
                    ' This match uses the field's full caption, which may include a "(Type)"
                    ' suffix, unlike the base caption used in btnSubmit_Click.
                    If dsRpt.Tables("RptColumn").Rows(i)("ColCaption") = fld.Caption Then
                        dsRpt.Tables("RptColumn").Rows(i)("MultipleTotal") = True
                        Exit For
                    End If
                Next
                dsRpt.Tables("RptColumn").AcceptChanges()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)


        End Try

    End Sub


    ''' <summary>
    ''' Reverses btnMultipalTotal_Click for the grid and both combos; the MultipleTotal value in
    ''' RptColumn is left as it was.
    ''' </summary>
    Private Sub btnHideMultipalTotal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHideMultipalTotal.Click
        Try
            Dim fld As PivotGridField = cboFieldHideMultipal.EditValue

            If fld Is Nothing Then Exit Sub
            If Not fld.Visible Then
                XtraMessageBox.Show("This function is not applicable for Hidden field", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If


            ' Only a field holding more than one custom total is reset to automatic totals and
            ' offered again for adding.
            If fld.CustomTotals.Count > 1 Then
                fld.CustomTotals.Clear()
                cboFieldHideMultipal.Properties.Items.Remove(fld)
                cboFieldHideMultipal.SelectedIndex = 0
                fld.TotalsVisibility = PivotTotalsVisibility.AutomaticTotals
                If Not Me.cboFieldMultipalTotal.Properties.Items.Contains(New ImageComboBoxItem(fld.Caption.ToString, fld, -1)) Then
                    cboFieldMultipalTotal.Properties.Items.Add(New ImageComboBoxItem(fld.Caption.ToString, fld, -1))
                    cboFieldMultipalTotal.SelectedIndex = 0

                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this handles SelectedIndexChanged and keeps btnMultipalTotal usable only
    ''' while its list has items.
    ''' </summary>
    Private Sub cboFieldMultipalTotal_SystemColorsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboFieldMultipalTotal.SelectedIndexChanged
        Try
            If cboFieldMultipalTotal.Properties.Items.Count = 0 Then
                btnMultipalTotal.Enabled = False

            Else
                btnMultipalTotal.Enabled = True

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub


    Private Sub cboFieldHideMultipal_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboFieldHideMultipal.SelectedIndexChanged
        Try
            If cboFieldHideMultipal.Properties.Items.Count = 0 Then
                btnHideMultipalTotal.Enabled = False
            Else
                btnHideMultipalTotal.Enabled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub cboFieldForSummaryVariation_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboFieldForSummaryVariation.SelectedIndexChanged
        Try
            If cboFieldForSummaryVariation.Properties.Items.Count = 0 Then
                btnSummaryVariationType.Enabled = False

            Else
                btnSummaryVariationType.Enabled = True

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Adds a copy of the selected data field whose SummaryDisplayType shows a variation, after
    ''' removing any earlier copy of that field.
    ''' </summary>
    Private Sub btnSummaryVariationType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSummaryVariationType.Click

        Try

            Dim idenx As Integer = 0
            Dim nIndex As Integer
            Dim caption As String
            Dim varField As New PivotGridField

            If cboFieldForSummaryVariation.EditValue Is Nothing Then Exit Sub
            ' EditValue is read late-bound here (Visible without a cast), which requires Option
            ' Strict to be off for this file.
            If cboFieldForSummaryVariation.EditValue.Visible = False Then
                XtraMessageBox.Show("This function is not applicable for Hidden field", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If


            'Remove PivotGridControl1 field that was added before for summary variation

            For idenx = 0 To PivotGridControl1.Fields.Count - 1
                ' Only added variation fields have a non-Default SummaryDisplayType. The first one
                ' matching the selected field by FieldName or Name is removed. Exit For is needed
                ' because RemoveAt shifts later fields while the loop's upper bound was fixed at
                ' the start.
                If PivotGridControl1.Fields(idenx).SummaryDisplayType <> PivotSummaryDisplayType.Default Then
                    If PivotGridControl1.Fields(idenx).FieldName = CType(cboFieldForSummaryVariation.EditValue, PivotGridField).FieldName Then
                        PivotGridControl1.Fields.RemoveAt(idenx)
                        Exit For
                    ElseIf PivotGridControl1.Fields(idenx).Name = CType(cboFieldForSummaryVariation.EditValue, PivotGridField).Name Then
                        PivotGridControl1.Fields.RemoveAt(idenx)
                        Exit For
                    End If
                End If
            Next


            If cboFieldForSummaryVariation.EditValue Is Nothing Then Exit Sub

            varField.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(1, Byte))
            varField.Appearance.Header.Options.UseFont = True

            varField.Area = PivotArea.DataArea
            varField.Tag = "N"
            ' Placing the copy at the source's AreaIndex plus one puts it right after the source
            ' in the data area.
            varField.AreaIndex = CType(cboFieldForSummaryVariation.EditValue, PivotGridField).AreaIndex + 1

            ' Only for variation value 1 does the copy take the source's cell format type; other
            ' values keep the new field's default.
            If CInt(cboSummaryVariationType.EditValue) = 1 Then
                varField.CellFormat.FormatType = CType(cboFieldForSummaryVariation.EditValue, PivotGridField).CellFormat.FormatType

            End If

            varField.FieldName = CType(cboFieldForSummaryVariation.EditValue, PivotGridField).FieldName
            varField.Name = CType(cboFieldForSummaryVariation.EditValue, PivotGridField).Name

            nIndex = CType(cboFieldForSummaryVariation.EditValue, PivotGridField).Caption.IndexOf("(")

            If nIndex < 0 Then
                caption = CType(cboFieldForSummaryVariation.EditValue, PivotGridField).Caption
            Else
                caption = Strings.Left(CType(cboFieldForSummaryVariation.EditValue, PivotGridField).Caption, nIndex)


            End If

            ' EditValue is the integer value of a PivotSummaryDisplayType. The caption is the base
            ' caption in parentheses followed by the enum name and " Variation", so "Qty" gives
            ' "(Qty)" plus that name.
            varField.SummaryDisplayType = CInt(cboSummaryVariationType.EditValue)
            varField.Caption = String.Concat("(", caption, ")", String.Format("{0} Variation", varField.SummaryDisplayType))

            ' Value 0 adds nothing, so choosing it only removes the earlier variation field in the
            ' loop above.
            If CInt(cboSummaryVariationType.EditValue) <> 0 Then
                Me.PivotGridControl1.Fields.Add(varField)

            Else


            End If

            For i As Integer = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
                ' The row is matched on the selected field's string form, and the combo's
                ' SelectedIndex is stored rather than the enum value.
                If dsRpt.Tables("RptColumn").Rows(i)("ColCaption") = cboFieldForSummaryVariation.EditValue.ToString Then
                    dsRpt.Tables("RptColumn").Rows(i)("SummaryVariation") = cboSummaryVariationType.SelectedIndex
                    Exit For
                End If
            Next
            dsRpt.Tables("RptColumn").AcceptChanges()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    Private Sub cboValueforthefield_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboValueforthefield.SelectedIndexChanged
        Try
            ' btnShowTop needs both lists to be non-empty.
            If (cboValueforthefield.Properties.Items.Count = 0) Or (cboBasedOn.Properties.Items.Count = 0) Then
                btnShowTop.Enabled = False
            Else
                btnShowTop.Enabled = True
            End If


            If cboValueforthefield.EditValue Is Nothing Then Exit Sub
            Dim fld As New PivotGridField
            fld = cboValueforthefield.EditValue


            ' Loads the chosen field's current top-value count, its show-others flag and its
            ' sort-by-summary field into the editors, so they start from the field's existing
            ' settings.
            spinShowTop.Value = fld.TopValueCount
            chkTopValuesShowOthers.Checked = fld.TopValueShowOthers

            cboBasedOn.SelectedIndex = cboBasedOn.Properties.Items.IndexOf(fld.SortBySummaryInfo.Field)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub cboBasedOn_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboBasedOn.SelectedIndexChanged
        Try
            ' Same rule as in cboValueforthefield_SelectedIndexChanged, so the button state
            ' follows whichever of the two lists changed last.
            If (cboValueforthefield.Properties.Items.Count = 0) Or (cboBasedOn.Properties.Items.Count = 0) Then
                btnShowTop.Enabled = False
            Else
                btnShowTop.Enabled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


#End Region
End Class
