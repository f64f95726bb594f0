' A dialog for editing the grid's style format conditions for one column. The constructor lists
' the view's existing conditions for that column in FormatItemList, and selecting an entry loads
' that condition into the editors through InitItem. Add and Remove change the view's
' FormatConditions and the list together. Apply writes the editor values back into the selected
' condition and raises RefreshValues. Exit copies every condition of the view into the shared
' FrmView.dsRpt "StyleConditions" table and closes.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid

Public Class frmStyleCondition
    ''' <summary>
    ''' Raised after Apply has written the editors back into a condition, so listeners can redraw.
    ''' </summary>
    Event RefreshValues As EventHandler
    Private gridView As DevExpress.XtraGrid.Views.Grid.GridView
    Private panelControl3 As DevExpress.XtraEditors.PanelControl
    Private column As GridColumn
    ''' <summary>
    ''' Shared by all instances; its value is written into the LevelID column of each row saved on
    ''' exit.
    ''' </summary>
    Public Shared LevelId As String = ""

    ''' <summary>
    ''' The grid is centred on the parent form: for a parent at Left 100 with Width 800 and a dialog
    ''' Width of 400, Left becomes 100 + 200 = 300. The condition handler is called last so the
    ''' editors' enabled states match the combo's starting value.
    ''' </summary>
    Public Sub New(ByVal column As GridColumn, ByVal parent As Form)

        MyBase.New()
        ' TryCast leaves gridView as Nothing when the column belongs to another view type; Add,
        ' Remove and FillData then do nothing.
        gridView = TryCast(column.View, DevExpress.XtraGrid.Views.Grid.GridView)
        Me.column = column
        InitializeComponent()
        InitConditions()
        Me.Left = parent.Left + (parent.Width - Me.Width) / 2
        Me.Top = parent.Top + (parent.Height - Me.Height) / 2
        Me.Text = Me.Text + String.Format(" for the [{0}] column", column.FieldName)
        FillData()
        icbCondition_SelectedIndexChanged(Me, New System.EventArgs())
    End Sub

    Private Sub frmStyleCondition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try


        Catch ex As Exception

            XtraMessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)


        End Try

    End Sub

    Private Sub frmStyleCondition_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try


            ' Escape closes without running the exit handler, so nothing is copied into the
            ' StyleConditions table.
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub InitConditions()
        ' Adds one combo item per enum value, with the enum name as text, the enum value as the
        ' edit value and no image (-1).
        Dim ar As Array = [Enum].GetValues(GetType(FormatConditionEnum))
        For Each val As Object In ar
            icbCondition.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(val.ToString(), val, -1))
        Next
    End Sub

    Private Sub SetCheckEditStyle(ByVal be As DevExpress.XtraEditors.BaseEdit, ByVal s As String)
        Dim check As DevExpress.XtraEditors.CheckEdit = CType(be, DevExpress.XtraEditors.CheckEdit)
        ' AllowGrayed gives the check box a third, indeterminate state.
        check.Properties.AllowGrayed = True
        check.Text = s
    End Sub

    Private Sub SetSpinStyle(ByVal be As BaseEdit, ByVal type As Type)
        Dim spin As DevExpress.XtraEditors.SpinEdit = CType(be, DevExpress.XtraEditors.SpinEdit)
        ' Substring search in a string made of the integral type names joined together:
        ' "System.Int32" is found at index 12, so the spinner is limited to whole numbers, while
        ' "System.Double" returns -1 and stays a float.
        If "System.Int16System.Int32System.Int64System.Byte".IndexOf(type.ToString()) > -1 Then
            spin.Properties.IsFloatValue = False
        End If
    End Sub

    Private Sub CreateValues(ByVal type As Type)
    End Sub

    Private be1 As BaseEdit = Nothing

    Private be2 As BaseEdit = Nothing

    Dim item As DevExpress.XtraGrid.StyleFormatCondition = Nothing
    ''' <summary>
    ''' True only while InitItem is filling the editors from a condition.
    ''' </summary>
    Dim init As Boolean = False

    ''' <summary>
    ''' Loads the given condition into the editors and sets it as the target for Apply. Passing
    ''' Nothing disables the condition combo and clears the property grid, but keeps the other
    ''' editors' values.
    ''' </summary>
    Public Sub InitItem(ByVal item As DevExpress.XtraGrid.StyleFormatCondition)
        Me.item = item
        init = True
        Dim isEmpty As Boolean = item Is Nothing
        If Not isEmpty Then
            ceRow.Checked = item.ApplyToRow
            propertyGrid1.SelectedObject = item.Appearance
            icbCondition.EditValue = item.Condition
            seValue1.EditValue = item.Value1
            seValue2.EditValue = item.Value2
            Colorfore.EditValue = item.Appearance.ForeColor
            ColorBack.EditValue = item.Appearance.BackColor
            chkbold.Checked = item.Appearance.Font.Bold
        End If
        icbCondition.Enabled = Not isEmpty
        ' The value editors' visibility changes only when be1 has been set.
        If be1 IsNot Nothing Then
            seValue1.Visible = Not isEmpty
            seValue2.Visible = Not isEmpty
        End If
        If isEmpty Then
            propertyGrid1.SelectedObject = Nothing
        End If
        init = False
    End Sub


    Private Sub RaiseRefreshValues()
        RaiseEvent RefreshValues(Me, EventArgs.Empty)
    End Sub
    Private Sub sbAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbAdd.Click
        Try
            ' If the column's view is not a GridView, there is no condition collection to change.
            If gridView Is Nothing Then
                Return
            End If

            ' BeginUpdate and EndUpdate group the add and the selection into one list repaint.
            FormatItemList.Items.BeginUpdate()

            ' GV: create a new empty format condition and add it to the Format Conditions collection:
            Dim f As New StyleFormatCondition()
            ' The new condition is bound to this dialog's column, so FillData lists it the next
            ' time the dialog opens.
            f.Column = column
            gridView.FormatConditions.Add(f)
            ' GV: create a new empty item and add it to the Items collection:
            Dim itemcondition As New ItemCondition(f)
            FormatItemList.Items.Add(itemcondition)

            ' Selecting the new entry fires the selection handler, which loads the empty condition
            ' through InitItem before the values are reset to 0.
            Me.FormatItemList.SelectedItem = itemcondition
            ' GV: end the update and scroll the item into view:
            FormatItemList.Items.EndUpdate()
            seValue1.EditValue = 0
            seValue2.EditValue = 0

            ' Apply stays enabled only when there is a list entry and the chosen condition is not
            ' 0.
            If FormatItemList.Items.Count > 0 And CInt(icbCondition.EditValue) <> 0 Then
                btnApply.Enabled = True
            Else
                btnApply.Enabled = False
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub sbRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbRemove.Click
        Try
            If gridView Is Nothing Then
                Return
            End If
            ' SelectedItem is kept only if it is an ItemCondition; any other object is treated as
            ' no selection.
            Dim item As ItemCondition = IIf(TypeOf FormatItemList.SelectedItem Is ItemCondition, CType(FormatItemList.SelectedItem, ItemCondition), Nothing)

            If item Is Nothing Then
                Return
            End If
            ' GV: remove the Format Condition associated with the selected item:
            gridView.FormatConditions.RemoveAt(item.Index)
            ' GV: remove the item itself:
            FormatItemList.Items.Remove(item)
            If FormatItemList.Items.Count > 0 Then
                btnApply.Enabled = True
                If CInt(icbCondition.EditValue) = 0 Then
                    btnApply.Enabled = False
                End If
            Else
                ' The last entry is gone, so the editors are reset and locked until a new
                ' condition is added.
                Colorfore.EditValue = Color.Empty
                ColorBack.EditValue = Color.Empty
                seValue1.EditValue = 0
                seValue2.EditValue = 0
                seValue1.Enabled = False
                seValue2.Enabled = False
                ceRow.Enabled = False
                ColorBack.Enabled = False
                Colorfore.Enabled = False
                btnApply.Enabled = False
                chkbold.Enabled = False
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub



    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Try

            ep.ClearErrors()
            ' item is the condition last loaded by InitItem; with none loaded, Apply only closes
            ' the dialog.
            If item Is Nothing Then
                Me.Close()
            Else
                ' Conditions 3 and 4 use both bounds. For example, Value1 = 10 with Value2 = 5
                ' shows the message and writes nothing, while equal values pass.
                If CInt(icbCondition.EditValue) = 3 Or CInt(icbCondition.EditValue) = 4 Then
                    If Me.seValue1.EditValue > Me.seValue2.EditValue Then
                        MsgBox("Value2 Must Be Greater than Value1")
                        Exit Sub
                    End If
                End If

                item.ApplyToRow = ceRow.Checked
                item.Condition = CInt(icbCondition.EditValue)
                item.Value1 = seValue1.EditValue
                item.Value2 = seValue2.EditValue
                item.Appearance.ForeColor = Colorfore.EditValue
                item.Appearance.BackColor = ColorBack.EditValue
                If chkbold.Checked = True Then
                    ' The Font(Font, FontStyle) constructor replaces the whole style, so any other
                    ' style flags on the old font are dropped.
                    item.Appearance.Font = New Font(item.Appearance.Font, FontStyle.Bold)
                Else
                    item.Appearance.Font = New Font(item.Appearance.Font, FontStyle.Regular)
                End If


                RaiseRefreshValues()
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit.Click
        Try
            ' get_StyleCondition is called when the shared DataSet lacks the table, before rows
            ' are added to it.
            If Not FrmView.dsRpt.Tables.Contains("StyleConditions") Then
                cls_Table.get_StyleCondition(FrmView.dsRpt)
            End If
            ' Without an RptColumn table, the existing rows are cleared and every condition is
            ' written again.
            If Not FrmView.dsRpt.Tables.Contains("RptColumn") Then
                FrmView.dsRpt.Tables("StyleConditions").Clear()
            End If

            ' Loops over every condition in the view, not only those for this dialog's column.
            For I As Integer = 0 To Me.gridView.FormatConditions.Count - 1
                Dim gfc As StyleFormatCondition = Me.gridView.FormatConditions(I)
                Dim col As GridColumn = Me.gridView.FormatConditions(I).Column
                Dim c As Integer = 0
                If FrmView.dsRpt.Tables.Contains("RptColumn") Then
                    ' Counts rows for the same column and condition. For a column named colAmount
                    ' with condition 3, the filter is "Col_ID = 'colAmount' and Condition='3' ".
                    ' When RptColumn is missing, c is 0, so every condition is added.
                    c = FrmView.dsRpt.Tables("StyleConditions").Select("Col_ID = '" & col.Name & "' and Condition='" & CInt(gfc.Condition) & "' ").Length
                Else
                    c = 0
                End If

                If c > 0 Then
                Else
                    Dim dr As DataRow = FrmView.dsRpt.Tables("StyleConditions").NewRow
                    If FrmView.dsRpt.Tables.Contains("RptColumn") Then
                        ' Col_ID holds the column name when RptColumn exists, and the column's
                        ' absolute index otherwise.
                        dr("Col_ID") = col.Name
                    Else
                        dr("Col_ID") = col.AbsoluteIndex
                    End If
                    dr("ColumnName") = col.FieldName

                    dr("LevelID") = LevelId
                    dr("Condition") = CInt(gfc.Condition)
                    dr("Value1") = gfc.Value1
                    dr("Value2") = gfc.Value2
                    dr("IsCell") = False
                    dr("IsGrandTotalCell") = False
                    dr("IsTotalCell") = False
                    dr("IsCustomTotalCell") = False
                    ' Colours are stored as ARGB integers.
                    dr("BackColor") = gfc.Appearance.BackColor.ToArgb
                    dr("ForeColor") = gfc.Appearance.ForeColor.ToArgb
                    dr("IsBold") = gfc.Appearance.Font.Bold
                    dr("IsApplyRow") = gfc.ApplyToRow
                    FrmView.dsRpt.Tables("StyleConditions").Rows.Add(dr)
                End If

            Next
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub FormatItemList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatItemList.SelectedIndexChanged

        Try
            SetRemoveEnabled()
            If FormatItemList.SelectedItem IsNot Nothing Then
                ' The selected wrapper's Index locates its condition in the view's
                ' FormatConditions.
                InitItem(gridView.FormatConditions(CType(FormatItemList.SelectedItem, ItemCondition).Index))
            Else
                InitItem(Nothing)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    Private Sub icbCondition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icbCondition.SelectedIndexChanged
        Try
            ' Returns early while the edit value's text is this literal, which CInt below could
            ' not convert.
            If icbCondition.EditValue.ToString = "imageComboBoxEdit1" Then
                Exit Sub
            End If
            ' Condition 0 locks every editor and Apply. Any other condition unlocks them, but
            ' Value2 only stays enabled for conditions 3 and 4.
            If CInt(icbCondition.EditValue) = 0 Then
                seValue1.Enabled = False
                seValue2.Enabled = False
                ceRow.Enabled = False
                ColorBack.Enabled = False
                Colorfore.Enabled = False
                chkbold.Enabled = False
                btnApply.Enabled = False
                chkbold.Enabled = False
            Else
                seValue1.Enabled = True
                seValue2.Enabled = True
                ceRow.Enabled = True
                ColorBack.Enabled = True
                chkbold.Enabled = True
                Colorfore.Enabled = True
                btnApply.Enabled = True
                chkbold.Enabled = True
                If CInt(icbCondition.EditValue) = 3 Or CInt(icbCondition.EditValue) = 4 Then
                    seValue2.Enabled = True
                Else
                    seValue2.Enabled = False
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub seValue1_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles seValue1.EditValueChanged
        Try


            ' A value change enables Apply whenever the list has any entry, whatever the chosen
            ' condition.
            If FormatItemList.Items.Count <> 0 Then
                btnApply.Enabled = True
            Else
                btnApply.Enabled = False
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    Private Sub FillData()
        FormatItemList.Items.Clear()
        If gridView IsNot Nothing AndAlso column IsNot Nothing Then
            For i As Integer = 0 To gridView.FormatConditions.Count - 1
                ' Only conditions bound to this dialog's column are listed, although the view can
                ' hold conditions for other columns.
                If column.Equals(gridView.FormatConditions(i).Column) Then
                    FormatItemList.Items.Add(New ItemCondition(gridView.FormatConditions(i)))
                End If
            Next i
            If FormatItemList.Items.Count > 0 Then
                ' Selecting the first entry fires the selection handler, which loads that
                ' condition into the editors.
                FormatItemList.SelectedIndex = 0
                btnApply.Enabled = True
                seValue1.Enabled = True
                seValue2.Enabled = True
                ceRow.Enabled = True
                ColorBack.Enabled = True
                Colorfore.Enabled = True
                chkbold.Enabled = True
            Else
                btnApply.Enabled = False
                seValue1.EditValue = 0
                seValue2.EditValue = 0
                seValue1.Enabled = False
                seValue2.Enabled = False
                ceRow.Enabled = False
                ColorBack.Enabled = False
                Colorfore.Enabled = False
                chkbold.Enabled = False
                ' With no conditions for this column, clearing the target makes Apply only close
                ' the dialog.
                InitItem(Nothing)
            End If
        End If
    End Sub


    Private Sub SetRemoveEnabled()
        ' Remove is enabled only while a list entry is selected.
        sbRemove.Enabled = Me.FormatItemList.SelectedIndex > -1
    End Sub

End Class
