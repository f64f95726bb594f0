' Partial form class that loads the listed text files into a read-only preview, shows the
' generated table in a virtual-mode grid, and lets the user set per-column options. ReadFile joins
' the files into the preview editor and a temp file. FillGrid wraps mGeneratedTable in a
' DataRetriever and a Cache, then lays out grid columns; CellValueNeeded pulls every displayed
' value from that cache. Selecting a grid column stores its index in CurrentColumn, and the data
' type combo, skip checkbox and rename textbox all write to the column at that index, so
' CurrentColumn must be set before those controls change. SetPanels swaps the visible step panel
' along a linked list and sets the Back and Next buttons.
Imports System.IO
Imports System.Data
Imports System.Text

Partial Public Class TextReader
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Functions "
    ''' <summary>
    ''' SETS THE SETTINGS TAKEN FROM ICSHARPCODE.TEXTEDITOR
    ''' LINK : http://www.codeproject.com/KB/string/csharpeditor.aspx
    ''' </summary>
    Public Sub SetTextEditor()
        ' Makes the preview a plain read-only viewer: no caret past line end, no whitespace or EOL
        ' markers, no bracket matching, full-row line highlight, and empty text.
        With Me.tePreview
            .TextEditorProperties.AllowCaretBeyondEOL = False
            .TextEditorProperties.AutoInsertCurlyBracket = False
            .TextEditorProperties.ConvertTabsToSpaces = False
            .TextEditorProperties.CreateBackupCopy = False
            .TextEditorProperties.CutCopyWholeLine = False
            .TextEditorProperties.IsIconBarVisible = False
            .TextEditorProperties.ShowEOLMarker = False
            .TextEditorProperties.ShowInvalidLines = False
            .TextEditorProperties.ShowMatchingBracket = False
            .TextEditorProperties.ShowSpaces = False
            .TextEditorProperties.ShowTabs = False
            .TextEditorProperties.LineViewerStyle = ICSharpCode.TextEditor.Document.LineViewerStyle.FullRow
            .IsReadOnly = True
            .Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Hides the previously shown panel, shows the panel held by lln, and stores lln in navListNode
    ''' so the next move starts from it. Back is enabled only when a previous node exists, Next only
    ''' when a next node exists; for the first node of a three-panel list, Back is disabled and Next
    ''' enabled.
    ''' </summary>
    Private Sub SetPanels(ByVal lln As LinkedListNode(Of DevExpress.XtraEditors.PanelControl))
        ' Set current panel to its current value if the current property
        ' has been assigned a value before in navigation.
        If Not (curPanel Is Nothing) Then
            ' curPanel is Nothing on the first call, so there is nothing to hide yet.
            curPanel.Hide()
        End If

        curPanel = lln.Value


        curPanel.Show()


        ' Now evaluate the newly assigned value of current to determine
        ' states of Next and Previous buttons
        If Not (lln.List Is Nothing) Then
            If (lln.Previous Is Nothing) Then
                Me.btn_Back.Enabled = False
            Else
                Me.btn_Back.Enabled = True
            End If

            If (lln.Next Is Nothing) Then
                Me.btn_Next.Enabled = False
            Else
                Me.btn_Next.Enabled = True
            End If

            navListNode = lln
        Else
            ' A node outside any list has no neighbours to check, so the buttons and navListNode
            ' keep their old values even though the shown panel has already changed.
            MsgBox("   Node is not linked.", MsgBoxStyle.OkOnly, "TELLEDOR")

        End If
    End Sub

    ''' <summary>
    ''' Returns False and puts an error icon on the list when no files are listed. Otherwise reads
    ''' each trimmed path in list order and joins the contents, with a line holding only Chr(28)
    ''' between consecutive files. For two files holding "a" and "b" the result is "a", newline,
    ''' Chr(28), newline, "b". Any read or write exception shows its message and returns False.
    ''' </summary>
    Private Function ReadFile() As Boolean
        Dim sb As New StringBuilder
        Dim LineCount As Integer = 1
        If lst_Files.Items.Count = 0 Then
            ep.SetError(lst_Files, "Add Files in order to Proceed")
            ep.SetIconAlignment(lst_Files, ErrorIconAlignment.MiddleLeft)
            Return False
        End If
        Try
            Dim FileIndex As Integer = 0
            For Each i In lst_Files.Items
                Dim sr As New StreamReader(CType(i, String).Trim())
                sb.Append(sr.ReadToEnd())
                ' The separator goes only between files, never after the last one.
                If FileIndex <> lst_Files.Items.Count - 1 Then
                    sb.AppendLine()
                    sb.Append(Chr(28))
                    sb.AppendLine()
                End If
                sr.Close()
                FileIndex += 1
            Next
            Me.tePreview.Text = sb.ToString

            ' False overwrites any earlier temp file instead of appending to it.
            Dim objtemp As StreamWriter = New StreamWriter(Application.StartupPath & "\tempTextReader.txt", False)
            objtemp.AutoFlush = True
            objtemp.Write(sb.ToString)
            objtemp.Close()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "TELLEDOR")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the grid fresh from mGeneratedTable, with one String-typed column per table column
    ''' and the row count taken from the retriever. In virtual mode the grid holds no values itself;
    ''' each one is fetched through memoryCache when a cell is drawn.
    ''' </summary>
    Private Sub FillGrid()
        Try
            Dim mDataRet As New DataRetriever(mGeneratedTable)
            memoryCache = New Cache(mDataRet, 100)
            Me.dgv_DataPreview.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' Zeroing the column and row counts clears any grid left from an earlier run before
            ' rebuilding.
            Me.dgv_DataPreview.ColumnCount = 0
            Me.dgv_DataPreview.RowCount = 0
            For Each col As DataColumn In mDataRet.Columns
                Me.dgv_DataPreview.Columns.Add(col.ColumnName, col.ColumnName)
                Me.dgv_DataPreview.Columns(col.ColumnName).ValueType = GetType(System.String)
            Next

            ' Rows are set after the columns exist, because a grid without columns cannot take
            ' rows.
            Me.dgv_DataPreview.RowCount = mDataRet.RowCount

            With dgv_DataPreview
                .VirtualMode = True
                .ReadOnly = True
                .AllowUserToAddRows = False
                .AllowUserToOrderColumns = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End With

            ' Columns added this way sort automatically by default, and WinForms refuses
            ' FullColumnSelect while any column is sortable, so sorting must be turned off before
            ' selection mode changes below.
            For Each col As DataGridViewColumn In dgv_DataPreview.Columns
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next col

            dgv_DataPreview.SelectionMode = DataGridViewSelectionMode.FullColumnSelect
            ' Resetting to -1 keeps ColumnStateChanged from taking its early return, so selecting
            ' column 0 loads that column's settings into the combo and checkbox.
            CurrentColumn = -1
            dgv_DataPreview.Columns(0).Selected = True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "TELLEDOR")
        End Try
    End Sub
#End Region

#Region " Universal Declarations "
    ''' <summary>
    ''' Shows int_count and the selected path in labels that stay hidden until the first selection.
    ''' </summary>
    Private Sub lst_Files_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Files.SelectedIndexChanged
        Try
            lbl_Count.Visible = True
            lbl_SelectedFile.Visible = True
            lbl_Count.Text = "No of Files Selected : " & int_count
            lbl_SelectedFile.Text = "Selected File : " & Convert.ToString(lst_Files.SelectedItem)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Called for every displayed cell in virtual mode; the cache returns the value by row and
    ''' column index.
    ''' </summary>
    Private Sub dgv_DataPreview_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgv_DataPreview.CellValueNeeded
        Try
            e.Value = memoryCache.RetrieveElement(e.RowIndex, e.ColumnIndex)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Lays txt_ColumnName exactly over the double-clicked header, prefilled with its text; the
    ''' rename is finished in txt_ColumnName_Leave.
    ''' </summary>
    Private Sub dgv_DataPreview_ColumnHeaderMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgv_DataPreview.ColumnHeaderMouseDoubleClick
        Try
            Dim ColumnRectangle As System.Drawing.Rectangle = Me.dgv_DataPreview.GetColumnDisplayRectangle(e.ColumnIndex, True)
            Me.txt_ColumnName.Text = Me.dgv_DataPreview.Columns(e.ColumnIndex).HeaderText
            Me.txt_ColumnName.SetBounds( _
                ColumnRectangle.X, _
                ColumnRectangle.Y, _
                ColumnRectangle.Width, _
                ColumnRectangle.Height)
            Me.txt_ColumnName.Show()
            Me.txt_ColumnName.Focus()
            Me.txt_ColumnName.Visible = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when a column newly becomes selected and differs from CurrentColumn. It loads the
    ''' column's Tag into the skip checkbox and maps ValueType to the combo as Double 0, String 1,
    ''' DateTime 2, the reverse of cmb_DataType_SelectedIndexChanged. Changing those controls fires
    ''' their handlers, which write to Columns(CurrentColumn), so CurrentColumn is updated first.
    ''' </summary>
    Private Sub dgv_DataPreview_ColumnStateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnStateChangedEventArgs) Handles dgv_DataPreview.ColumnStateChanged
        Try
            If Me.CurrentColumn = e.Column.Index Then
                Return
            End If
            If e.Column.Selected AndAlso (e.StateChanged And DataGridViewElementStates.Selected) <> 0 Then
                CurrentColumn = e.Column.Index
                Me.chk_SkipColumn.Checked = e.Column.Tag
                If e.Column.ValueType.Name = "String" Then
                    Me.cmb_DataType.SelectedIndex = 1
                ElseIf e.Column.ValueType.Name = "Double" Then
                    Me.cmb_DataType.SelectedIndex = 0
                ElseIf e.Column.ValueType.Name = "DateTime" Then
                    Me.cmb_DataType.SelectedIndex = 2
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txt_SetWidth_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SetWidth.KeyDown
        Try
            ' Allows top-row digits (key values 48 to 57), keypad digits (96 to 105), Enter,
            ' Delete, Backspace and the arrow keys; any of these with Shift is suppressed, so
            ' shifted symbols on the digit keys are blocked.
            If (e.KeyValue > 47 And e.KeyValue < 58) Or (e.KeyValue > 95 And e.KeyValue < 106) Or e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                If e.Shift = True Then
                    e.SuppressKeyPress = True
                Else
                    e.SuppressKeyPress = False
                End If
            Else
                e.SuppressKeyPress = True
            End If
            ' Escape closes the whole form, not just the field.
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the LabelControl5 preview from the non-blank trimmed lines; lines "5", "" and "10"
    ''' give "{5,10,-1}", and no non-blank lines give "{-1}". index takes the first line, or 0 when
    ''' there are no lines.
    ''' </summary>
    Private Sub txt_SetWidth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SetWidth.TextChanged
        Try
            Dim s() As String = txt_SetWidth.Lines
            LabelControl5.Text = ""
            If s.Length <> 0 Then
                index = s(0).ToString
            Else
                index = 0
            End If

            For Each l As String In s
                If l.Trim.Length > 0 Then
                    LabelControl5.Text = LabelControl5.Text & "," & l.Trim
                End If
            Next
            If LabelControl5.Text.Trim.Length > 0 Then
                ' Drops the leading comma that the loop puts before the first value.
                LabelControl5.Text = LabelControl5.Text.Remove(0, 1)
                LabelControl5.Text = "{" & LabelControl5.Text & ",-1}"
            Else
                LabelControl5.Text = "{-1}"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txt_DelOthers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_DelOthers.KeyDown
        Try
            ' Once the box holds a non-blank character, only Backspace and Delete get through, so
            ' it keeps a single character.
            If txt_DelOthers.Text.Trim.Length >= 1 Then
                If (e.KeyCode <> Keys.Back) And e.KeyCode <> Keys.Delete Then
                    e.SuppressKeyPress = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txt_ColumnName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_ColumnName.KeyDown
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Negative values are clamped to 0. A positive value N scrolls the preview with N - 1,
    ''' treating the spinner as 1-based; 0 leaves the view where it is.
    ''' </summary>
    Private Sub spe_udStart_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spe_udStart.ValueChanged
        Try
            If Convert.ToInt32(spe_udStart.Value) < 0 Then
                spe_udStart.Value = 0
            End If
            If Convert.ToInt32(spe_udStart.Value) > 0 Then
                tePreview.ActiveTextAreaControl.JumpTo(Convert.ToInt32(spe_udStart.Value) - 1)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' ep.Clear removes every error on the provider, including the one ReadFile may have set on
    ''' lst_Files. An end of 0 counts as unset and skips the range check; a nonzero end below the
    ''' start is reset to 0 and flagged, so start 10 and end 5 gives end 0 with an error icon.
    ''' </summary>
    Private Sub spe_udEnd_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spe_udEnd.ValueChanged
        Try
            ep.Clear()
            If spe_udEnd.Value < 0 Then
                spe_udEnd.Value = 0
            End If
            If spe_udEnd.Value > 0 Then
                If spe_udEnd.Value < spe_udStart.Value Then
                    spe_udEnd.Value = 0
                    ep.SetError(spe_udEnd, "Selected range is not valid")
                    ep.SetIconAlignment(spe_udEnd, ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the chosen type to the current column's ValueType, using the same index mapping that
    ''' ColumnStateChanged reads back.
    ''' </summary>
    Private Sub cmb_DataType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_DataType.SelectedIndexChanged
        Try
            If cmb_DataType.SelectedIndex = 0 Then
                Me.dgv_DataPreview.Columns(CurrentColumn).ValueType = GetType(System.Double)
            ElseIf cmb_DataType.SelectedIndex = 1 Then
                Me.dgv_DataPreview.Columns(CurrentColumn).ValueType = GetType(System.String)
            ElseIf cmb_DataType.SelectedIndex = 2 Then
                Me.dgv_DataPreview.Columns(CurrentColumn).ValueType = GetType(System.DateTime)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub chk_SkipColumn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_SkipColumn.CheckedChanged
        Try
            ' The Tag holds the skip flag, which ColumnStateChanged restores into the checkbox
            ' when the column is selected again.
            Me.dgv_DataPreview.Columns(CurrentColumn).Tag = Me.chk_SkipColumn.Checked
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub chk_Others_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_Others.CheckedChanged
        Try
            If chk_Others.Checked Then
                Me.txt_DelOthers.Enabled = True
            Else
                Me.txt_DelOthers.Enabled = False
                ' Clearing the text when the box is disabled means no leftover character is used
                ' once Others is off.
                Me.txt_DelOthers.Text = ""
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Rejects a name equal to any other column's Name and puts focus back so the editor stays
    ''' open. Otherwise it sets both Name and HeaderText of the current column and hides the editor.
    ''' </summary>
    Private Sub txt_ColumnName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_ColumnName.Leave
        Try
            For Each col As DataGridViewColumn In Me.dgv_DataPreview.Columns
                If col.Index = CurrentColumn Then
                    Continue For
                ElseIf Me.txt_ColumnName.Text = col.Name Then
                    MsgBox("Column name already exist", MsgBoxStyle.OkOnly, "TELLEDOR")
                    Me.txt_ColumnName.Focus()
                    Exit Sub
                End If
            Next
            Me.dgv_DataPreview.Columns(CurrentColumn).Name = Me.txt_ColumnName.Text
            Me.dgv_DataPreview.Columns(CurrentColumn).HeaderText = Me.txt_ColumnName.Text
            Me.txt_ColumnName.Hide()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens "Text Reader.chm" from the application's startup folder through the shell's Open verb,
    ''' so the system's registered viewer shows it.
    ''' </summary>
    Private Sub TextReader_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Try
            Dim myProcess = New System.Diagnostics.Process
            myProcess.StartInfo.FileName = Application.StartupPath & "\Text Reader.chm"
            myProcess.StartInfo.Verb = "Open"
            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            myProcess.Start()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub grp_ColHeader_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles grp_ColHeader.Paint
    End Sub

    Private Sub TextReader_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
    End Sub

#End Region

End Class
