' Runs a two-step wizard that turns one table of an XML data file into a typed DataTable plus a
' DataSet describing how it was built. In step one the file is read into ds_data and exactly one
' of its tables is chosen; Next binds that table to the grid, where each column gets a type and a
' skip flag kept in its ValueType and Tag. Finish copies the grid into a table named "Viewer",
' drops skipped columns, and records the file, table and column choices in ds_details. When
' ClsConstant.AppMode is not 0, Load first reads a details XML saved earlier and restores the file
' and table; Next restores the column settings only when AppMode is 1.
Imports System.IO
Imports System.Data.OleDb
Imports DevExpress.LookAndFeel

Public Class XMLViewer

#Region "- Variable Decleration -"
    ''' <summary>
    ''' Only the fields from ds_details down to str_TableName are read or written in the code shown;
    ''' the connection, adapter, parser, DtSet, opn aside, belong to no step of the wizard.
    ''' </summary>
    Dim MyConnection As System.Data.OleDb.OleDbConnection
    Dim DtSet As System.Data.DataSet
    Dim exlParser As ExcelFileParser
    Dim MyCommand As System.Data.OleDb.OleDbDataAdapter
    Private mReturnTable As System.Data.DataTable
    Private mGeneratedTable As DataTable
    ''' <summary>
    ''' Index of the grid column whose settings the skip box and type combo show; -1 means no column
    ''' has been taken up yet.
    ''' </summary>
    Private CurrentColumn As Integer = -1
    Private fileNames As String = ""
    Private strFilename As String
    Dim opn As OpenFileDialog
    Dim opnFile_name As String = ""
    ''' <summary>
    ''' Holds the metadata tables FileDetails, TableData, ColumnData and Viewer, either read from a
    ''' saved details XML on Load or rebuilt on Finish.
    ''' </summary>
    Dim ds_details As New DataSet()
    ''' <summary>
    ''' Every table inferred from the chosen data XML; the wizard picks one of these by name.
    ''' </summary>
    Dim ds_data As New DataSet()
    ''' <summary>
    ''' Name of the one table chosen, set by Add, double-click or Retrieve_Sheets and used by Next
    ''' and Finish.
    ''' </summary>
    Private str_TableName As String = ""

#End Region

#Region "- Property -"

    ''' <summary>
    ''' The chosen table while the grid is being edited, replaced on Finish by the typed "Viewer"
    ''' table.
    ''' </summary>
    Public ReadOnly Property GeneratedTable() As DataTable
        Get
            Return mGeneratedTable
        End Get
    End Property

    ''' <summary>
    ''' File name without its folder, filled only on a Finish that gets through without error.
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

#Region "- Form Events -"

    Private Sub XMLViewer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Closing without setting DialogResult means the caller does not see OK.
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub XMLViewer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub XMLViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            DevExpress.Skins.SkinManager.EnableFormSkins()
            DevExpress.UserSkins.BonusSkins.Register()
            UserLookAndFeel.Default.SetSkinStyle("VS2010")

            ' Making the text box a child of the grid lets the header double-click place it with
            ' grid-relative coordinates right over a column header.
            DGC_Data.Controls.Add(txt_ColumnName)

            ' Both panels share the same spot and size, so each step is shown by switching which
            ' one is visible.
            pnlOne.Visible = True
            pnlTwo.Visible = False

            pnlOne.Location = New Point(4, 2)
            pnlOne.Size = New Size(554, 268)
            pnlOne.BringToFront()

            pnlTwo.Location = New Point(4, 2)
            pnlTwo.Size = New Size(554, 268)

            Me.Focus()

            ' Buttons start disabled and are turned on only once a file has been read, a table
            ' added, or the wizard moved to step two.
            btn_Add.Enabled = False
            btn_Back.Enabled = False
            btn_Remove.Enabled = False
            btn_Finish.Enabled = False

            ' Mode 0 starts with empty metadata; any other mode reopens a saved details file.
            If ClsConstant.AppMode = 0 Then

                ds_details = New DataSet()
            Else
                ds_details = New DataSet()

                opn = New OpenFileDialog()
                opn.Filter = "XML Files(*.XML)|*.xml"
                opn.ShowDialog()

                ' A cancelled dialog leaves FileName empty, so nothing is read, Tables.Count stays
                ' 0, and the form opens empty.
                opnFile_name = opn.FileName.ToString()

                If opnFile_name <> "" Then
                    ds_details.ReadXml(opnFile_name, XmlReadMode.InferSchema)
                End If

                If ds_details.Tables.Count <> 0 Then
                    If ds_details.Tables.Contains("FileDetails") Then

                        ' Reads the first row of the first table, laid out as Finish writes
                        ' FileDetails: item 1 the file name, item 2 the full path.
                        ClsConstant.FileName = Convert.ToString(ds_details.Tables(0).Rows(0).Item(1))
                        ClsConstant.FilePath = Convert.ToString(ds_details.Tables(0).Rows(0).Item(2))

                        If My.Computer.FileSystem.FileExists(ClsConstant.FilePath) = True Then

                            bte_ExcelBrowse.Text = ClsConstant.FilePath.ToString()


                            If bte_ExcelBrowse.Text <> "" Then
                                ds_data.Tables.Clear()

                                ' Clearing first matters because ReadXml merges into whatever
                                ' tables ds_data already holds.
                                ds_data.ReadXml(bte_ExcelBrowse.Text, XmlReadMode.InferSchema)
                                lst_AvailableSheets.Items.Clear()
                                For i = 0 To ds_data.Tables.Count - 1
                                    lst_AvailableSheets.Items.Add(ds_data.Tables(i).TableName.ToString())
                                Next
                                btn_Add.Enabled = True
                            End If


                            ' Runs after ds_data is filled because it checks each saved table name
                            ' against the tables just read.
                            Retrieve_Sheets(ClsConstant.FilePath.Trim())

                            btn_Add.Enabled = True
                            btn_Remove.Enabled = True
                        Else
                            MsgBox("File not found.")
                        End If

                    End If
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub bte_ExcelBrowse_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles bte_ExcelBrowse.ButtonClick
        Dim BrowseOp As New OpenFileDialog()
        Try

            ep.ClearErrors()
            BrowseOp.Filter = "Xml Files(*.xml)|*.xml"

            ' The list is refilled even on Cancel, from whatever path the edit box already holds,
            ' so an earlier file is simply reread.
            If BrowseOp.ShowDialog() = Windows.Forms.DialogResult.OK Then
                bte_ExcelBrowse.Text = BrowseOp.FileName
                lbl_File.Visible = True
                lbl_filename.Visible = True
                lbl_filename.Text = BrowseOp.SafeFileName.ToString()
            End If

            If bte_ExcelBrowse.Text <> "" Then
                ' A new file resets both lists and the chosen table name so nothing from the
                ' previous file lingers.
                ds_data.Tables.Clear()

                ds_data.ReadXml(bte_ExcelBrowse.Text, XmlReadMode.InferSchema)

                lst_AvailableSheets.Items.Clear()
                lst_SelectedSheets.Items.Clear()
                str_TableName = ""

                For i = 0 To ds_data.Tables.Count - 1
                    lst_AvailableSheets.Items.Add(ds_data.Tables(i).TableName.ToString())
                Next
                btn_Add.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lst_AvailableSheets_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_AvailableSheets.DoubleClick
        Try
            ep.ClearErrors()

            lbl_Data.Visible = False

            Dim strSelected As String
            If Me.lst_AvailableSheets.SelectedIndex = -1 Then
                Exit Sub
            End If
            ' At most one table may be chosen: adding is allowed while the list is empty, so with
            ' 0 items the pick goes in and with 1 it is refused with a message.
            If lst_SelectedSheets.Items.Count <> 1 Then
                strSelected = Me.lst_AvailableSheets.SelectedItem
                lst_SelectedSheets.Items.Add(strSelected)
                ' The last table added is the one Next will bind.
                str_TableName = strSelected
                btn_Remove.Enabled() = True
            Else
                lbl_Data.Visible = True
                lbl_Data.Text = "Cant Add multiple Tables"
                ep.SetError(lbl_Data, "Cant Add multiple Tables")
                ep.SetIconAlignment(lbl_Data, ErrorIconAlignment.TopLeft)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lst_SelectedSheets_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_SelectedSheets.DoubleClick
        Try

            ep.ClearErrors()

            lbl_Data.Visible = False

            Dim strSelected As String
            If Me.lst_SelectedSheets.SelectedIndex = -1 Then
                Exit Sub
            End If
            ' Removal happens only when the list holds its single item, which returns the wizard
            ' to no table chosen.
            If Me.lst_SelectedSheets.Items.Count = 1 Then
                strSelected = Me.lst_SelectedSheets.SelectedItem
                Me.lst_SelectedSheets.Items.Remove(strSelected)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        Try

            ep.ClearErrors()

            lbl_Data.Visible = False

            Dim strSelected As String
            If Me.lst_AvailableSheets.SelectedIndex = -1 Then
                Exit Sub
            End If
            ' Same one-table rule as the double-click on the available list.
            If lst_SelectedSheets.Items.Count <> 1 Then

                lbl_Data.Visible = False
                strSelected = Me.lst_AvailableSheets.SelectedItem
                lst_SelectedSheets.Items.Add(strSelected)
                str_TableName = strSelected
                btn_Remove.Enabled() = True
            Else
                lbl_Data.Visible = True
                lbl_Data.Text = "Cant Add multiple Tables"
                ep.SetError(lbl_Data, "Cant Add multiple Tables")
                ep.SetIconAlignment(lbl_Data, ErrorIconAlignment.TopLeft)

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Remove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Remove.Click
        Try

            ep.ClearErrors()

            lbl_Data.Visible = False

            Dim strSelected As String
            If Me.lst_SelectedSheets.SelectedIndex = -1 Then
                Exit Sub
            End If
            If Me.lst_SelectedSheets.Items.Count = 1 Then
                strSelected = Me.lst_SelectedSheets.SelectedItem
                Me.lst_SelectedSheets.Items.Remove(strSelected)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns to step one without touching the grid, so column settings made so far remain on its
    ''' columns.
    ''' </summary>
    Private Sub btn_Back_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Back.Click
        Try
            pnlTwo.Visible = False
            pnlOne.Visible = True
            pnlOne.BringToFront()
            btn_Back.Enabled = False
            btn_Next.Enabled = True
            btn_Finish.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        Try

            ep.ClearErrors()

            ' Step two needs both a file path and exactly one chosen table; each gap shows its own
            ' error and stays on step one.
            If bte_ExcelBrowse.Text.Trim() = "" Then
                ep.SetError(bte_ExcelBrowse, "Select a File in order to Proceed")
                ep.SetIconAlignment(bte_ExcelBrowse, ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If lst_SelectedSheets.Items.Count = 0 Then
                lbl_Data.Visible = True
                lbl_Data.Text = "Add Tables in order to Proceed"
                ep.SetError(lbl_Data, "Add Tables to proceed")
                ep.SetIconAlignment(lbl_Data, ErrorIconAlignment.TopLeft)
                Exit Sub
            End If

            ' Looked up by name in ds_data, so the name kept in str_TableName must match a table
            ' in the file now loaded.
            mGeneratedTable = ds_data.Tables(str_TableName)


            ' Setting FullColumnSelect while any column still has automatic sorting throws. So the
            ' grid stays in CellSelect until every column is made NotSortable, and only then
            ' switches to whole-column selection. A column selected on an earlier Next is let go
            ' before the grid is rebound.
            DGC_Data.ClearSelection()
            DGC_Data.SelectionMode = DataGridViewSelectionMode.CellSelect
            DGC_Data.DataSource = mGeneratedTable

            For Each column As DataGridViewColumn In DGC_Data.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            DGC_Data.SelectionMode = DataGridViewSelectionMode.FullColumnSelect
            ' Clearing the index before selecting column 0 keeps the ColumnStateChanged guard from
            ' skipping it, so the skip box and type combo are refreshed for the new binding.
            CurrentColumn = -1
            DGC_Data.Columns(0).Selected = True

            If ClsConstant.AppMode = 1 Then
                ' Saved column settings are applied only in mode 1, after the grid is rebound and
                ' made unsortable.
                Call Grid_Details()
            End If

            pnlOne.Visible = False
            pnlTwo.Visible = True

            pnlTwo.BringToFront()

            btn_Back.Enabled = True
            btn_Next.Enabled = False
            btn_Finish.Enabled = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Finish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Finish.Click
        Try
            Dim datRemoveColumns As ArrayList = New ArrayList()

            mReturnTable = New DataTable()

            For Each column As DataGridViewColumn In DGC_Data.Columns
                ' Each output column takes the type chosen in the combo, so assigning cells below
                ' converts values, and a value that cannot be converted raises an error that ends
                ' Finish with a message and leaves the form open.
                mReturnTable.Columns.Add(column.Name, column.ValueType)
                ' Tag holds the skip flag; a column whose Tag was never set compares as not
                ' skipped.
                If column.Tag = True Then
                    datRemoveColumns.Add(column.Name)
                End If
            Next

            Dim drow As DataRow
            Dim j As Integer

            For Each row As DataGridViewRow In DGC_Data.Rows
                drow = mReturnTable.NewRow()
                ' Cells are copied by position, which needs every grid column present; skipped
                ' columns are therefore removed only after all rows are copied.
                For j = 0 To DGC_Data.Columns.Count - 1
                    Try
                        drow(j) = row.Cells(j).Value
                    Catch ex As Exception
                        Throw New Exception(ex.Message)
                    End Try
                Next
                mReturnTable.Rows.Add(drow)
            Next
            For Each strColumn As Object In datRemoveColumns
                mReturnTable.Columns.Remove(strColumn)
            Next
            ' The table returned here must hold FileDetails with three columns, filled as (1, file
            ' name, full path), the layout Load reads back.
            ds_details = ClsConstant.XMLFileDetails(ds_details)

            Dim filename As String = IO.Path.GetFileName(bte_ExcelBrowse.Text.ToString())
            ds_details.Tables("FileDetails").Rows.Add(1, filename.ToString(), bte_ExcelBrowse.Text.ToString())

            ds_details = ClsConstant.XMLTableData(ds_details)
            Dim str_ColumnNames As String

            ' Writes one TableData row per table in the file as (index, name, chosen flag, column
            ' names joined by ";"); for a table with columns Id and Name the last value is
            ' "Id;Name".
            For k = 0 To ds_data.Tables.Count - 1
                str_ColumnNames = ""
                For m = 0 To ds_data.Tables(k).Columns.Count - 1
                    If str_ColumnNames = "" Then
                        str_ColumnNames = ds_data.Tables(k).Columns(m).ColumnName
                    Else
                        str_ColumnNames = str_ColumnNames + ";" + ds_data.Tables(k).Columns(m).ColumnName
                    End If
                Next
                If ds_data.Tables(k).TableName.ToString() = str_TableName Then
                    ds_details.Tables("TableData").Rows.Add(k, ds_data.Tables(k).TableName, True, str_ColumnNames.ToString())
                Else
                    ds_details.Tables("TableData").Rows.Add(k, ds_data.Tables(k).TableName, False, str_ColumnNames.ToString())
                End If
            Next

            ' ColumnData gets one row per grid column as (position, name, skip flag, value type),
            ' the layout Grid_Details reads back.
            ds_details = ClsConstant.XMLColData(ds_details)

            Dim j1 As Integer = 0
            For Each column As DataGridViewColumn In DGC_Data.Columns
                If column.Tag = True Then
                    ds_details.Tables("ColumnData").Rows.Add(j1, column.Name, True, column.ValueType)
                ElseIf column.Tag = False Or column.Tag = Nothing Then
                    ds_details.Tables("ColumnData").Rows.Add(j1, column.Name, False, column.ValueType)
                End If
                j1 = j1 + 1
            Next

            ' A DataSet cannot hold two tables with the same name, so an earlier "Viewer" is
            ' dropped before the new one is added.
            If ds_details.Tables.Contains("Viewer") Then
                ds_details.Tables.Remove("Viewer")
            End If

            With mReturnTable
                .TableName = "Viewer"

                ds_details.Tables.Add(mReturnTable)
            End With

            ' Unbinding the grid releases the source table before the form closes.
            DGC_Data.DataSource = Nothing
            mGeneratedTable = Nothing

            mGeneratedTable = mReturnTable

            mGeneratedTable.TableName = "Viewer"

            ' Takes the text after the last backslash: for "C:\data\orders.xml" LastIndexOf gives
            ' 7, so the substring starts at 8 with length 18 - 8 = 10, giving "orders.xml"; with
            ' no backslash it starts at 0 and keeps the whole text.
            fileNames = bte_ExcelBrowse.Text.Substring(bte_ExcelBrowse.Text.LastIndexOf("\") + 1, (bte_ExcelBrowse.Text.Length - (bte_ExcelBrowse.Text.LastIndexOf("\") + 1)))

        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' Reached only when the Try block finishes, since its Catch leaves the Sub first; the
        ' caller can then read GeneratedTable, SelectedFiles and Ddetails.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub chk_SkipColumn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_SkipColumn.CheckedChanged
        Try
            ' Writes to whichever column CurrentColumn names, which is why ColumnStateChanged sets
            ' the index before it changes the box.
            DGC_Data.Columns(CurrentColumn).Tag = chk_SkipColumn.Checked
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmb_DataType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_DataType.SelectedIndexChanged
        Try
            ' Combo positions map to types as 0 Double, 1 String, 2 DateTime; ColumnStateChanged
            ' and Grid_Details use the same mapping.
            If cmb_DataType.SelectedIndex = 0 Then
                DGC_Data.Columns(CurrentColumn).ValueType = GetType(Double)
            ElseIf cmb_DataType.SelectedIndex = 1 Then
                DGC_Data.Columns(CurrentColumn).ValueType = GetType(String)
            ElseIf cmb_DataType.SelectedIndex = 2 Then
                DGC_Data.Columns(CurrentColumn).ValueType = GetType(DateTime)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DGC_Data_ColumnHeaderMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGC_Data.ColumnHeaderMouseDoubleClick
        Try
            ' The rectangle comes back relative to the grid, matching the text box that Load put
            ' inside the grid.
            Dim CellR As Rectangle = DGC_Data.GetColumnDisplayRectangle(e.ColumnIndex, True)

            txt_ColumnName.Text = DGC_Data.Columns(e.ColumnIndex).HeaderText

            txt_ColumnName.SetBounds(CellR.X, CellR.Y, CellR.Width, CellR.Height)
            txt_ColumnName.Show()
            txt_ColumnName.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DGC_Data_ColumnStateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnStateChangedEventArgs) Handles DGC_Data.ColumnStateChanged
        Try
            ' Reselecting the column already shown exits early, so the controls are not reloaded
            ' and no write-back events fire for it.
            If CurrentColumn = e.Column.Index Then
                Exit Sub
            End If

            ' The event fires for other state changes such as display, so only a change whose
            ' Selected bit is set and leaves the column selected is handled.
            If e.Column.Selected AndAlso (e.StateChanged And DataGridViewElementStates.Selected) <> 0 Then
                CurrentColumn = e.Column.Index
                ' Set after CurrentColumn so the CheckedChanged handler it raises writes the same
                ' flag back to this column; an unset Tag converts to False.
                chk_SkipColumn.Checked = e.Column.Tag

                ' A type outside the three names leaves the combo showing its previous choice.
                If e.Column.ValueType.Name = "String" Then
                    cmb_DataType.SelectedIndex = 1
                ElseIf e.Column.ValueType.Name = "Double" Then
                    cmb_DataType.SelectedIndex = 0
                ElseIf e.Column.ValueType.Name = "DateTime" Then
                    cmb_DataType.SelectedIndex = 2
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DGC_Data_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGC_Data.KeyDown
        Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' For each saved ColumnData row, finds the grid column with the same name and restores its
    ''' skip flag and type, then stops searching for that row.
    ''' </summary>
    Private Sub Grid_Details()
        Dim m As Integer

        Try
            For m = 0 To ds_details.Tables("ColumnData").Rows.Count - 1

                For Each column As DataGridViewColumn In DGC_Data.Columns
                    If ds_details.Tables("ColumnData").Rows(m).Item(1).ToString() = column.Name Then
                        column.SortMode = DataGridViewColumnSortMode.NotSortable
                        ' Selecting the column raises ColumnStateChanged, which moves
                        ' CurrentColumn to it, so the control updates below write back to this
                        ' same column.
                        DGC_Data.Columns(column.Name).Selected = True
                        chk_SkipColumn.Checked = ds_details.Tables("ColumnData").Rows(m).Item(2)
                        column.Tag = ds_details.Tables("ColumnData").Rows(m).Item(2)

                        ' Saved types are compared as full type names such as "System.Double"; any
                        ' other text leaves the column's type unchanged.
                        If ds_details.Tables("ColumnData").Rows(m).Item(3) = "System.Double" Then
                            cmb_DataType.SelectedIndex = 0
                            column.ValueType = GetType(Double)
                        ElseIf ds_details.Tables("ColumnData").Rows(m).Item(3) = "System.String" Then
                            cmb_DataType.SelectedIndex = 1
                            column.ValueType = GetType(String)
                        ElseIf ds_details.Tables("ColumnData").Rows(m).Item(3) = "System.DateTime" Then
                            cmb_DataType.SelectedIndex = 2
                            column.ValueType = GetType(DateTime)
                        End If
                        Exit For
                    End If
                Next
            Next

            DGC_Data.SelectionMode = DataGridViewSelectionMode.FullColumnSelect
            ' Ends with column 0 selected so step two opens showing the settings of the first
            ' column.
            DGC_Data.Columns(0).Selected = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the chosen table from saved TableData rows (index, name, chosen flag, column list)
    ''' into the selected list and str_TableName; only rows whose table still exists in ds_data are
    ''' considered.
    ''' </summary>
    Private Sub Retrieve_Sheets(ByVal FileName As String)
        Dim j As Integer

        Try

            str_TableName = ""
            Dim ntable = ""

            For j = 0 To ds_details.Tables("TableData").Rows.Count - 1

                If ds_data.Tables.Contains(ds_details.Tables("TableData").Rows(j).Item(1)) Then
                    ' Only the row flagged as chosen on Finish is put back; names not found in the
                    ' current data file go to the Else branch instead.
                    If ds_details.Tables("TableData").Rows(j).Item(2) = True Then
                        lst_SelectedSheets.Items.Add(ds_details.Tables("TableData").Rows(j).Item(1))
                        str_TableName = ds_details.Tables("TableData").Rows(j).Item(1)
                    End If
                Else
                    If ntable.ToString() = "" Then
                        ntable = "Table(s) missing : " & ds_details.Tables("TableData").Rows(j).Item(1)
                    Else
                        ntable = ntable.ToString() + " ; " & ds_details.Tables("TableData").Rows(j).Item(1)
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
