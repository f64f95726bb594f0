' Lets the user define computed grid columns from expressions and records them as report-column
' definitions in dsRpt. A formula builder dialog, opened when the formula editor's value changes,
' fills that editor and enables the add button. The add handler appends an expression DataColumn
' to the table behind MyGrid, rebinds the grid and registers the column. When cln_Data.AppRptType
' is non-empty it works on the "viewer" table and ColumnDefination and refreshes the field
' pickers; otherwise it works on the selected level table in both dsRpt and ds_data and writes a
' rptColumn row. savedetails and SaveFormula use a grid column's Name to hold its rptcolid, so the
' rptColumn row for a grid column can be found again.
Imports System.Drawing.Printing
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Type comes from cboType's full type name text, and errors are reported in message boxes
    ''' rather than raised to the caller.
    ''' </summary>
    Private Sub btnFormula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormula.Click
        Try
            Dim qry As Object
            Dim col As GridColumn
            Dim formulaCol As GridColumn
            Dim dc As DataColumn
            Dim dr As DataRow
            Dim ExistingColNM As String
            Dim idx As Integer
            Dim scol As GridColumn
            Dim sdr As DataRow
            Dim colTypeName As String
            Dim i As Integer
            qry = New Object
            ' An apostrophe in the name is refused because the name is later placed inside quoted
            ' DataTable.Select filter literals.
            If txtName.Text.ToString.Contains("'") = True Then
                MsgBox("Invalid Formula")
                Exit Sub
            Else
                ' The chosen level names both the dataset table that receives the column and the
                ' RptLevelID stored in rptColumn.
                ExistingColNM = CStr(cboLevelFormulaColumn.EditValue)
            End If
            ' A non-empty AppRptType takes this single-table path, and the Return at its end keeps
            ' the level path below from running.
            If Convert.ToString(cln_Data.AppRptType) <> "" Then
                Try
                    ' The expression is parsed when the column is added, so a bad formula or an
                    ' existing name throws here into the Catch below and none of the following
                    ' steps run.
                    dsRpt.Tables("viewer").Columns.Add(txtName.Text, Type.GetType(CStr(cboType.EditValue)), txtbtnFormula.Text)
                    ' Clearing the level tree and views before rebinding lets PopulateColumns
                    ' regenerate every grid column from the table, including the new one.
                    MyGrid.LevelTree.Nodes.Clear()
                    MyGrid.ViewCollection.Clear()
                    MyGrid.DataSource = dsRpt.Tables("Viewer")
                    MyGrid.MainView.PopulateColumns()
                    formulaCol = CType(MyGrid.MainView, GridView).Columns.ColumnByFieldName(txtName.Text)
                    If formulaCol.Caption = "" Then formulaCol.Caption = formulaCol.FieldName
                    formulaCol.ToolTip = txtbtnFormula.Text
                    ' The row count becomes the next index: 7 existing definitions give the new
                    ' one index 7.
                    idx = dsRpt.Tables("ColumnDefination").Rows.Count
                    ' The values are positional and must follow the ColumnDefination column order.
                    dsRpt.Tables("ColumnDefination").Rows.Add(idx, txtName.Text, False, Type.GetType(CStr(cboType.EditValue)), True, txtbtnFormula.Text)
                    ' Dates go to the date picker, decimals to both the style-condition and number
                    ' pickers, and every other type to the string picker; all types also go to the
                    ' three general lists below.
                    If cboType.EditValue = "System.DateTime" Then
                        cboDateField.Properties.Items.Add(New ImageComboBoxItem(formulaCol.ToString, formulaCol, -1))
                    ElseIf cboType.EditValue = "System.Decimal" Then
                        cboStyleCondition.Properties.Items.Add(New ImageComboBoxItem(formulaCol.ToString, formulaCol, -1))
                        cboNumberField.Properties.Items.Add(New ImageComboBoxItem(formulaCol.ToString, formulaCol, -1))
                    Else
                        cboStringField.Properties.Items.Add(New ImageComboBoxItem(formulaCol.ToString, formulaCol, -1))
                    End If
                    cboAllFields.Properties.Items.Add(New ImageComboBoxItem(formulaCol.ToString, formulaCol, -1))
                    cboFormulaList.Properties.Items.Add(New ImageComboBoxItem(formulaCol.ToString, formulaCol, -1))
                    cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(formulaCol.ToString, formulaCol, -1))
                    txtbtnFormula.Text = ""
                    txtName.Text = ""
                    btnFormulaRemove.Enabled = True
                    btnFormulaUpdate.Enabled = True
                    ' PopulateColumns replaced the grid columns, so style conditions, interval
                    ' grouping and display formats are applied again.
                    SetStyleConditions()
                    If dsRpt.Tables("InterValGrouping").Rows.Count > 0 Then SetIntervalGrouping()
                    If dsRpt.Tables("ColumnDefination").Select("DisplayFormat <> ''").Length > 0 Then
                        ' For each definition with a non-empty DisplayFormat, the format type is
                        ' set only if still None (DateTime for dates, Numeric for Decimal or
                        ' Double), then the format string is taken from item 6 of the row.
                        For i = 0 To dsRpt.Tables("ColumnDefination").Select("DisplayFormat <> ''").Length - 1
                            colTypeName = ""
                            sdr = dsRpt.Tables("ColumnDefination").Select("DisplayFormat <> ''")(i)
                            colTypeName = Trim(CStr(sdr("ColType")))
                            scol = CType(MyGrid.MainView, GridView).Columns.ColumnByFieldName(Trim(CStr(sdr("ColName"))))
                            If colTypeName = "System.DateTime" Then
                                If scol.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None Then scol.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                            ElseIf colTypeName = "System.Decimal" Or colTypeName = "System.Double" Then
                                If scol.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None Then scol.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            End If
                            scol.DisplayFormat.FormatString = CStr(dsRpt.Tables("ColumnDefination").Select("DisplayFormat <> ''")(i).ItemArray(6))
                        Next
                    End If
                Catch ex As Exception
                    ' Any message containing "syntax", in any case, is shown as a generic
                    ' expression error; other errors show their own message.
                    If ex.Message.ToLower.IndexOf("syntax") >= 0 Then
                        MsgBox("Syntax Error in Expression")
                    Else
                        MsgBox(ex.Message)
                    End If
                End Try
                Return
            End If


            ' The level path checks for a blank name, a blank formula and a name already present
            ' in the level table before adding anything.
            If Trim(txtName.Text) = "" Then
                MsgBox("Enter Name Of Column")
                Exit Sub
            ElseIf Trim(txtbtnFormula.Text) = "" Then
                MsgBox("Enter Formula")
                Exit Sub
            ElseIf dsRpt.Tables.Item(ExistingColNM).Columns.Contains(txtName.Text) = True Then

                MsgBox("Column of this name Already exist.")
                Exit Sub
            End If

            Try
                ' The column goes into both the dsRpt and ds_data level tables; if the second add
                ' fails, the Catch removes it from dsRpt so the two tables keep the same columns.
                dsRpt.Tables.Item(ExistingColNM).Columns.Add(txtName.Text, Type.GetType(cboType.EditValue.ToString), txtbtnFormula.Text)
                ds_data.Tables.Item(ExistingColNM).Columns.Add(txtName.Text, Type.GetType(cboType.EditValue.ToString), txtbtnFormula.Text)
            Catch ex As Exception

                If ex.Message.ToLower.IndexOf("syntax") >= 0 Then
                    MsgBox("Syntax Error in Expression")
                Else
                    MsgBox(ex.Message)
                End If
                If dsRpt.Tables.Item(ExistingColNM).Columns.Contains(txtName.Text) = True Then
                    dsRpt.Tables.Item(ExistingColNM).Columns.Remove(txtName.Text)
                End If
                Exit Sub
            End Try
            ' This GridColumn is never put into the grid; it only carries the field name and the
            ' id used to find or create the rptColumn row.
            col = New GridColumn
            ' A Name of 0 makes the lookup below ask whether the level already has a row with
            ' rptcolid 0.
            col.Name = 0
            col.FieldName = txtName.Text
            col.ToolTip = txtbtnFormula.Text
            col.Visible = True


            MyGrid.LevelTree.Nodes.Clear()
            MyGrid.ViewCollection.Clear()
            MyGrid.DataSource = dsRpt.Tables.Item(ExistingColNM)
            CreateGridColumn()
            If dsRpt.Tables("rptColumn").Select("RptLevelID = '" & ExistingColNM & "' and rptcolid = " & CInt(col.Name)).Length = 0 Then
                dc = dsRpt.Tables.Item(ExistingColNM).Columns.Item(col.FieldName)
                If dc Is Nothing Then
                    Exit Sub
                End If
                ' Apostrophes in the expression are doubled to fit the quoted filter literal; when
                ' a row with the same name and expression already exists, its id is copied to
                ' col.Name and no row is added.
                If dsRpt.Tables("rptColumn").Select("RptLevelID = '" & ExistingColNM & "' and colname = '" & col.FieldName & "' and fieldname = '" & dc.Expression.Replace("'", "''") & "'").Length > 0 Then
                    col.Name = CType(dsRpt.Tables("rptColumn").Select("RptLevelID = '" & ExistingColNM & "' and colname = '" & col.FieldName & "' and fieldname = '" & dc.Expression.Replace("'", "''") & "'")(0)!rptColId, String)
                    Exit Sub
                End If

                dr = dsRpt.Tables("rptColumn").NewRow
                ' RptID is copied from the first rptColumn row, so the table must already hold a
                ' row; on an empty table this access throws and the outer handler shows the
                ' message.
                dr("RptID") = dsRpt.Tables("rptColumn").Rows(0)("RptID")
                dr("colname") = col.FieldName
                dr("colcaption") = col.FieldName
                dr("fieldname") = dc.Expression

                ' col is freshly created, so its DisplayFormat is set; the type branch below
                ' overrides "#0" for dates.
                If col.DisplayFormat IsNot Nothing Then

                    dr("DisplayFmt") = "#0"
                End If

                dr("rptLevelId") = ExistingColNM
                ' ColOrder is the level's row count plus one: 4 rows at this level give 5. The id
                ' starts there too, and getIDExist moves it past the level's highest id when it is
                ' taken.
                dr("rptcolid") = getIDExist(dsRpt.Tables("rptColumn").Select("RptLevelID = '" & ExistingColNM & "'").Length + 1, ExistingColNM)
                col.Name = dr("rptcolid") 'Because We are Adding This Column From Formula
                dr("colcaption") = col.FieldName
                dr("IsZeroToNull") = "Zero"

                ' The count is taken before the new row is added: 4 rows at this level give
                ' ColOrder 5.
                dr("ColOrder") = dsRpt.Tables("rptColumn").Select("RptLevelID = '" & ExistingColNM & "'").Length + 1
                dr("GroupInterval") = 0
                ' Decimal, String and DateTime map to the codes N, C and D; any other type leaves
                ' columntype unset.
                If dc.DataType.ToString = "System.Decimal" Then
                    dr("columntype") = "N"
                    dr("DisplayFmt") = "#0"
                ElseIf dc.DataType.ToString = "System.String" Then
                    dr("columntype") = "C"
                ElseIf dc.DataType.ToString = "System.DateTime" Then
                    dr("columntype") = "D"
                    dr("DisplayFmt") = "dd/MM/yyyy"
                End If
                dr("CreatedDateTime") = Date.Now
                dr("LastModifiedDateTime") = Date.Now
                dr("LastModifiedUserID") = 1
                dsRpt.Tables("RptColumn").Rows.Add(dr)

            End If

            txtName.Text = ""
            txtbtnFormula.Text = ""
            ' The add button stays disabled until the formula editor receives new text.
            btnFormula.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Returns id unchanged when the level has no row with that id; otherwise it returns the
    ''' level's highest RptColId plus one: with id 5 taken and a maximum of 9, it returns 10.
    ''' </summary>
    Private Function getIDExist(ByVal id As Integer, ByVal levelname As String) As Integer


        Dim dr() As DataRow = dsRpt.Tables("RptColumn").Select("RptColId='" & id & "'and RptLevelID = '" & levelname & "'")
        If dr.Length > 0 Then
            Dim idmax As Integer : idmax = 0
            Dim idmax1 As Integer : idmax1 = 0
            idmax = CLng(dsRpt.Tables("RptColumn").Compute("Max(RptColId)", " RptLevelID = '" & levelname & "'"))
            idmax1 = CLng(dsRpt.Tables("RptColumn").Compute("Max(RptColId)", " RptLevelID = '" & levelname & "'"))
            If idmax1 > idmax Then
                id = idmax1
            Else
                id = idmax
            End If

            id += 1
        End If
        Return id
    End Function

    ''' <summary>
    ''' Walks each grid view's columns and passes any column whose Name matches no rptColumn row at
    ''' that level to SaveFormula.
    ''' </summary>
    Private Sub savedetails()
        Dim cntr As Short
        Dim cntr1 As Short
        Dim lvname As String
        Dim row1() As DataRow
        Try


            For cntr = 0 To GridCnt - 1
                ' Every slot from 0 to GridCnt - 1 is set to the main view before its columns are
                ' read.
                GridViews(cntr) = MyGrid.MainView
                For cntr1 = 0 To GridViews(cntr).Columns.Count - 1
                    lvname = GridViews(cntr).Columns.Item(cntr1).Name
                    ' The column's Name is compared as the RptColID because SaveFormula and the
                    ' add handler store the assigned id there.
                    row1 = dsRpt.Tables("RptColumn").Select("RptlevelId='" & GridViews(cntr).Name & "' and RptColID ='" & lvname & "'")

                    If row1.Length = 0 Then

                        SaveFormula(GridViews(cntr).Name, GridViews(cntr).Columns.Item(cntr1))

                    End If

                Next
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a rptColumn row for a grid column at the given level unless one already matches its
    ''' id, or its name and expression.
    ''' </summary>
    Private Sub SaveFormula(ByVal levelname As String, ByVal col As GridColumn)
        Dim bIsID As Boolean
        Dim dr As DataRow
        Dim dc As DataColumn
        If IsNumeric(col.AbsoluteIndex) = True Then
            ' A Name of -1 marks a plain column and 0 a formula column; any other value leaves
            ' bIsID False.
            If CInt(col.Name) = -1 Then
                bIsID = False
            ElseIf CInt(col.Name) = 0 Then
                bIsID = True
            End If

            ' CInt throws when Name is not numeric, so a column reaching this point must carry a
            ' numeric Name.
            If dsRpt.Tables("rptColumn").Select("RptLevelID = '" & levelname & "' and rptcolid = " & CInt(col.Name)).Length = 0 Then
                dc = dsRpt.Tables.Item(levelname).Columns.Item(col.FieldName)
                If dc Is Nothing Then
                    Exit Sub
                End If
                If dsRpt.Tables("rptColumn").Select("RptLevelID = '" & levelname & "' and colname = '" & col.FieldName & "' and fieldname = '" & dc.Expression.Replace("'", "''") & "'").Length > 0 Then
                    col.Name = CType(dsRpt.Tables("rptColumn").Select("RptLevelID = '" & levelname & "' and colname = '" & col.FieldName & "' and fieldname = '" & dc.Expression.Replace("'", "''") & "'")(0)!rptColId, String)
                    Exit Sub
                End If
                dr = dsRpt.Tables("rptColumn").NewRow
                ' Formula columns store the field name and its expression; plain columns get a
                ' "C"-prefixed colname and store the field name itself as fieldname.
                If bIsID = True Then
                    dr("colname") = col.FieldName
                    dr("fieldname") = dc.Expression
                Else
                    dr("colname") = "C" & col.FieldName
                    dr("fieldname") = col.FieldName
                End If

                If col.DisplayFormat IsNot Nothing Then
                    dr("DisplayFmt") = col.DisplayFormat.FormatString
                End If

                dr("rptLevelId") = levelname
                ' This id counts rows across all levels, not one level: 12 rows in the table give
                ' 13.
                dr("rptcolid") = dsRpt.Tables("RptColumn").Rows.Count + 1
                ' Writing the id back to the column lets later savedetails passes find this row
                ' and skip the column.
                col.Name = dr("rptcolid")
                dr("colcaption") = col.Caption

                ' Summary types are stored as single letters: A average, C count, X max, M min, S
                ' sum, N none; any other type leaves Smytype unset.
                If col.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Average Then
                    dr("Smytype") = "A"
                ElseIf col.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count Then
                    dr("Smytype") = "C"
                ElseIf col.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Max Then
                    dr("Smytype") = "X"
                ElseIf col.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Min Then
                    dr("Smytype") = "M"
                ElseIf col.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum Then
                    dr("Smytype") = "S"
                ElseIf col.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.None Then
                    dr("Smytype") = "N"
                End If
                dr("GroupInterval") = 0
                If dc.DataType.ToString = "System.Decimal" Then
                    dr("columntype") = "N"
                    dr("DisplayFmt") = "#0"
                ElseIf dc.DataType.ToString = "System.String" Then
                    dr("columntype") = "C"
                ElseIf dc.DataType.ToString = "System.DateTime" Then
                    dr("columntype") = "D"
                    dr("DisplayFmt") = "dd/MM/yyyy"
                End If
                dsRpt.Tables("RptColumn").Rows.Add(dr)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens the formula builder for the main grid view after a column name is entered, and writes
    ''' the result back into the formula editor.
    ''' </summary>
    Private Sub txtbtnFormula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtbtnFormulas.EditValueChanged

        Try
            If Trim(txtName.Text) = "" Then
                MsgBox("Enter Name Of Column")
                Exit Sub
            End If
            ' Formulas are built here only in level mode; with AppRptType set, the handler returns
            ' before opening the dialog.
            If Convert.ToString(cln_Data.AppRptType) <> "" Then
                Return
            End If

            Dim grid As GridView = MyGrid.MainView
            Dim MyFormulaName As String = Trim(cboType.EditValue)
            Dim frm As New frmFormulaBuilder(grid, txtbtnFormulas.Text, MyFormulaName, dsRpt.Tables("Viewer"), "")
            Dim sKey As String
            sKey = frm.ShowDialog
            If (frm.DialogResult = DialogResult.OK) Then
                ' The handler is detached while the editor's text is set, so that assignment does
                ' not fire this handler again and reopen the dialog.
                RemoveHandler txtbtnFormulas.EditValueChanged, AddressOf txtbtnFormula_Click
                txtbtnFormulas.Text = frm.formulaString
                AddHandler txtbtnFormulas.EditValueChanged, AddressOf txtbtnFormula_Click
            End If
            frm.Dispose()
            ' The add button is enabled only when the editor holds text, whether or not the dialog
            ' was confirmed.
            If Convert.ToString(txtbtnFormulas.Text) <> "" Then

                btnFormula.Enabled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


End Class
