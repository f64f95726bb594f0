' A three-step wizard form that reads an XML file into a DataSet and lets the user pick one of the
' tables inferred from it. It then lets the user mark columns as skipped and set their value
' types, and on Finish builds a result table. The three panels are chained in a linked list;
' SetPanels moves the current node and enables Back and Next by whether neighbours exist, and the
' Next and Back handlers branch on that node's panel name. The file path lives in
' btnSelectFile.Text, set by the load-time dialog or the select button. Column choices are kept on
' the DGC_Data columns themselves (Tag for skip, ValueType for type), and Finish writes file
' details, column metadata and a "Viewer" table into the shared ds.
Imports System.IO
Imports DevExpress.XtraEditors
Public Class XML_Reader
    Inherits DevExpress.XtraEditors.XtraForm
    '--:Declaring Global variables
    Public Shared ds As DataSet 'use for main dataset
    ''' <summary>
    ''' Holds every table read from the chosen file; Next on step one clears and refills it, and the
    ''' table list and grid on step two index into it.
    ''' </summary>
    Dim ds_data As New DataSet 'Just for maming use of window
    Public Shared GeneratedTable As New DataTable
    Public str_FileName As String = ""
    Dim opn As OpenFileDialog
    Dim opnFile_name As String = ""
    ''' <summary>
    ''' Built by Finish; the same object is then renamed "Viewer" and added to ds.
    ''' </summary>
    Private mReturnTable As DataTable
    ''' <summary>
    ''' Index of the DGC_Data column that the skip checkbox and type combo edit; -1 means none, and
    ''' both handlers exit early while it is negative.
    ''' </summary>
    Private CurrentColumn As Integer = -1


    '--:For dot Navigation throguh panels
    Dim navListforDelimiter As New LinkedList(Of PanelControl)
    Dim navListforFixed As New LinkedList(Of PanelControl)
    ''' <summary>
    ''' Current wizard position; Next and Back read its panel name, and only SetPanels changes it.
    ''' </summary>
    Dim navListNode As LinkedListNode(Of PanelControl)
    ''' <summary>
    ''' Panel shown now, kept so SetPanels can hide it before showing the next one.
    ''' </summary>
    Dim curPanel As PanelControl

    '--:For Reading Data from file
    Dim memoryCache As Cache

#Region "Form Load"
    ''' <summary>
    ''' Resets ds, builds the navigation lists and layout, and shows step one; outside AppMode 0 it
    ''' also opens a file dialog at once.
    ''' </summary>
    Private Sub XML_Reader_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            'Initializing Dataset
            ds = New DataSet

            'Initializing Panel , Linkedlist for navigation
            InitializeList()
            InitializePanel()
            ' Must follow InitializeList, since an empty list has no First node and SetPanels
            ' would throw on lln.Value.
            SetPanels(navListforDelimiter.First)

            'visibility
            pnl_two.Visible = False
            pnl_three.Visible = False
            pnl_one.Visible = True
            pnl_one.BringToFront()
            btn_Back.Enabled = False
            btn_Next.Enabled = True
            btn_Finish.Enabled = False
            lbl_File.Visible = False
            lbl_filename.Visible = False


            ' In AppMode 0 the path is cleared, so Next on step one refuses to continue until a
            ' file is picked with the select button.
            If ClsConstant.AppMode = 0 Then

                'For entire wizard, the panel1 to panel3 should be filled and no necessary to open an file dialog box as in development mode.
                btnSelectFile.Text = ""
                ds = New DataSet
                GeneratedTable = New DataTable
                ' Leaves the Try block, so no dialog is shown in this mode.
                Exit Try
            End If

            ds = New DataSet
            opn = New OpenFileDialog
            opn.Filter = "XML Files(*.XML)|*.xml"
            opn.ShowDialog()
            opnFile_name = opn.FileName.ToString
            ' Cancelling the dialog gives an empty name, so nothing is read. The chosen path is
            ' also placed in btnSelectFile.Text, which Next reads.
            If opnFile_name <> "" Then
                btnSelectFile.Text = opnFile_name

                ' Preloads ds_data, but Next on step one clears it and reads the path again, so
                ' later steps use that second read.
                ds_data.ReadXml(opnFile_name)
                str_FileName = opnFile_name.ToString
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Cancel Form"

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Try
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Copies the step-three grid into a new table, drops skipped columns, and records file and
    ''' column metadata in ds under fixed table names.
    ''' </summary>
    Private Sub btn_Finish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Finish.Click
        Try

            Dim ColumnItems As New ArrayList

            mReturnTable = New DataTable

            ' Table columns take the grid column names and chosen ValueTypes in grid order, and
            ' columns whose Tag is True are listed for removal.
            For Each c2 As DataGridViewColumn In DGC_Data.Columns
                mReturnTable.Columns.Add(c2.Name, c2.ValueType)
                If c2.Tag = True Then
                    ColumnItems.Add(c2.Name)
                End If
            Next

            For Each r As DataGridViewRow In DGC_Data.Rows
                ' The grid's blank new-entry row holds no data and is not copied.
                If r.IsNewRow Then Continue For
                Dim rowdata As DataRow = mReturnTable.NewRow
                ' Cell i goes into column i, which lines up because columns were added in grid
                ' order. A value that does not convert to the chosen type (text into a Double
                ' column, say) is rethrown with the same message, and the outer handler shows it
                ' and ends Finish.
                For i As Integer = 0 To DGC_Data.Columns.Count - 1
                    Try
                        rowdata(i) = r.Cells(i).Value
                    Catch ex As Exception
                        Throw New Exception(ex.Message)
                    End Try
                Next
                mReturnTable.Rows.Add(rowdata)
            Next

            ' Skipped columns are removed only after all rows are copied, so the index-based copy
            ' above still matches grid positions.
            For Each column As Object In ColumnItems
                mReturnTable.Columns.Remove(column)
            Next

            ' The FileDetails row is added right after XMLFileDetails returns ds, and ColumnData
            ' rows after XMLColData.
            ds = ClsConstant.XMLFileDetails(ds)

            Dim fpath As String = Path.GetFileName(btnSelectFile.Text.ToString)
            ' Stores id 1, the bare name and the full path; for "C:\data\a.xml" that is "a.xml"
            ' and "C:\data\a.xml".
            ds.Tables("FileDetails").Rows.Add(1, fpath.ToString, btnSelectFile.Text.ToString)
            ds = ClsConstant.XMLTableData(ds)
            ds = ClsConstant.XMLColData(ds)

            ' Index counts every grid column, skipped ones included. With columns A, B, C and B
            ' skipped, ColumnData gets (0, A, False), (1, B, True) and (2, C, False), while Viewer
            ' holds only A and C.
            Dim index As Integer = 0
            For Each Col As DataGridViewColumn In DGC_Data.Columns
                If Col.Tag = True Then
                    ds.Tables("ColumnData").Rows.Add(index, Col.Name, True, Col.ValueType)
                ElseIf (Col.Tag = False) Or (Col.Tag = Nothing) Then
                    ds.Tables("ColumnData").Rows.Add(index, Col.Name, False, Col.ValueType)
                End If
                index = index + 1
            Next

            ' A DataSet cannot hold two tables with one name, so a Viewer from an earlier Finish
            ' is removed before the new one is added.
            If ds.Tables.Contains("Viewer") Then
                ds.Tables.Remove("Viewer")
            End If
            Dim ReturnTable As DataTable = mReturnTable
            ReturnTable.TableName = "Viewer"
            ds.Tables.Add(ReturnTable)

            fpath = btnSelectFile.Text.Substring((btnSelectFile.Text.LastIndexOf("\") + 1), btnSelectFile.Text.Length - (btnSelectFile.Text.LastIndexOf("\") + 1))
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "Button Click: Select File"
    ''' <summary>
    ''' Clears the error mark. The path and file-name labels change only when the dialog returns OK,
    ''' so cancelling keeps the earlier path.
    ''' </summary>
    Private Sub btnSelectFile_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnSelectFile.ButtonClick
        Dim opnDelimiter As OpenFileDialog = New OpenFileDialog()
        Try
            ep.ClearErrors()
            opnDelimiter.Filter = "Xml Files(*.xml)|*.xml"
            If opnDelimiter.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                btnSelectFile.Text = opnDelimiter.FileName
                lbl_File.Visible = True
                lbl_filename.Visible = True
                lbl_filename.Text = opnDelimiter.SafeFileName.ToString
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Steps forward; step one reads the file and lists its tables, step two binds the chosen table
    ''' into the column-editing grids.
    ''' </summary>
    Private Sub btn_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        Try

            ep.ClearErrors()

            Dim panelname As String
            panelname = navListNode.Value.Name

            If (panelname = pnl_one.Name) Then

                ' An empty path marks the field with an error and stays on step one.
                If btnSelectFile.Text = "" Then
                    ep.SetError(btnSelectFile, "Select a File in order to Proceed")
                    ep.SetIconAlignment(btnSelectFile, ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If

                pnl_one.Visible = False
                pnl_two.Visible = True
                btn_Back.Enabled = True
                btn_Next.Enabled = True
                btn_Finish.Enabled = False
                ' SetPanels resets Back and Next from the new node's neighbours, overriding the
                ' button states set just above.
                SetPanels(navListNode.Next)

                ' The panel being shown is moved to (4,4), and the one left behind is moved below,
                ' to (4,297).
                pnl_two.Location = New Point(4, 4)
                pnl_two.Size = New Size(546, 258)
                pnl_one.Location = New Point(4, 297)
                pnl_one.Size = New Size(546, 258)

                'Step2:Analysis of panel2
                ds_data.Tables.Clear()
                ' InferSchema turns repeating nested elements into separate tables, so one file
                ' can yield several tables. If it yields none, Tables(0) below throws and only the
                ' message box appears.
                ds_data.ReadXml(btnSelectFile.Text, System.Data.XmlReadMode.InferSchema)



                btn_Next.Enabled = True
                lbl_tableCount.Visible = True
                lblTblCount.Visible = True
                lblTblCount.Text = ds_data.Tables.Count.ToString
                lbl_tblList.Visible = True
                lbl_TableName.Visible = True
                ComboBoxEdit1.Visible = True


                ComboBoxEdit1.Properties.Items.Clear()
                For i As Integer = 0 To ds_data.Tables.Count - 1
                    ComboBoxEdit1.Properties.Items.Add(ds_data.Tables(i).TableName.ToString)
                Next

                ' Selecting index 0 raises SelectedIndexChanged, which sets lbl_TableName with a
                ' "Selected Table Name : " prefix; the next line then overwrites it with the plain
                ' name.
                ComboBoxEdit1.SelectedIndex = 0
                lbl_TableName.Text = ComboBoxEdit1.Text
                ' Step three takes its data from gv.DataSource, so the table chosen here is what
                ' gets edited and returned.
                gv.DataSource = ds_data.Tables(0)

            ElseIf (panelname = pnl_two.Name) Then



                pnl_one.Visible = False
                pnl_two.Visible = False
                pnl_three.Visible = True
                btn_Back.Enabled = True
                btn_Next.Enabled = False
                btn_Finish.Enabled = True
                SetPanels(navListNode.Next)

                lbl_tbl.Text = lbl_TableName.Text

                DGC_Data.Size = New Size(536, 204)
                ' Reset so the skip and type controls do nothing until a column is selected in the
                ' new binding.
                CurrentColumn = -1
                ' Both grids bind to the same table, but Finish and the type and skip handlers
                ' read only DGC_Data's columns.
                DGC_Data.DataSource = gv.DataSource
                dgv_DataPreview.DataSource = gv.DataSource
                lbl_tbl.Visible = True
                lbl_tbl.Text = "selected Table : " + lbl_TableName.Text


                pnl_three.Location = New Point(4, 4)
                pnl_three.Size = New Size(546, 258)
                pnl_one.Location = New Point(4, 297)
                pnl_one.Size = New Size(546, 258)
                ' pnl_two is moved aside to (552,292) rather than stacked under pnl_one.
                pnl_two.Location = New Point(552, 292)
                pnl_two.Size = New Size(546, 258)


            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "Next & Back Button"
    ''' <summary>
    ''' Lays the previous panel back at the top, then moves the node back; SetPanels disables Back
    ''' when the first panel is reached. Finish is disabled only when leaving step three.
    ''' </summary>
    Private Sub btn_Back_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Back.Click
        Try


            ep.ClearErrors()

            Dim panelname As String
            panelname = navListNode.Value.Name

            If (panelname = pnl_two.Name) Then
                pnl_one.Location = New Point(4, 4)
                pnl_one.Size = New Size(546, 258)
                pnl_two.Location = New Point(4, 297)
                pnl_two.Size = New Size(546, 258)

            ElseIf (panelname = pnl_three.Name) Then
                'panel travelling
                pnl_two.Location = New Point(4, 4)
                pnl_two.Size = New Size(546, 258)
                pnl_three.Location = New Point(4, 297)
                pnl_three.Size = New Size(546, 258)
                btn_Finish.Enabled = False
            End If
            SetPanels(navListNode.Previous)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "IndexChange Event : Combobox Edit"
    ''' <summary>
    ''' Shows the chosen table from ds_data by the same index as the list, since the list was filled
    ''' in ds_data.Tables order; the source is set to Nothing first so the grid rebuilds its
    ''' columns.
    ''' </summary>
    Private Sub ComboBoxEdit1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEdit1.SelectedIndexChanged
        Try
            lbl_TableName.Text = "Selected Table Name : " + ds_data.Tables(ComboBoxEdit1.SelectedIndex).TableName.ToString
            gv.DataSource = Nothing
            gv.DataSource = ds_data.Tables(ComboBoxEdit1.SelectedIndex)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Skip Column"
    ''' <summary>
    ''' Stores the skip flag in the column's Tag, which Finish reads as True meaning skip.
    ''' </summary>
    Private Sub chk_SkipColumn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_SkipColumn.CheckedChanged
        If CurrentColumn < 0 Then Exit Sub
        Try
            'Set Skip false or True
            DGC_Data.Columns(CurrentColumn).Tag = chk_SkipColumn.Checked
        Catch ex As Exception
            MessageBox.Show(ex.Message, "XML Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Datatype"
    ''' <summary>
    ''' Combo positions map 0 to Double, 1 to String and 2 to DateTime; ColumnStateChanged uses the
    ''' same mapping in reverse. Finish builds its table columns with these types.
    ''' </summary>
    Private Sub cmb_DataType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_DataType.SelectedIndexChanged
        If CurrentColumn < 0 Then Exit Sub
        Try
            If (cmb_DataType.SelectedIndex = 0) Then
                DGC_Data.Columns(CurrentColumn).ValueType = GetType(Double)
            ElseIf (cmb_DataType.SelectedIndex = 1) Then
                DGC_Data.Columns(CurrentColumn).ValueType = GetType(String)
            ElseIf (cmb_DataType.SelectedIndex = 2) Then
                DGC_Data.Columns(CurrentColumn).ValueType = GetType(DateTime)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "ColumnHeader Double Click"
    ''' <summary>
    ''' The header is overlaid with txt_ColumnName for editing. The rectangle and header text always
    ''' come from DGC_Data, whichever of the two grids raised the event.
    ''' </summary>
    Private Sub DataGridView1_ColumnHeaderMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGC_Data.ColumnHeaderMouseDoubleClick, dgv_DataPreview.ColumnHeaderMouseDoubleClick
        Try
            Dim rectangle As Rectangle = DGC_Data.GetColumnDisplayRectangle(e.ColumnIndex, True)
            txt_ColumnName.Text = DGC_Data.Columns(e.ColumnIndex).HeaderText
            txt_ColumnName.SetBounds(rectangle.X, rectangle.Y, rectangle.Width, rectangle.Height)
            txt_ColumnName.Show()

            txt_ColumnName.Focus()
            txt_ColumnName.Visible = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

#Region "Data Gridview state change -- listview control"
    ''' <summary>
    ''' Only a Selected change on a different column moves CurrentColumn. Loading its Tag into the
    ''' checkbox (Nothing gives False) and its type into the combo fires their change handlers,
    ''' which write the same values back to that column. Types other than String, Double and
    ''' DateTime leave the combo unchanged.
    ''' </summary>
    Private Sub DataGridView1_ColumnStateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnStateChangedEventArgs) Handles DGC_Data.ColumnStateChanged, dgv_DataPreview.ColumnStateChanged
        If (CurrentColumn = e.Column.Index) Then 'traversed to same column
        ElseIf (e.StateChanged = DataGridViewElementStates.Selected) Then
            'tag skip 
            CurrentColumn = e.Column.Index
            chk_SkipColumn.Checked = CType(DGC_Data.Columns(CurrentColumn).Tag, Boolean)
            If (DGC_Data.Columns(CurrentColumn).ValueType.Name = "String") Then
                cmb_DataType.SelectedIndex = 1
            ElseIf (DGC_Data.Columns(CurrentColumn).ValueType.Name = "Double") Then
                cmb_DataType.SelectedIndex = 0
            ElseIf (DGC_Data.Columns(CurrentColumn).ValueType.Name = "DateTime") Then
                cmb_DataType.SelectedIndex = 2
            End If
        End If
    End Sub
#End Region

    Private Sub DataGridView1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGC_Data.KeyDown, dgv_DataPreview.KeyDown

    End Sub

#Region "Initializing Linked list for navigation throguh panel window"
    ''' <summary>
    ''' Both lists hold pnl_one, pnl_two and pnl_three in that order.
    ''' </summary>
    Private Sub InitializeList()
        navListforDelimiter.AddFirst(pnl_one)
        navListforDelimiter.AddAfter(navListforDelimiter.First, pnl_two)
        navListforDelimiter.AddLast(pnl_three)

        navListforFixed.AddFirst(pnl_one)
        navListforFixed.AddAfter(navListforFixed.First, pnl_two)
        navListforFixed.AddLast(pnl_three)
    End Sub
#End Region

#Region "Initializing panel for Navigation"
    ''' <summary>
    ''' Only direct children of the form are visited; each Panel other than pnl_one is placed at
    ''' (4,4) at 546 by 258. pnl_two's height is then raised to 345.
    ''' </summary>
    Private Sub InitializePanel()
        For Each c As Control In Me.Controls
            If TypeOf c Is Panel Then
                If Not c.Equals(pnl_one) Then
                    c.Location = New Point(4, 4)
                    c.Width = 546
                    c.Height = 258
                End If
            End If
        Next

        pnl_one.Location = New Point(4, 4)
        pnl_one.Size = New Size(546, 258)
        pnl_two.Height = 345
        DGC_Data.Width = 476
        DGC_Data.Height = 189
    End Sub
#End Region

#Region "set panels"
    ''' <summary>
    ''' Hides the old panel, shows the node's panel, and sets Back and Next by whether the node has
    ''' a previous and next neighbour.
    ''' </summary>
    Private Sub SetPanels(ByVal lln As LinkedListNode(Of PanelControl))
        If curPanel IsNot Nothing Then
            curPanel.Hide()
        End If

        curPanel = lln.Value
        curPanel.Show()


        ' A node outside any list still gets shown, but navListNode and the button states keep
        ' their old values.
        If lln.List Is Nothing Then
            MsgBox("   Node is not linked.", MsgBoxStyle.OkOnly, "TELLEDOR")
        Else
            If lln.Previous Is Nothing Then
                btn_Back.Enabled = False
            Else
                btn_Back.Enabled = True
            End If

            If lln.Next Is Nothing Then
                btn_Next.Enabled = False
            Else
                btn_Next.Enabled = True
            End If
            navListNode = lln

        End If
    End Sub
#End Region

#Region "Retrieve File"

    ''' <summary>
    ''' Fills each preview cell on request from memoryCache by row and column index.
    ''' </summary>
    Private Sub dgv_DataPreview_CellValueNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgv_DataPreview.CellValueNeeded
        e.Value = memoryCache.RetrieveElement(e.RowIndex, e.ColumnIndex)
    End Sub
#End Region

End Class
