Imports System.Data.OleDb

''' <summary>
''' Two-step wizard. The first panel picks the workbook, sheets and ranges; the second shows the
''' parsed data so columns can be renamed, skipped and typed. After DialogResult OK the caller reads
''' GeneratedTable, Ddetails, SelectedFiles and ProgessID.
''' </summary>
Public Class ER

#Region "Variables"

    Private MyConnection As OleDbConnection
    Private DtSet As DataSet
    Private exlParser As ExcelFileParser
    Private MyCommand As OleDbDataAdapter
    Private mReturnTable As DataTable
    Private mGeneratedTable As DataTable
    ''' <summary>
    ''' Stays -1 until ColumnStateChanged records a selected column. Handlers that index
    ''' DGC_Data.Columns with it raise an error while it is still -1.
    ''' </summary>
    Private CurrentColumn As Integer = -1
    Private fileNames As String = ""
    Private strFilename As String
    Private opn As OpenFileDialog
    Private opnFile_name As String = ""
    Private ds_details As New DataSet
    Private mprogessID As Integer
    Private int_index As String = ""
    ''' <summary>
    ''' Holds only the sheet names of the current workbook, the text before "[". It is never placed
    ''' on the form and serves lookups in Added_Sheets.
    ''' </summary>
    Private lst_AvlSheets As DevExpress.XtraEditors.ListBoxControl
#End Region

#Region "Property Definition"

    ''' <summary>
    ''' The parsed table after Next. After Finish it is the "Viewer" table without skipped columns.
    ''' </summary>
    Public ReadOnly Property GeneratedTable() As DataTable
        Get
            Return mGeneratedTable
        End Get
    End Property

    ''' <summary>
    ''' The parser's ProcIdXL, captured at Finish; 0 before that.
    ''' </summary>
    Public ReadOnly Property ProgessID() As Integer
        Get
            Return mprogessID
        End Get
    End Property


    ''' <summary>
    ''' Only the workbook's file name, set at Finish; "" before that.
    ''' </summary>
    Public ReadOnly Property SelectedFiles() As String
        Get
            Return fileNames
        End Get
    End Property


    Public ReadOnly Property Ddetails() As DataSet
        Get
            Return ds_details
        End Get
    End Property
#End Region

#Region "Form Events"

    Private Sub ER_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' The rename box becomes a child of the grid. The grid-relative rectangle from
            ' GetColumnDisplayRectangle then places it directly over the column header.
            DGC_Data.Controls.Add(txt_ColumnName)
            pnlOne.Visible = True
            pnlTwo.Visible = False
            ' Both steps share one location and size; Visible and BringToFront decide which step
            ' shows.
            pnlOne.Location = New Point(4, 2)
            pnlOne.Size = New Size(554, 268)
            pnlOne.BringToFront()
            pnlTwo.Location = New Point(4, 2)
            pnlTwo.Size = New Size(554, 268)
            Me.Focus()
            btn_Add.Enabled = False
            btn_Back.Enabled = False
            btn_Remove.Enabled = False
            btn_Finish.Enabled = False
            ' Any mode other than AddNew asks for a saved XML file. If that dialog is cancelled,
            ' FileName is "", nothing is read, and a table count of 0 leads to the "not proper"
            ' message.
            If ClsConstant.AppMode = ClsConstant.eMODE.AddNew Then
                ds_details = New DataSet
            Else
                ds_details = New DataSet
                opn = New OpenFileDialog
                opn.Filter = "XML Files(*.XML)|*.xml"
                opn.ShowDialog()
                opnFile_name = opn.FileName.ToString()
                If Not opnFile_name = "" Then
                    ds_details.ReadXml(opnFile_name)
                End If
                If Not ds_details.Tables.Count = 0 Then
                    If ds_details.Tables.Contains("FileDetails") Then
                        ' FileDetails is taken to be Tables(0), and only its first row is read:
                        ' field 1 is the file name, 2 the path, 3 the header flag.
                        ClsConstant.FileName = Convert.ToString(ds_details.Tables(0).Rows(0)(1))
                        ClsConstant.FilePath = Convert.ToString(ds_details.Tables(0).Rows(0)(2))
                        If My.Computer.FileSystem.FileExists(ClsConstant.FilePath) Then
                            bte_ExcelBrowse.Text = ClsConstant.FilePath.ToString
                            Chk_ColumnHeader.Checked = ds_details.Tables(0).Rows(0)(3)
                            ' Retrieve_Sheets must run first. It clears both lists and fills
                            ' lst_AvlSheets, which Added_Sheets uses to tell whether a saved sheet
                            ' still exists.
                            Retrieve_Sheets(ClsConstant.FilePath.Trim)
                            Added_Sheets()
                            btn_Add.Enabled = True
                            btn_Remove.Enabled = True
                        Else
                            MsgBox("File not found.")
                        End If
                    End If
                Else
                    MsgBox("Selected XML file is not proper.")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' KeyPreview is not set, so Escape closes the form only when the key reaches the form itself
    ''' rather than a focused child control.
    ''' </summary>
    Private Sub ER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub ER_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If Not exlParser Is Nothing Then
                ' Runs for every way of closing, including Finish, Cancel and Escape.
                exlParser.DisposeExcelObject()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Button Events"

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub btn_Back_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Back.Click
        Try
            pnlTwo.Visible = False
            pnlOne.Visible = True
            pnlOne.BringToFront()
            btn_Back.Enabled = False
            btn_Next.Enabled = True
            btn_Finish.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub btn_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        Try
            ep.ClearErrors()

            If bte_ExcelBrowse.Text.Trim = "" Then
                ep.SetError(bte_ExcelBrowse, "Select a File in order to Proceed")
                ep.SetIconAlignment(bte_ExcelBrowse, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If lst_SelectedSheets.Items.Count = 0 Then
                ep.SetError(Chk_ColumnHeader, "Select a sheet before proceeding")
                ep.SetIconAlignment(Chk_ColumnHeader, System.Windows.Forms.ErrorIconAlignment.BottomRight)
                Exit Sub
            End If

            Dim tempObj As SelectedSheets
            ' The first invalid sheet stops the step. Its name goes into the message because the
            ' icon sits on txt_Range whichever sheet is selected.
            For Each tempObj In lst_SelectedSheets.Items
                If Not CheckRange(tempObj) Then
                    ep.SetError(txt_Range, "Entered range of " & tempObj.SheetName & " is not valid")
                    ep.SetIconAlignment(txt_Range, System.Windows.Forms.ErrorIconAlignment.BottomLeft)
                    Exit Sub
                End If
            Next

            ' With no parser the grid stays unfilled, yet the wizard still moves to the second
            ' step.
            If Not exlParser Is Nothing Then
                ' The parser gets the list box itself and reads the SelectedSheets items from it,
                ' including the Range entered for each sheet.
                exlParser.Selectedsheet = lst_SelectedSheets
                exlParser.FirstRowHeader = Chk_ColumnHeader.Checked
                exlParser.ParseExcelSheet()
                mGeneratedTable = exlParser.GeneratedTable

                'Without range selection parser will give error.
                'Hence change will be done from here instead of class
                ' A column selected on an earlier Next is let go before the grid is rebound.
                DGC_Data.ClearSelection()
                DGC_Data.SelectionMode = DataGridViewSelectionMode.CellSelect
                DGC_Data.DataSource = mGeneratedTable


                Dim oColum As DataGridViewColumn
                For Each oColum In DGC_Data.Columns
                    oColum.SortMode = DataGridViewColumnSortMode.NotSortable
                Next

                ' DataGridView refuses FullColumnSelect while any column still sorts
                ' automatically, and throws. So this switch must follow the NotSortable loop, and
                ' CellSelect must be in place before the DataSource binds new columns.
                DGC_Data.SelectionMode = DataGridViewSelectionMode.FullColumnSelect
                ' Selecting column 0 raises ColumnStateChanged, which sets CurrentColumn and syncs
                ' the skip and type controls. A table with no columns makes this throw.
                DGC_Data.Columns(0).Selected = True
            End If

            ' Modify and Execute reapply the saved skip flags and types. The loaded XML must
            ' contain a ColumnDefination table.
            If ClsConstant.AppMode = ClsConstant.eMODE.Modify Or ClsConstant.AppMode = ClsConstant.eMODE.Execute Then
                Grid_Details()
            End If

            pnlOne.Visible = False
            pnlTwo.Visible = True
            pnlTwo.BringToFront()
            btn_Back.Enabled = True
            btn_Next.Enabled = False
            btn_Finish.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub btn_Finish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Finish.Click
        Try
            ' Every grid column, skipped or not, is added first so that index i in the copy loop
            ' matches the grid's cells. Skipped columns are removed by name only after all rows
            ' are copied. Each column takes the ValueType picked in cmb_DataType, so a cell that
            ' cannot be converted throws and the dialog stays open.
            Dim Col_Names As New ArrayList
            mReturnTable = New DataTable

            For Each oColumn As DataGridViewColumn In DGC_Data.Columns
                mReturnTable.Columns.Add(oColumn.Name, oColumn.ValueType)
                If oColumn.Tag = True Then
                    Col_Names.Add(oColumn.Name)
                End If
            Next

            Dim row As DataRow
            For Each row1 As DataGridViewRow In DGC_Data.Rows
                row = mReturnTable.NewRow()
                For i As Integer = 0 To DGC_Data.Columns.Count - 1
                    Try
                        row(i) = row1.Cells(i).Value
                    Catch ex As Exception
                        Throw New Exception(ex.Message)
                    End Try
                Next
                mReturnTable.Rows.Add(row)
            Next

            For Each kn As Object In Col_Names
                mReturnTable.Columns.Remove(kn)
            Next


            ' The rows below go into ds_details.Tables("FileDetails"), so that table must exist in
            ' the set after this call.
            ds_details = ClsConstant.ExcelFileData(ds_details)

            Dim Count As Integer
            ' Writes one FileDetails row per available sheet. The fields are: its position in
            ' lst_AvailableSheets, file name, path, header flag, full "Name[Range]" text, whether
            ' it is selected, the user range, and its 1-based place in lst_SelectedSheets.
            ' Example: with sheets A, B and C where B was added before A, A gets order 2, B gets
            ' order 1, and C gets False, "" and 0. Added_Sheets reads fields 4, 6 and 7 by
            ' position.
            For Count = 0 To lst_AvailableSheets.Items.Count - 1
                Dim tmp_sht As String = lst_AvailableSheets.Items(Count).ToString()
                tmp_sht = tmp_sht.Substring(0, tmp_sht.IndexOf("["))
                Dim flag As Integer = 0, i As Integer = 0
                For Each eachsheet As SelectedSheets In lst_SelectedSheets.Items
                    i = i + 1
                    If eachsheet.SheetName = tmp_sht Then
                        ds_details.Tables("FileDetails").Rows.Add(Count, ClsConstant.FileName.ToString, ClsConstant.FilePath.ToString, Chk_ColumnHeader.Checked, lst_AvailableSheets.Items(Count).ToString, True, eachsheet.Range, i)
                        flag = flag + 1
                        Exit For
                    End If
                Next
                If flag = 0 Then
                    ds_details.Tables("FileDetails").Rows.Add(Count, ClsConstant.FileName.ToString, ClsConstant.FilePath.ToString, Chk_ColumnHeader.Checked, lst_AvailableSheets.Items(Count).ToString, False, "", 0)
                End If
            Next

            ' The rows below need ds_details.Tables("ColumnDefination"). Field 3 is the column's
            ' ValueType; on reload, Grid_Details matches it against "System.Double",
            ' "System.String" and "System.DateTime".
            ds_details = ClsConstant.ExcelColDefination(ds_details)

            Dim k As Integer = 0
            Dim Col As DataGridViewColumn
            For Each Col In DGC_Data.Columns
                If Col.Tag = True Then
                    ds_details.Tables("ColumnDefination").Rows.Add(k, Col.Name, True, Col.ValueType, False, "", "")
                ElseIf Col.Tag = False Or Col.Tag = Nothing Then
                    ds_details.Tables("ColumnDefination").Rows.Add(k, Col.Name, False, Col.ValueType, False, "", "")
                End If
                k = k + 1
            Next

            ds_details = ClsConstant.InterValGrouping(ds_details)

            ' DataSet.Tables.Add throws for a second table named "Viewer", so any earlier one is
            ' removed first.
            If ds_details.Tables.Contains("Viewer") Then
                ds_details.Tables.Remove("Viewer")
            End If

            Dim returnTable As DataTable
            returnTable = mReturnTable
            returnTable.TableName = "Viewer"
            ' returnTable, mReturnTable and, after the next lines, mGeneratedTable all refer to
            ' one table. GeneratedTable and Ddetails.Tables("Viewer") are therefore the same
            ' object.
            ds_details.Tables.Add(returnTable)

            DGC_Data.DataSource = Nothing
            mGeneratedTable = Nothing
            mGeneratedTable = mReturnTable
            mGeneratedTable.TableName = "Viewer"
            ' Keeps the text after the last "\": "C:\Data\Book1.xlsx" gives "Book1.xlsx". With no
            ' "\", LastIndexOf returns -1 and the whole text is kept.
            fileNames = bte_ExcelBrowse.Text.Substring(bte_ExcelBrowse.Text.LastIndexOf("\") + 1, bte_ExcelBrowse.Text.Length - (bte_ExcelBrowse.Text.LastIndexOf("\") + 1))
            mprogessID = exlParser.ProcIdXL
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        ' Reached only when every step in the Try succeeded. Any exception, including one raised
        ' at ProcIdXL when exlParser is Nothing, exits above with the form still open.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub


    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        Try
            ep.ClearErrors()

            If lst_AvailableSheets.SelectedIndex = -1 Then
                Exit Sub
            End If

            'To check no duplicate sheet is getting added to lst_SelectedSheets
            If ItemPresent(lst_AvailableSheets.Items(lst_AvailableSheets.SelectedIndex)) = True Then
                ep.SetError(Chk_ColumnHeader, "Selected sheet already added")
                ep.SetIconAlignment(Chk_ColumnHeader, System.Windows.Forms.ErrorIconAlignment.BottomRight)
                Exit Sub
            End If

            Dim strRange As String, tmpSheet As String
            tmpSheet = lst_AvailableSheets.SelectedItem
            ' Available items read "Name[Range]". For "Sheet1[A1:D20]" the "[" is at 6, so this
            ' takes 14 - 1 - 7 = 6 characters from 7, giving "A1:D20" without the closing bracket.
            ' The next line gives "Sheet1". An item without "[" makes IndexOf return -1, and
            ' Substring throws.
            strRange = tmpSheet.Substring(tmpSheet.IndexOf("[") + 1, tmpSheet.Length - 1 - (tmpSheet.IndexOf("[") + 1))
            tmpSheet = tmpSheet.Substring(0, tmpSheet.IndexOf("["))
            lst_SelectedSheets.Items.Add(New SelectedSheets(tmpSheet, strRange))

            ' Names are joined with "|", for example "Sheet1|Sheet2". Only this button appends
            ' here; the double-click path adds the sheet without touching ClsConstant.SheetsAdded.
            If ClsConstant.SheetsAdded.ToString = "" Then
                ClsConstant.SheetsAdded = tmpSheet.ToString
            Else
                ClsConstant.SheetsAdded = ClsConstant.SheetsAdded + "|" + tmpSheet.ToString
            End If

            chk_SkipColumn.Checked = False
            btn_Remove.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub btn_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Remove.Click
        Try
            If lst_SelectedSheets.SelectedIndex = -1 Then
                Exit Sub
            Else
                lst_SelectedSheets.Items.RemoveAt(lst_SelectedSheets.SelectedIndex)
                txt_Range.Text = ""
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Datagrid In Form Control Events"

    Private Sub DGC_Data_ColumnHeaderMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGC_Data.ColumnHeaderMouseDoubleClick
        Try
            Dim Rect As Rectangle = DGC_Data.GetColumnDisplayRectangle(e.ColumnIndex, True)
            txt_ColumnName.Text = DGC_Data.Columns(e.ColumnIndex).HeaderText
            txt_ColumnName.SetBounds(Rect.X, Rect.Y, Rect.Width, Rect.Height)
            txt_ColumnName.Show()
            txt_ColumnName.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub DGC_Data_ColumnStateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnStateChangedEventArgs) Handles DGC_Data.ColumnStateChanged
        Try
            ' ColumnStateChanged also fires when a column is deselected. Returning for the current
            ' index stops a repeat selection from rewriting the controls.
            If CurrentColumn = e.Column.Index Then
                Exit Sub
            End If
            If e.Column.Selected AndAlso (e.StateChanged And DataGridViewElementStates.Selected) <> 0 Then
                ' CurrentColumn is set before the skip box and type box change. Their handlers
                ' write back to DGC_Data.Columns(CurrentColumn), so this order makes those writes
                ' land on the newly selected column.
                CurrentColumn = e.Column.Index
                chk_SkipColumn.Checked = e.Column.Tag
                ' Columns of any other type leave the combo box as it was.
                If e.Column.ValueType.Name = "String" Then
                    cmb_DataType.SelectedIndex = 1
                ElseIf e.Column.ValueType.Name = "Double" Then
                    cmb_DataType.SelectedIndex = 0
                ElseIf e.Column.ValueType.Name = "DateTime" Then
                    cmb_DataType.SelectedIndex = 2
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub DGC_Data_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGC_Data.KeyDown
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub chk_SkipColumn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_SkipColumn.CheckedChanged
        Try
            ' Tag carries the skip flag that btn_Finish_Click reads.
            DGC_Data.Columns(CurrentColumn).Tag = chk_SkipColumn.Checked
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub Chk_ColumnHeader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_ColumnHeader.CheckedChanged
        Try

            If Not exlParser Is Nothing Then
                exlParser.FirstRowHeader = Chk_ColumnHeader.Checked
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "List Box Events"

    Private Sub lst_AvailableSheets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_AvailableSheets.SelectedIndexChanged
        Try
            lst_AvailableSheets.ShowToolTips = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lst_AvailableSheets_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lst_AvailableSheets.MouseMove
        Try
            ' The tooltip shows the selected item, not the one under the pointer.
            lst_AvailableSheets.ToolTip = lst_AvailableSheets.SelectedItem
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lst_AvailableSheets_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_AvailableSheets.DoubleClick
        Try
            ep.ClearErrors()
            If lst_AvailableSheets.SelectedIndex = -1 Then
                Exit Sub
            End If
            'To check no duplicate sheet is getting added to lst_SelectedSheets
            If ItemPresent(lst_AvailableSheets.Items(lst_AvailableSheets.SelectedIndex)) = True Then
                ep.SetError(Chk_ColumnHeader, "Selected sheet already added")
                ep.SetIconAlignment(Chk_ColumnHeader, System.Windows.Forms.ErrorIconAlignment.BottomRight)
                Exit Sub
            End If
            Dim strRange As String, tmpSheet As String
            tmpSheet = lst_AvailableSheets.SelectedItem
            strRange = tmpSheet.Substring(tmpSheet.IndexOf("[") + 1, tmpSheet.Length - 1 - (tmpSheet.IndexOf("[") + 1))
            tmpSheet = tmpSheet.Substring(0, tmpSheet.IndexOf("["))
            lst_SelectedSheets.Items.Add(New SelectedSheets(tmpSheet, strRange))
            chk_SkipColumn.Checked = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lst_SelectedSheets_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lst_SelectedSheets.MouseMove
        Try
            If lst_SelectedSheets.Items.Count = 0 Then
                Exit Sub
            Else
                Me.lst_SelectedSheets.ToolTip = lst_SelectedSheets.SelectedItem.ToString
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub lst_SelectedSheets_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_SelectedSheets.SelectedIndexChanged
        Try
            If Not lst_SelectedSheets.SelectedItem Is Nothing Then
                ' Assigning txt_Range.Text raises txt_Range_TextChanged, which writes the same
                ' value back into this item.
                txt_Range.Text = DirectCast(lst_SelectedSheets.SelectedItem, SelectedSheets).Range
            End If
            lst_SelectedSheets.ShowToolTips = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub lst_SelectedSheets_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_SelectedSheets.DoubleClick
        Try
            ep.ClearErrors()
            If lst_SelectedSheets.SelectedIndex = -1 Then
                Exit Sub
            Else
                lst_SelectedSheets.Items.RemoveAt(lst_SelectedSheets.SelectedIndex)
                txt_Range.Text = ""
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Public Function For Editing of Rule"

    ''' <summary>
    ''' Repeats the setup of ER_Load. Then, only in Execute mode, it reloads the saved choices from
    ''' file_name instead of asking for a file.
    ''' </summary>
    Public Sub EditMode(ByVal file_name As String)
        Try

            DGC_Data.Controls.Add(txt_ColumnName)
            pnlOne.Visible = True
            pnlTwo.Visible = False
            pnlOne.Location = New Point(4, 2)
            pnlOne.Size = New Size(554, 268)
            pnlOne.BringToFront()
            pnlTwo.Location = New Point(4, 2)
            pnlTwo.Size = New Size(554, 268)
            Me.Focus()
            btn_Add.Enabled = False
            btn_Back.Enabled = False
            btn_Remove.Enabled = False
            btn_Finish.Enabled = False

            If ClsConstant.AppMode = ClsConstant.eMODE.Execute Then
                ds_details = New DataSet
                opnFile_name = file_name.ToString

                If Not opnFile_name = "" Then
                    ds_details.ReadXml(opnFile_name)
                End If

                If Not ds_details.Tables.Count = 0 Then
                    If ds_details.Tables.Contains("FileDetails") Then

                        ClsConstant.FileName = Convert.ToString(ds_details.Tables("FileDetails").Rows(0)(1))
                        ClsConstant.FilePath = Convert.ToString(ds_details.Tables("FileDetails").Rows(0)(2))

                        If My.Computer.FileSystem.FileExists(ClsConstant.FilePath) Then

                            bte_ExcelBrowse.Text = ClsConstant.FilePath.ToString
                            Chk_ColumnHeader.Checked = ds_details.Tables("FileDetails").Rows(0)(3)
                            Retrieve_Sheets(ClsConstant.FilePath.Trim)
                            Added_Sheets()
                            btn_Add.Enabled = True
                            btn_Remove.Enabled = True

                        Else
                            MsgBox("File not found.")
                        End If
                    End If
                Else
                    MsgBox("Selected XML file is not proper.")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region "Public Funtion To Open In Execute Mode"

    ''' <summary>
    ''' These let the caller drive the wizard without clicks; the handlers ignore sender and
    ''' arguments.
    ''' </summary>
    Public Sub NextBtnClick()
        btn_Next_Click(New Object, New EventArgs)
    End Sub

    Public Sub FinishBtnClick()
        btn_Finish_Click(New Object, New EventArgs)
    End Sub

#End Region

#Region "Private Methods"
    'To check the duplicate item coming when add/doubleclick buton is pressed
    Private Function ItemPresent(ByVal item As String) As Boolean
        ' Compares only the part before "[", so the same sheet cannot be added twice, whatever its
        ' range.
        Dim tempObj As SelectedSheets
        item = item.Substring(0, item.IndexOf("["))
        For Each tempObj In lst_SelectedSheets.Items
            If tempObj.SheetName = item Then
                Return True

            End If

        Next
        Return False
    End Function

    'needed to validate whether the range entered for any sheet is according to that sheets range
    ' "one-to-one" check
    Private Function CheckRange(ByVal tempObj As SelectedSheets) As Boolean
        ' Checks each comma-separated chunk of Range, such as "B2:C10,A5:D20", against
        ' ActualRange, such as "A1:D20". Letters before ":" form the start column and digits the
        ' start row; after ":" they form the end column and end row. Both corners of every chunk
        ' must lie inside the actual bounds, and the end column may not come before the start
        ' column. An empty Range stands for the whole sheet and passes.
        Try
            '123:222,546:678

            If tempObj.Range = "" Then
                Return True
            End If
            Dim Ch As Char
            Dim bStartCol As Boolean = True
            Dim sStartCol As String = "", sEndCol As String = ""
            Dim sStartRow As String = "", sEndRow As String = ""
            Dim sSheetRange() As String
            Dim sSheetChunk As String
            Dim iCtr As Integer

            'Fultering out "Start ..:.. End" data from sheet range
            For Each Ch In tempObj.ActualRange
                If Ch = ":" Then
                    bStartCol = False
                End If
                If Char.IsLetter(Ch) Then
                    If bStartCol Then
                        sStartCol = sStartCol & Ch
                    Else : sEndCol = sEndCol & Ch
                    End If
                End If
                If Char.IsDigit(Ch) Then
                    If bStartCol Then
                        sStartRow = sStartRow & Ch
                    Else : sEndRow = sEndRow & Ch
                    End If
                End If
            Next

            ' Each chunk needs ":" and row digits on both sides. An empty row part makes
            ' Convert.ToInt32 throw a FormatException, which is rethrown to btn_Next_Click and
            ' shown there instead of the range message.
            sSheetRange = tempObj.Range.Split(",")
            For iCtr = 0 To sSheetRange.Length - 1
                sSheetChunk = sSheetRange(iCtr)

                bStartCol = True
                Dim sSheetCol As String = "", SheetEndCol As String = ""
                Dim sSheetRow As String = "", ShEndRow As String = ""

                For Each Ch In sSheetChunk
                    If Ch = ":" Then
                        bStartCol = False
                    End If
                    If Char.IsLetter(Ch) Then
                        If bStartCol Then
                            sSheetCol = sSheetCol & Ch
                        Else : SheetEndCol = SheetEndCol & Ch
                        End If
                    End If
                    If Char.IsDigit(Ch) Then
                        If bStartCol Then
                            sSheetRow = sSheetRow & Ch
                        Else : ShEndRow = ShEndRow & Ch
                        End If
                    End If
                Next

                'Comparing Col1,Col2 Value with tempObj.ActualRange
                If String.Compare(sSheetCol, sStartCol, True) = -1 Then
                    Return False
                End If

                ' Columns are compared as text, ignoring case, not as column numbers. With
                ' ActualRange "A1:D20", "B2:E5" fails because "E" sorts after "D", and a
                ' two-letter column such as "AA" sorts before "B".
                If String.Compare(sSheetCol, sEndCol, True) = 1 Then
                    Return False
                End If

                'Comparing Row1,Row2 Value with tempObj.ActualRange
                If Convert.ToInt32(sSheetRow) < Convert.ToInt32(sStartRow) Then
                    Return False
                End If
                If Convert.ToInt32(sSheetRow) > Convert.ToInt32(sEndRow) Then
                    Return False
                End If

                If String.Compare(SheetEndCol, sStartCol, True) = -1 Then
                    Return False
                End If
                If String.Compare(SheetEndCol, sEndCol, True) = 1 Then
                    Return False
                End If

                If Convert.ToInt32(ShEndRow) < Convert.ToInt32(sStartRow) Then
                    Return False
                End If
                If Convert.ToInt32(ShEndRow) > Convert.ToInt32(sEndRow) Then
                    Return False
                End If

                'Comparing Col1,Col2 Value
                If String.Compare(SheetEndCol, sSheetCol, True) = -1 Then
                    Return False
                End If

            Next
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
        Return True

    End Function

    Private Sub txt_ColumnName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ColumnName.Leave
        Try
            For Each tempCol As DataGridViewColumn In DGC_Data.Columns
                ' Only columns before the current one are checked for a clashing name, since the
                ' loop stops at CurrentColumn.
                If tempCol.Index = CurrentColumn Then
                    Exit For
                End If

                If txt_ColumnName.Text = tempCol.Name Then
                    ep.SetError(DGC_Data, "Column name already exist")
                    ep.SetIconAlignment(DGC_Data, System.Windows.Forms.ErrorIconAlignment.TopRight)
                    txt_ColumnName.Focus()
                    Exit Sub
                End If

            Next
            ' btn_Finish_Click uses Name for the returned table and for ColumnDefination.
            Me.DGC_Data.Columns(CurrentColumn).Name = txt_ColumnName.Text
            'prevent the post process from changing names.
            Me.DGC_Data.Columns(CurrentColumn).HeaderText = txt_ColumnName.Text
            txt_ColumnName.Hide()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txt_Range_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Range.KeyPress
        Try
            ep.ClearErrors()
            ' Typed letters are upper-cased as they are entered; CheckRange compares columns
            ' ignoring case either way.
            e.KeyChar = Char.ToUpper(e.KeyChar)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txt_Range_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Range.TextChanged
        Try
            ep.ClearErrors()
            If lst_SelectedSheets.SelectedIndex = -1 Then
                ep.SetError(txt_Range, "Select a sheet before giving range")
                ep.SetIconAlignment(txt_Range, System.Windows.Forms.ErrorIconAlignment.TopRight)
                ' Clearing the box raises this handler once more. That pass sets the same empty
                ' text, which raises no further change.
                txt_Range.Text = ""
                Exit Sub
            End If
            ' The range lives on the SelectedSheets object, where CheckRange and the parser read
            ' it later.
            DirectCast(lst_SelectedSheets.SelectedItem, SelectedSheets).Range = txt_Range.Text
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub cmb_DataType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_DataType.SelectedIndexChanged
        Try
            ' Indexes follow the item order Numeric, String, Date. ColumnStateChanged and
            ' Grid_Details use the same mapping.
            If cmb_DataType.SelectedIndex = 0 Then
                DGC_Data.Columns(CurrentColumn).ValueType = GetType(Double)
            ElseIf cmb_DataType.SelectedIndex = 1 Then
                DGC_Data.Columns(CurrentColumn).ValueType = GetType(String)
            ElseIf cmb_DataType.SelectedIndex = 2 Then
                DGC_Data.Columns(CurrentColumn).ValueType = GetType(Date)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub bte_ExcelBrowse_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles bte_ExcelBrowse.ButtonClick
        Try
            ep.ClearErrors()
            Dim brwsFIle As New OpenFileDialog
            brwsFIle.Filter = "Excel 97-2003 Workbook(*.xls)|*.xls|ExcelFiles(*.xlsx)|*.xlsx|Excel Macro-Enabled Workbook(*.xlsm)|*.xlsm|Excel Binary Workbook(*.xlsb)|*.xlsb|Excel Add-In(*.xlam)|*.xlam|Excel Template(*.xltx)|*.xltx|Excel Macro-Enabled Template(*.xltm)|*.xltm|Excel 97-2003 Add-In(*.xla)|*.xla|Excel 97-2003 Template(*.xlt)|*.xlt"
            If brwsFIle.ShowDialog = Windows.Forms.DialogResult.OK Then
                bte_ExcelBrowse.Text = brwsFIle.FileName

                ' strFilename remembers the last chosen path. ClsConstant.FileName and FilePath
                ' change only when the new path differs.
                If strFilename = Nothing Then
                    strFilename = bte_ExcelBrowse.Text.ToString()
                    ClsConstant.FileName = System.IO.Path.GetFileName(strFilename.ToString)
                    ClsConstant.FilePath = strFilename.ToString
                ElseIf Not strFilename.ToString = bte_ExcelBrowse.Text Then
                    strFilename = bte_ExcelBrowse.Text.ToString()
                    ClsConstant.FileName = System.IO.Path.GetFileName(strFilename.ToString)
                    ClsConstant.FilePath = strFilename.ToString
                End If

                Retrieve_Sheets(bte_ExcelBrowse.Text.Trim)
                ' Appends every entry to whatever ClsConstant.SheetsAvl already holds, joined with
                ' "|".
                ClsConstant.SheetsCount = lst_AvailableSheets.Items.Count
                Dim i As Integer
                For i = 0 To lst_AvailableSheets.Items.Count - 1
                    If ClsConstant.SheetsAvl.ToString = "" Then
                        ClsConstant.SheetsAvl = Convert.ToString(lst_AvailableSheets.Items(i))
                    Else
                        ClsConstant.SheetsAvl = ClsConstant.SheetsAvl.ToString + "|" + Convert.ToString(lst_AvailableSheets.Items(i))
                    End If
                Next

                btn_Add.Enabled = True

            End If
            Me.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub Retrieve_Sheets(ByVal FileName As String)
        Try
            lst_AvlSheets = New DevExpress.XtraEditors.ListBoxControl
            exlParser = New ExcelFileParser(FileName.ToString)
            ' ExcelFile is taken from bte_ExcelBrowse, not from FileName, so the box must already
            ' hold the path. Both callers set it just before.
            exlParser.ExcelFile = bte_ExcelBrowse.Text.Trim

            ' Both lists are cleared, so picking a workbook again, even the same one, drops every
            ' selected sheet and its range.
            If lst_AvailableSheets.Items.Count > 0 Then
                lst_AvailableSheets.Items.Clear()
            End If

            If lst_SelectedSheets.Items.Count > 0 Then
                lst_SelectedSheets.Items.Clear()
            End If

            lst_AvailableSheets.Items.AddRange(exlParser.GetSheet())
            For i As Integer = 0 To exlParser.GetSheet().Length - 1
                Dim tmpSheet As String
                tmpSheet = exlParser.GetSheet()(i)
                tmpSheet = tmpSheet.Substring(0, tmpSheet.IndexOf("["))
                lst_AvlSheets.Items.Add(tmpSheet)
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Added_Sheets()
        Try
            Dim Count As Integer = 1
            Dim i As Integer
            If ds_details.Tables.Contains("FileDetails") Then

                ' Restores the saved selection. Field 7 holds the 1-based order the sheet had in
                ' lst_SelectedSheets. In one pass over the rows, a row is taken only when that
                ' order equals Count, the next expected number. Sheets whose name is no longer in
                ' the workbook are listed in lbl_sheets instead.
                For i = 0 To ds_details.Tables("FileDetails").Select("SheetsAdded=True").Count - 1
                    Dim tmp_sheet As String
                    tmp_sheet = ds_details.Tables("FileDetails").Select("SheetsAdded=True")(i).ItemArray(4).ToString
                    tmp_sheet = tmp_sheet.Substring(0, tmp_sheet.IndexOf("["))

                    If (lst_AvlSheets.Items.Contains(tmp_sheet)) Then
                        If ds_details.Tables("FileDetails").Select("SheetsAdded=True")(i).ItemArray(7) = Count Then
                            Dim str_sheet As String
                            str_sheet = ds_details.Tables("FileDetails").Select("SheetsAdded=True")(i).ItemArray(4)
                            Dim strRange As String, tmpSheet As String
                            tmpSheet = str_sheet
                            strRange = ""
                            If (ds_details.Tables("FileDetails").Select("SheetsAdded=True")(i).ItemArray(6)) = "" Then
                                strRange = tmpSheet.Substring(tmpSheet.IndexOf("[") + 1, tmpSheet.Length - 1 - (tmpSheet.IndexOf("[") + 1))
                            Else
                                strRange = tmpSheet.Substring(tmpSheet.IndexOf("[") + 1, tmpSheet.Length - 1 - (tmpSheet.IndexOf("[") + 1))
                            End If
                            tmpSheet = tmpSheet.Substring(0, tmpSheet.IndexOf("["))
                            lst_SelectedSheets.Items.Add(New SelectedSheets(tmpSheet, strRange))
                            Count = Count + 1
                        End If
                        ' Stops once Count has passed the number of rows marked as added, that is,
                        ' once all of them are restored.
                        If Count = ds_details.Tables("FileDetails").Select("SheetsAdded=True").Count + 1 Then
                            Exit For
                        End If
                    Else
                        Dim str_sheet As String = ""
                        lbl_sheets.Visible = True
                        If lbl_sheets.Text = "" Then
                            str_sheet = ds_details.Tables("FileDetails").Select("SheetsAdded=True")(i).ItemArray(4).ToString
                            lbl_sheets.Text = "Sheets Not exists : " + str_sheet.ToString
                        Else
                            str_sheet = ds_details.Tables("FileDetails").Select("SheetsAdded=True")(i).ItemArray(4).ToString
                            lbl_sheets.Text = lbl_sheets.Text.ToString + "," + str_sheet.ToString
                        End If

                    End If

                Next
            End If

            If ds_details.Tables.Contains("FileDetails") Then
                Count = 1
                For i = 0 To ds_details.Tables("FileDetails").Select("SheetsAdded=True").Count - 1
                    Dim tmp_sheet As String
                    tmp_sheet = ds_details.Tables("FileDetails").Select("SheetsAdded=True")(i).ItemArray(4).ToString
                    tmp_sheet = tmp_sheet.Substring(0, tmp_sheet.IndexOf("["))
                    If (lst_AvlSheets.Items.Contains(tmp_sheet)) Then
                        If ds_details.Tables("FileDetails").Select("SheetsAdded=True")(i).ItemArray(7) = Count Then
                            Dim str_sheet As String
                            str_sheet = ds_details.Tables("FileDetails").Select("SheetsAdded=True")(i).ItemArray(4)
                            Dim tmpSheet As String
                            tmpSheet = str_sheet
                            tmpSheet = tmpSheet.Substring(0, tmpSheet.IndexOf("["))
                            ' The item is selected before txt_Range.Text is assigned, because
                            ' txt_Range_TextChanged stores the text into whichever SelectedSheets
                            ' item is selected. Without a selection it clears the box instead.
                            lst_SelectedSheets.SelectedIndex = Count - 1
                            lst_SelectedSheets.SelectedItem = tmpSheet
                            txt_Range.Text = ds_details.Tables("FileDetails").Select("SheetsAdded=True")(i).ItemArray(6)
                            Count = Count + 1
                        End If
                        If Count = ds_details.Tables("FileDetails").Select("SheetsAdded=True").Count + 1 Then
                            Exit For
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' For each saved column definition, the grid column of the same name is selected and given the
    ''' saved skip flag and type. Selecting raises ColumnStateChanged, and setting the two controls
    ''' raises their handlers, which write the same values to CurrentColumn. Saved rows whose name
    ''' matches no column are ignored.
    ''' </summary>
    Private Sub Grid_Details()
        Try
            Dim index As Integer
            For index = 0 To ds_details.Tables("ColumnDefination").Rows.Count - 1
                For Each Coll As Object In DGC_Data.Columns
                    If ds_details.Tables("ColumnDefination").Rows(index).Item(1).ToString = CType(Coll, System.Windows.Forms.DataGridViewColumn).Name Then
                        CType(Coll, System.Windows.Forms.DataGridViewColumn).SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
                        DGC_Data.Columns(CType(Coll, System.Windows.Forms.DataGridViewColumn).Name).Selected = True
                        chk_SkipColumn.Checked = ds_details.Tables("ColumnDefination").Rows(index).Item(2)
                        CType(Coll, System.Windows.Forms.DataGridViewColumn).Tag = ds_details.Tables("ColumnDefination").Rows(index).Item(2)
                        If ds_details.Tables("ColumnDefination").Rows(index).Item(3) = "System.Double" Then
                            cmb_DataType.SelectedIndex = 0
                            CType(Coll, System.Windows.Forms.DataGridViewColumn).ValueType = GetType(Double)
                        ElseIf ds_details.Tables("ColumnDefination").Rows(index).Item(3) = "System.String" Then
                            cmb_DataType.SelectedIndex = 1
                            CType(Coll, System.Windows.Forms.DataGridViewColumn).ValueType = GetType(String)
                        ElseIf ds_details.Tables("ColumnDefination").Rows(index).Item(3) = "System.DateTime" Then
                            cmb_DataType.SelectedIndex = 2
                            CType(Coll, System.Windows.Forms.DataGridViewColumn).ValueType = GetType(Date)
                        End If
                        Exit For
                    End If
                Next
            Next
            DGC_Data.SelectionMode = DataGridViewSelectionMode.FullColumnSelect
            DGC_Data.Columns(0).Selected = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "HelpButton"

    Private Sub ER_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Try
            Dim proc As New System.Diagnostics.Process
            ' Opened with the shell "Open" verb from the application folder. A missing file ends
            ' in the error message.
            proc.StartInfo.FileName = Application.StartupPath & "\Excel Data Analyser.chm"
            proc.StartInfo.Verb = "Open"
            proc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proc.Start()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
