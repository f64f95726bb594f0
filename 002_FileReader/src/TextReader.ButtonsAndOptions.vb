' Drives the text-import form: listing source files, previewing a temporary text file as delimited
' or fixed-width data through Parser.TextFileParser, and finishing the import. Both preview
' handlers fill mGeneratedTable and call FillGrid; btn_Finish_Click then pairs dgv_DataPreview's
' columns with mGeneratedTable's by position, so a preview must run before Finish. Finish builds
' mReturnTable from that data and records files, parse options and column flags in ds_details. The
' radio-button handlers enable or disable the line-number box and the column-file button, whose
' values the preview handlers read later.
Imports System.Text
Imports System.IO
Imports Maia.TextEditor
Imports DevExpress.Utils
Partial Public Class TextReader
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds mReturnTable from the preview grid's column names and value types and copies each
    ''' generated row into it. It then drops the columns whose Tag is True and fills ds_details with
    ''' file, option and column tables. Any exception shows a message and leaves the form open
    ''' without setting DialogResult.
    ''' </summary>
    Private Sub btn_Finish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Finish.Click
        Try
            Dim al_columns As ArrayList
            al_columns = New ArrayList
            mReturnTable = New DataTable
            Dim dt As DataTable
            For Each dc As DataGridViewColumn In dgv_DataPreview.Columns
                mReturnTable.Columns.Add(dc.Name, dc.ValueType)
                ' Tagged columns are only noted here and removed after every row is copied, so the
                ' index-based copy below still lines up with mGeneratedTable.
                If dc.Tag = True Then
                    al_columns.Add(dc.Name)
                End If
            Next

            Dim dr_new, dr_old As DataRow
            For Each dr_old In mGeneratedTable.Rows
                dr_new = mReturnTable.NewRow
                ' Copying by position assumes grid column i matches mGeneratedTable column i; if
                ' the generated row has fewer columns, the error reaches the outer handler and
                ' Finish aborts.
                For index As Integer = 0 To dgv_DataPreview.Columns.Count - 1
                    Try
                        dr_new(index) = dr_old(index)
                    Catch ex As Exception
                        Throw New Exception(ex.Message)
                    End Try
                Next
                mReturnTable.Rows.Add(dr_new)
            Next

            For Each item In al_columns
                mReturnTable.Columns.Remove(item)
            Next

            'Building the Viewer Details XML table
            ds_details = TextFileDetails(ds_details)
            ' Each listed file becomes a FileDetails row of (position, bare name, full path); for
            ' example, "C:\data\a.txt" at index 0 gives (0, "a.txt", "C:\data\a.txt").
            For Count As Integer = 0 To lst_Files.Items.Count - 1
                Dim filename As String = ""
                filename = Path.GetFileName(lst_Files.Items(Count).ToString())
                ds_details.Tables("FileDetails").Rows.Add(Count, filename.ToString(), lst_Files.Items(Count).ToString())
            Next
            'Building the Column Defnition XML table
            ds_details = TextColDefination(ds_details)
            ' If neither radio button is checked, DataType keeps whatever value it already had.
            If rb_Delimited.Checked Then
                DataType = "Delimited"
            ElseIf rb_Fixed.Checked Then
                DataType = "Fixed"
            End If
            'import all Data Option 
            StartRow = chk_ImportAllFile.Checked
            ' CInt throws on non-numeric spinner text, which aborts Finish through the outer
            ' handler.
            ImportRow = CInt(spe_udStart.Text.ToString())
            AtLine = rdb_Line.Checked
            SeparateFile = rdb_SeparateFile.Checked
            UDColumns = rdb_UserDefined.Checked
            AtLineData = Convert.ToString(txt_LineNo.Text)

            SeparateFileName = btn_BrowseColumnFile.Text.ToString()
            ' Only the first checked box is recorded, tested in the order Tab, Space, Semicolon,
            ' Comma, Others, while BuildDelimiters combines every checked box.
            If chk_Tab.Checked Then
                Delimiter = "Tab"
            ElseIf chk_Space.Checked Then
                Delimiter = "Space"
            ElseIf chk_Semicolon.Checked Then
                Delimiter = "Semicolon"
            ElseIf chk_Comma.Checked Then
                Delimiter = "Comma"
            ElseIf chk_Others.Checked Then
                Delimiter = txt_DelOthers.Text.ToString()
            End If
            Textqualifier = cmb_TextQualifier.Text.ToString()
            ' This is the same label text that the fixed-width preview parses into field widths.
            Fixed = LabelControl5.Text.ToString()
            ' The argument order has to match the column order of the ColumnDefination table built
            ' by TextColDefination.
            ds_details.Tables("ColumnDefination").Rows.Add(DataType.ToString(), StartRow, ImportRow, AtLine, SeparateFile, UDColumns, AtLineData, SeparateFileName, Delimiter, Textqualifier, Fixed)

            'building the Column XML Table here

            ds_details = TextColData(ds_details)
            ' i is the column's position in the grid and is stored as the first field of each
            ' ColumnData row.
            Dim i As Integer = 0
            For Each col As DataGridViewColumn In dgv_DataPreview.Columns
                If col.Tag = True Then
                    ds_details.Tables("ColumnData").Rows.Add(i, col.Name, True, col.ValueType)
                ElseIf col.Tag = False Or col.Tag = Nothing Then
                    ds_details.Tables("ColumnData").Rows.Add(i, col.Name, False, col.ValueType)
                End If
                i = i + 1
            Next

            'Building the files to be excluded XML Table here
            If ds_details.Tables.Contains("Viewer") Then ds_details.Tables.Remove("Viewer")
            ' dt and mReturnTable are the same object, so this renaming also renames mReturnTable;
            ' any earlier Viewer table is removed first because table names in a DataSet must be
            ' unique.
            dt = mReturnTable
            dt.TableName = "Viewer"
            ds_details.Tables.Add(dt)
            For Each file As String In lst_Files.Items
                ' Keeps the text after the last backslash; with no backslash, LastIndexOf returns
                ' -1 and the whole string is kept.
                file = file.Substring(file.LastIndexOf("\") + 1, file.Length - (file.LastIndexOf("\") + 1))
                ' fileNames is appended to but not reset in this method.
                fileNames += file & ";"
            Next
            ' Trims the trailing separator, turning "a.txt;b.txt;" into "a.txt;b.txt"; if
            ' fileNames holds no semicolon, Remove(-1) throws and Finish aborts.
            fileNames = fileNames.Remove(fileNames.LastIndexOf(";"))
            mGeneratedTable = Nothing
            ' From here on mGeneratedTable refers to the return table, which no longer has the
            ' tagged columns.
            mGeneratedTable = mReturnTable
            mGeneratedTable.TableName = "Viewer"

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Exit Sub
        End Try

        ' Reached only when every step above succeeded.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#Region "| Data Preview Building Code |"

    ''' <summary>
    ''' Parses tempTextReader.txt in the application startup folder, not the listed files, using the
    ''' delimiter, qualifier, line-range and column-header options, then shows the result in the
    ''' grid.
    ''' </summary>
    Private Sub btn_PreviewDelimitedData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PreviewDelimitedData.Click
        Try
            ep.Clear()
            Me.Cursor = Cursors.WaitCursor

            ' Qualifier index 0 stands for the double quote, as the message and the
            ' HasFieldsEnclosedInQuotes choice below both show.
            If cmb_TextQualifier.SelectedIndex = 0 And txt_DelOthers.Text = Chr(34) Then
                Throw New Exception("You Cannot have both Text Qualifier and Delimiters" & vbCr & _
                                    "as 'Double Quote' at the Same Time")
            End If

            Dim strDelimiters As String = BuildDelimiters()
            ' BuildDelimiters separates the chosen delimiters with "~", so splitting on it gives
            ' one array entry per delimiter.
            Dim delimiters() As String = strDelimiters.Split("~")
            Dim ParseTextFile As New Parser.TextFileParser(Application.StartupPath & "\tempTextReader.txt")

            If cmb_TextQualifier.SelectedIndex = 0 Then
                ParseTextFile.HasFieldsEnclosedInQuotes = True
            Else
                ParseTextFile.HasFieldsEnclosedInQuotes = False
            End If
            ' A spinner value of zero leaves the parser's own start or end line untouched.
            If Convert.ToInt64(spe_udStart.Value) > 0 Then ParseTextFile.Startline = Convert.ToInt64(spe_udStart.Value)
            If Convert.ToInt64(spe_udEnd.Value) > 0 Then ParseTextFile.Endline = Convert.ToInt64(spe_udEnd.Value)

            If chk_ImportAllFile.Checked Then
                ParseTextFile.StartAtRowForAllFile = True
            Else
                ParseTextFile.StartAtRowForAllFile = False
            End If

            ' With no delimiter chosen, a single NUL character is passed instead of an empty list.
            If strDelimiters <> "" Then
                ParseTextFile.SetDelimiters(delimiters)
            Else : ParseTextFile.SetDelimiters("" & Chr(0))
            End If

            If rdb_Line.Checked Then
                ParseTextFile.ColumnType = Parser.TextFileParser.ColumnDestination.WithinFile
                ' Convert.ToInt32 throws on blank or non-numeric text; the handler below reports
                ' it and no preview is produced.
                ParseTextFile.ColumnLineNumber = Convert.ToInt32(txt_LineNo.Text.Trim())
            ElseIf rdb_SeparateFile.Checked Then
                ParseTextFile.ColumnType = Parser.TextFileParser.ColumnDestination.SeperateFile
                ParseTextFile.ColumnPath = btn_BrowseColumnFile.Text.Trim().ToString()
            Else
                ParseTextFile.ColumnType = Parser.TextFileParser.ColumnDestination.UserDefined
            End If

            mGeneratedTable = New DataTable
            mGeneratedTable = ParseTextFile.GetDelimitedData()
            FillGrid()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Runs after both success and error, so the wait cursor is always restored.
        Me.Cursor = Cursors.Default

    End Sub

#End Region

#Region "| Button Group |"

    Private Sub btn_remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_remove.Click
        Try
            ' A nonzero count reads as True; with no selection the labels are hidden and an error
            ' icon marks the button.
            If lst_Files.SelectedIndices.Count Then
                Dim al_RemoveItems As New ArrayList()
                ' Selected items are copied out first because removing them from Items while
                ' reading SelectedItems would change the collection being read.
                For Count As Integer = 0 To lst_Files.SelectedIndices.Count - 1
                    al_RemoveItems.Add(lst_Files.SelectedItems(Count))
                Next
                For Each item In al_RemoveItems
                    lst_Files.Items.Remove(item)
                    ' int_count is kept in step with the per-file increments in
                    ' btn_AddFiles_Click.
                    int_count = int_count - 1
                Next
            Else
                lbl_Count.Visible = False
                lbl_SelectedFile.Visible = False
                ep.SetError(btn_remove, "Select a file to remove")
                ep.SetIconAlignment(btn_remove, ErrorIconAlignment.BottomRight)
            End If
            ' The labels are refreshed only if the list still has a selection after the removals.
            If lst_Files.SelectedIndices.Count Then
                lbl_Count.Visible = True
                lbl_SelectedFile.Visible = True
                lbl_Count.Text = "No of Files Selected : " & lst_Files.Items.Count
                lbl_SelectedFile.Text = "Selected File : " & Convert.ToString(lst_Files.SelectedItem)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Adds the files picked in a multi-select dialog to lst_Files, skipping any already listed,
    ''' and updates the count labels.
    ''' </summary>
    Private Sub btn_AddFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddFiles.Click
        Try

            ep.Clear()
            Dim dlgLoadFile As New OpenFileDialog()
            dlgLoadFile.Filter = "TextFiles(*.txt)|*.txt|LogFiles(*.log)|*.log|Rtf Files(*.rtf)|*.rtf"
            dlgLoadFile.Multiselect = True
            If dlgLoadFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim s As Object
                For Each s In dlgLoadFile.FileNames
                    ' Contains compares the path strings exactly, so the same file spelled with
                    ' different casing is added again.
                    If lst_Files.Items.Contains(s.ToString()) Then
                        ep.SetError(lst_Files, "File is already been selected")
                        ep.SetIconAlignment(lst_Files, ErrorIconAlignment.TopLeft)
                    Else
                        lst_Files.Items.Add(s)
                        ' int_count counts only files actually added, so it matches the number
                        ' shown in lbl_Count.
                        int_count += 1
                    End If
                Next

                lbl_Count.Visible = True
                lbl_SelectedFile.Visible = True
                lbl_Count.Text = "No of Files Selected : " & int_count
                ' If the list has no selected item, the label shows no file name.
                lbl_SelectedFile.Text = "Selected File : " & Convert.ToString(lst_Files.SelectedItem)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    Private Sub btn_AdvSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AdvSettings.Click
        Try


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

#End Region

#Region "| ClickEvents for ResetButton and Preview Button |"
    Private Sub btn_Apply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Apply.Click
        Try


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' The chosen path is stored as the button's own text, which the preview handlers and Finish
    ''' later read as the column file path.
    ''' </summary>
    Private Sub btn_BrowseColumnFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_BrowseColumnFile.Click
        Try
            Dim dlgLoadFile As New OpenFileDialog()
            dlgLoadFile.Filter = "TextFiles(*.txt)|*.txt|LogFiles(*.log)|*.log|Rtf Files(*.rtf)|*.rtf|All Files(*.*)|*.*"
            If dlgLoadFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                btn_BrowseColumnFile.Text = dlgLoadFile.FileName
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' Reads the field widths from LabelControl5, sets up a fixed-width parse of the same temporary
    ''' file with the shared line-range and column options, and shows the result in the grid.
    ''' </summary>
    Private Sub btn_btnPreviewFixedData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_btnPreviewFixedData.Click
        Try
            ep.Clear()
            Me.Cursor = Cursors.WaitCursor
            Dim str As String = LabelControl5.Text.Trim()
            ' Drops the first and last characters of the label text, so "[5,10,3]" becomes
            ' "5,10,3" and yields widths {5, 10, 3} with ind set to 5; text shorter than two
            ' characters throws here.
            str = str.Substring(1, str.Length - 2)
            Dim strArray() As String = str.Split(",")
            If str <> "" Then ind = CInt(strArray(0))
            ' Split always returns at least one element, so the array has a slot even when the
            ' text inside the brackets is empty.
            Dim str_Fixed(strArray.Length - 1) As Integer
            Dim j As Integer = 0
            If str <> "" Then
                For Each i As String In strArray
                    str_Fixed.SetValue(Convert.ToInt32(i), j)
                    j = j + 1
                Next
            Else
                ' With no widths given, the single slot is set to -1 and passed to SetFieldWidths.
                str_Fixed.SetValue(-1, 0)
            End If

            Dim ParseTextFile As New Parser.TextFileParser(Application.StartupPath & "\tempTextReader.txt")
            ParseTextFile.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.FixedWidth
            ParseTextFile.SetFieldWidths(str_Fixed)


            If Convert.ToInt64(spe_udStart.Value) > 0 Then ParseTextFile.Startline = Convert.ToInt64(spe_udStart.Value)
            If Convert.ToInt64(spe_udEnd.Value) > 0 Then ParseTextFile.Endline = Convert.ToInt64(spe_udEnd.Value)

            If chk_ImportAllFile.Checked Then
                ParseTextFile.StartAtRowForAllFile = True
            Else
                ParseTextFile.StartAtRowForAllFile = False
            End If
            If rdb_Line.Checked Then
                ParseTextFile.ColumnType = Parser.TextFileParser.ColumnDestination.WithinFile
                ParseTextFile.ColumnLineNumber = Convert.ToInt32(txt_LineNo.Text.Trim())
            ElseIf rdb_SeparateFile.Checked Then
                ParseTextFile.ColumnType = Parser.TextFileParser.ColumnDestination.SeperateFile
                ParseTextFile.ColumnPath = btn_BrowseColumnFile.Text.Trim().ToString()
            Else
                ParseTextFile.ColumnType = Parser.TextFileParser.ColumnDestination.UserDefined
            End If

            mGeneratedTable = New DataTable
            mGeneratedTable = ParseTextFile.GetFixedLengthData()
            FillGrid()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "Option Button ClickEvents written here"

    Private Sub rb_Delimited_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_Delimited.CheckedChanged
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    Private Sub rb_Fixed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_Fixed.CheckedChanged
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    Private Sub rdb_Date_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_Date.CheckedChanged
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    Private Sub rdb_General_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_General.CheckedChanged
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Line mode reads its header line number from txt_LineNo, so only that box stays enabled.
    ''' </summary>
    Private Sub rdb_Line_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_Line.CheckedChanged
        Try
            txt_LineNo.Enabled = True
            btn_BrowseColumnFile.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Separate-file mode reads its path from the browse button's text, so the button is enabled
    ''' and the line box disabled.
    ''' </summary>
    Private Sub rdb_SeparateFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_SeparateFile.CheckedChanged
        Try
            txt_LineNo.Enabled = False
            btn_BrowseColumnFile.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    Private Sub rdb_SkipColumn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_SkipColumn.CheckedChanged
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    Private Sub rdb_Text_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_Text.CheckedChanged
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' User-defined mode reads neither control, so both are disabled.
    ''' </summary>
    Private Sub rdb_UserDefined_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_UserDefined.CheckedChanged
        Try
            txt_LineNo.Enabled = False
            btn_BrowseColumnFile.Enabled = False

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

#End Region '-- End of OptionButton ClickEvent ---

    ''' <summary>
    ''' Joins the checked delimiters with "~" and drops the last character; Tab and Comma give vbTab
    ''' &amp; "~" &amp; ",". The Others text is followed by "," instead of "~", so Comma plus Others
    ''' "|" gives ",~|" after the trim. Others checked with empty text throws, while text that is
    ''' only spaces adds nothing.
    ''' </summary>
    Private Function BuildDelimiters() As String
        Dim sb As New StringBuilder
        If chk_Tab.Checked Then sb.Append(vbTab & "~")
        If chk_Space.Checked Then sb.Append(" " & "~")
        If chk_Semicolon.Checked Then sb.Append(";" & "~")
        If chk_Comma.Checked Then sb.Append("," & "~")
        If chk_Others.Checked Then
            If txt_DelOthers.Text.Length = 0 Then
                Throw New Exception("Enter Others delimiter before proceeding")
            ElseIf txt_DelOthers.Text.Trim().Length > 0 Then
                sb.Append(txt_DelOthers.Text.Trim() & ",")
            End If
        End If
        ' The check keeps Remove from running on an empty builder when no delimiter was chosen.
        If sb.Length > 0 Then
            sb.Remove(sb.Length - 1, 1)
        End If
        Return sb.ToString()
    End Function

#Region "Displaying The Panel on Userclick - Save only the limited User Clicks in a Navigation List - "
    ''' <summary>
    ''' Sets the panel order for each mode's page list as pnlOne, pnlTwo, the mode's third panel,
    ''' pnlfour; the delimited list uses pnlThreeA and the fixed list uses pnlThreeB.
    ''' </summary>
    Private Sub InitializeList()
        navListforDelimiter.AddFirst(pnlOne)
        navListforDelimiter.AddAfter(navListforDelimiter.First, pnlTwo)
        navListforDelimiter.AddAfter(navListforDelimiter.First.Next, pnlThreeA)
        navListforDelimiter.AddLast(pnlfour)

        navListforFixed.AddFirst(pnlOne)
        navListforFixed.AddAfter(navListforFixed.First, pnlTwo)
        navListforFixed.AddAfter(navListforFixed.First.Next, pnlThreeB)
        navListforFixed.AddLast(pnlfour)
    End Sub

    ''' <summary>
    ''' Places and sizes the form's direct child panels; nested panels are not reached by the loop.
    ''' </summary>
    Private Sub InitializePanel()
        'Remember Here we have to take Point and Size values with respect to the Parent
        'So while supplying values consider the Parent TextReader
        'We Earlier gave the 1st Windows as the Position and Size

        For Each ctrl As Control In Me.Controls
            ' Every panel except pnlOne gets the same location and size, so pnlTwo's height has to
            ' be set after the loop or this loop would override it.
            If TypeOf ctrl Is Panel Then
                If Not ctrl.Equals(pnlOne) Then
                    ctrl.Location = New Point(4, 10)
                    ctrl.Width = 522
                    ctrl.Height = 142
                End If
            End If

        Next
        pnlOne.Location = New Point(2, 13)
        pnlOne.Size = New Size(551, 325)
        pnlTwo.Height = 345
        dgv_DataPreview.Width = 476
        dgv_DataPreview.Height = 189

    End Sub


#End Region


End Class
