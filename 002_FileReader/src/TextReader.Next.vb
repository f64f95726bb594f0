' Moves a multi-step import wizard forward one step, choosing the step by the name of the panel in
' the current navigation node. On step one, it reads the chosen files and stores their paths and
' names in ClsConstant as pipe-joined strings. On step two, it checks the line range and the
' column-name source, then branches to the delimited panel (pnlThreeA) or the fixed-width panel
' (pnlThreeB). On step three, it requires preview rows and moves to pnlfour, enabling Finish. When
' ClsConstant.AppMode is 1, the steps reload saved settings from the "ColumnDefination" and
' "ColumnData" tables of ds_details, and Grid_Details applies the saved per-column settings to the
' preview grid.
Imports System.IO
Imports DevExpress.XtraEditors

Partial Public Class TextReader
    Inherits XtraForm



    Private Sub btn_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        Try
            ' Removes error icons left by an earlier attempt, so only the current step's
            ' validation errors are shown.
            ep.Clear()
            ' The current node's panel name decides which validation and transition run; a panel
            ' not listed here makes the button do nothing.
            Select Case navListNode.Value.Name
                Case pnlOne.Name
                    ' A False result from ReadFile keeps the wizard on step one without advancing
                    ' or touching the file lists.
                    If ReadFile() = False Then Exit Sub
                    SetPanels(navListNode.Next)
                    ' The item count is converted to Boolean, so any nonzero count enters the loop
                    ' and an empty list skips it.
                    If lst_Files.Items.Count Then
                        For i As Integer = 0 To lst_Files.Items.Count - 1 Step 1
                            ' The first item sets both strings, and later items are appended after
                            ' a "|". Example: C:\a\x.txt then C:\b\y.csv gives FilePath
                            ' "C:\a\x.txt|C:\b\y.csv" and FileName "x.txt|y.csv". The branch tests
                            ' only FileName, so a FileName already set beforehand makes every item
                            ' append.
                            If ClsConstant.FileName = "" Then
                                ClsConstant.FilePath = lst_Files.Items(i).ToString
                                ClsConstant.FileName = Path.GetFileName(lst_Files.Items(i).ToString)
                            Else
                                ClsConstant.FilePath = ClsConstant.FilePath & "|" & lst_Files.Items(i).ToString
                                ClsConstant.FileName = ClsConstant.FileName & "|" & Path.GetFileName(lst_Files.Items(i).ToString)
                            End If
                        Next
                    End If
                    pnlTwo.Location = New Point(-3, -2)
                    pnlTwo.Size = New Size(555, 352)

                    ' Restoring saved settings needs AppMode 1, a "ColumnDefination" table and at
                    ' least one row; only row 0 is read.
                    If ClsConstant.AppMode = 1 Then
                        If ds_details.Tables.Contains("ColumnDefination") Then
                            If ds_details.Tables("ColumnDefination").Rows.Count <> 0 Then
                                ' A DataType other than "Delimited" or "Fixed" leaves both radio
                                ' buttons as they were.
                                If ds_details.Tables("ColumnDefination").Rows(0).Item("DataType") = "Delimited" Then
                                    rb_Delimited.Checked = True
                                ElseIf ds_details.Tables("ColumnDefination").Rows(0).Item("DataType") = "Fixed" Then
                                    rb_Fixed.Checked = True
                                End If

                                ' Stored values are assigned straight to Checked and Value through
                                ' implicit conversion. A DBNull or non-convertible value throws,
                                ' and the outer Catch then skips the rest of the restore.
                                chk_ImportAllFile.Checked = ds_details.Tables("ColumnDefination").Rows(0).Item("StartRow")
                                spe_udStart.Value = ds_details.Tables("ColumnDefination").Rows(0).Item("ImportRow")
                                If spe_udStart.Value <> 0 Then
                                    tePreview.ActiveTextAreaControl.JumpTo(Convert.ToInt32(Me.spe_udStart.Value) - 1)
                                End If
                                rdb_Line.Checked = ds_details.Tables("ColumnDefination").Rows(0).Item("AtLine")
                                rdb_SeparateFile.Checked = ds_details.Tables("ColumnDefination").Rows(0).Item("SeparateFile")
                                rdb_UserDefined.Checked = ds_details.Tables("ColumnDefination").Rows(0).Item("UDColumns")

                                ' The saved line number is only shown when the "at line" option is
                                ' on; otherwise the box is emptied.
                                If rdb_Line.Checked <> True Then
                                    txt_LineNo.Text = ""
                                Else
                                    txt_LineNo.Text = ds_details.Tables("ColumnDefination").Rows(0).Item("AtLineData")
                                End If
                                ' A saved column-name file is put on the browse button only if it
                                ' still exists; otherwise a message is shown, the button text is
                                ' left alone, and the restore continues.
                                If ds_details.Tables("ColumnDefination").Rows(0).Item("SeparateFileName") <> "" Then
                                    If My.Computer.FileSystem.FileExists(ds_details.Tables("ColumnDefination").Rows(0).Item("SeparateFileName")) Then
                                        btn_BrowseColumnFile.Text = ds_details.Tables("ColumnDefination").Rows(0).Item("SeparateFileName")
                                    Else
                                        MsgBox("File " & ds_details.Tables("ColumnDefination").Rows(0).Item("SeparateFileName").ToString & " not found.")
                                    End If
                                End If

                                ' Any stored delimiter that is not one of the four names is
                                ' treated as custom text, so Others is checked and the raw value
                                ' goes into txt_DelOthers. Only one box is checked here; boxes
                                ' already checked are not cleared.
                                If ds_details.Tables("ColumnDefination").Rows(0).Item("Delimiters") = "Tab" Then
                                    chk_Tab.Checked = True
                                ElseIf ds_details.Tables("ColumnDefination").Rows(0).Item("Delimiters") = "Space" Then
                                    chk_Space.Checked = True
                                ElseIf ds_details.Tables("ColumnDefination").Rows(0).Item("Delimiters") = "Semicolon" Then
                                    chk_Semicolon.Checked = True
                                ElseIf ds_details.Tables("ColumnDefination").Rows(0).Item("Delimiters") = "Comma" Then
                                    chk_Comma.Checked = True
                                Else
                                    chk_Others.Checked = True
                                    txt_DelOthers.Text = ds_details.Tables("ColumnDefination").Rows(0).Item("Delimiters")
                                End If
                                ' "{None}" is the second item, index 1. Any other stored qualifier
                                ' selects index 0, "Double Quote".
                                If ds_details.Tables("ColumnDefination").Rows(0).Item("Textqualifier") = "{None}" Then
                                    cmb_TextQualifier.SelectedIndex = 1
                                Else
                                    cmb_TextQualifier.SelectedIndex = 0
                                End If
                                If ds_details.Tables("ColumnDefination").Rows(0).Item("Fixed") = "{-1}" Then
                                End If
                            End If
                        End If
                    End If

                ' Step two validation: each failed check shows an error and returns before any
                ' panel change.
                Case pnlTwo.Name
                    ep.Clear()
                    ' An end value of 0 means no upper limit, so the order check applies only when
                    ' an end is set. Example: start 10 and end 5 is rejected, while end 0 passes.
                    If spe_udEnd.Value > 0 Then
                        If spe_udEnd.Value < spe_udStart.Value Then
                            MsgBox("Selected range is not valid", , "TELLEDOR")
                            Exit Sub
                        End If

                    End If
                    ' A line-number source needs a non-empty number that is not past the last line
                    ' of the preview document.
                    If rdb_Line.Checked Then
                        If txt_LineNo.Text.Trim = "" Then
                            ep.SetError(txt_LineNo, "Specify column line number")
                            ep.SetIconAlignment(btn_BrowseColumnFile, ErrorIconAlignment.MiddleLeft)
                            Exit Sub
                        End If
                        ' Non-numeric text makes Convert.ToInt64 throw. The message is shown here,
                        ' and the handler carries on to the remaining checks.
                        Try
                            If Convert.ToInt64(txt_LineNo.Text.Trim) > tePreview.Document.TotalNumberOfLines Then
                                ep.SetError(txt_LineNo, "Line number does not exist")
                                ep.SetIconAlignment(btn_BrowseColumnFile, ErrorIconAlignment.MiddleLeft)
                                Exit Sub
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message, , "TELLEDOR")
                        End Try
                    End If
                    ' A separate-file source needs the browse button to hold a file path.
                    If rdb_SeparateFile.Checked Then
                        If btn_BrowseColumnFile.Text.Trim = "" Then
                            ep.SetError(btn_BrowseColumnFile, "Specify column name file")
                            ep.SetIconAlignment(btn_BrowseColumnFile, ErrorIconAlignment.MiddleLeft)
                            Exit Sub
                        End If
                    End If
                    ' The delimited and fixed paths use separate navigation lists, and the next
                    ' panel is the node after pnlTwo in the list for the chosen format.
                    If rb_Delimited.Checked Then
                        SetPanels(navListforDelimiter.Find(pnlTwo).Next)


                        pnlThreeA.Visible = True
                        pnlThreeA.Visible = True
                        ' Others is unchecked and its text box disabled before the saved delimiter
                        ' may check it again below.
                        chk_Others.Checked = False
                        txt_DelOthers.Enabled = False
                        pnlThreeA.Size = New Size(551, 129)
                        pnlThreeA.Location = New Point(2, 1)
                        grp_Datapreview.Size = New Size(530, 215)
                        grp_Datapreview.Location = New Point(18, 130)
                        dgv_DataPreview.Size = New Size(522, 161)
                        dgv_DataPreview.Location = New Point(2, 1)

                        grp_Datapreview.Visible = True
                        dgv_DataPreview.Visible = True


                        ' The saved delimiter and qualifier are applied again after the delimited
                        ' layout is set, using the same rules as step one.
                        If ClsConstant.AppMode = 1 Then
                            If ds_details.Tables.Contains("ColumnDefination") Then
                                If ds_details.Tables("ColumnDefination").Rows.Count <> 0 Then
                                    If ds_details.Tables("ColumnDefination").Rows(0).Item("Delimiters") = "Tab" Then
                                        chk_Tab.Checked = True
                                    ElseIf ds_details.Tables("ColumnDefination").Rows(0).Item("Delimiters") = "Space" Then
                                        chk_Space.Checked = True
                                    ElseIf ds_details.Tables("ColumnDefination").Rows(0).Item("Delimiters") = "Semicolon" Then
                                        chk_Semicolon.Checked = True
                                    ElseIf ds_details.Tables("ColumnDefination").Rows(0).Item("Delimiters") = "Comma" Then
                                        chk_Comma.Checked = True
                                    Else
                                        chk_Others.Checked = True
                                        txt_DelOthers.Text = ds_details.Tables("ColumnDefination").Rows(0).Item("Delimiters")
                                    End If
                                    If ds_details.Tables("ColumnDefination").Rows(0).Item("Textqualifier") = "{None}" Then
                                        cmb_TextQualifier.SelectedIndex = 1
                                    Else
                                        cmb_TextQualifier.SelectedIndex = 0
                                    End If
                                    If ds_details.Tables("ColumnDefination").Rows(0).Item("Fixed") = "{-1}" Then
                                    End If

                                End If
                            End If
                        End If
                    Else

                        ' Fixed-width path: the next panel comes from navListforFixed, and
                        ' pnlThreeB plus a taller data preview are laid out.
                        SetPanels(navListforFixed.Find(pnlTwo).Next)
                        pnlThreeB.Visible = True
                        pnlThreeB.Visible = True
                        pnlThreeB.Size = New Size(551, 150)
                        pnlThreeB.Location = New Point(2, 3)
                        grp_Datapreview.Size = New Size(530, 200)
                        grp_Datapreview.Location = New Point(18, 149)
                        dgv_DataPreview.Visible = True
                        grp_Datapreview.Visible = True

                        ' The same saved delimiter and qualifier restore runs on the fixed-width
                        ' path.
                        If ClsConstant.AppMode = 1 Then
                            If ds_details.Tables.Contains("ColumnDefination") Then
                                If ds_details.Tables("ColumnDefination").Rows.Count <> 0 Then
                                    If ds_details.Tables("ColumnDefination").Rows(0).Item("Delimiters") = "Tab" Then
                                        chk_Tab.Checked = True
                                    ElseIf ds_details.Tables("ColumnDefination").Rows(0).Item("Delimiters") = "Space" Then
                                        chk_Space.Checked = True
                                    ElseIf ds_details.Tables("ColumnDefination").Rows(0).Item("Delimiters") = "Semicolon" Then
                                        chk_Semicolon.Checked = True
                                    ElseIf ds_details.Tables("ColumnDefination").Rows(0).Item("Delimiters") = "Comma" Then
                                        chk_Comma.Checked = True
                                    Else
                                        chk_Others.Checked = True
                                        txt_DelOthers.Text = ds_details.Tables("ColumnDefination").Rows(0).Item("Delimiters")
                                    End If
                                    If ds_details.Tables("ColumnDefination").Rows(0).Item("Textqualifier") = "{None}" Then
                                        cmb_TextQualifier.SelectedIndex = 1
                                    Else
                                        cmb_TextQualifier.SelectedIndex = 0
                                    End If
                                    If ds_details.Tables("ColumnDefination").Rows(0).Item("Fixed") = "{-1}" Then
                                    End If

                                End If
                            End If
                        End If
                    End If

                ' Delimited step three: advancing needs at least one preview row; otherwise an
                ' error icon is placed on the preview group.
                Case pnlThreeA.Name
                    If dgv_DataPreview.Rows.Count = 0 Then
                        ep.SetError(grp_Datapreview, "There is no data to work with.Please load data before proceeding")
                        ep.SetIconAlignment(grp_Datapreview, ErrorIconAlignment.TopLeft)
                        Exit Sub
                    Else
                        ' The wait cursor covers the panel change and Grid_Details. An exception
                        ' there goes to the outer Catch before the cursor is reset.
                        Me.Cursor = Cursors.WaitCursor
                        SetPanels(navListNode.Next)
                        ' Saved per-column settings are applied only when a "ColumnData" table was
                        ' loaded.
                        If ClsConstant.AppMode = 1 Then
                            If ds_details.Tables.Contains("ColumnData") Then
                                Grid_Details()
                            End If
                        End If
                        pnlfour.Visible = True
                        pnlfour.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
                        pnlfour.Size = New Size(551, 100)
                        pnlfour.Location = New Point(2, 3)
                        dgv_DataPreview.ColumnHeadersVisible = True
                        btn_Finish.Enabled = True
                        Me.Cursor = Cursors.Default
                    End If
                ' Fixed-width step three: it has the same empty-preview check, plus a column-break
                ' check before advancing.
                Case pnlThreeB.Name
                    If dgv_DataPreview.Rows.Count = 0 Then
                        ep.SetError(grp_Datapreview, "There is no data to work with.Please load data before proceeding")
                        ep.SetIconAlignment(grp_Datapreview, ErrorIconAlignment.TopLeft)
                        Exit Sub
                    Else


                        ' When index is 0, a one-column grid passes. Otherwise index is compared
                        ' with the length of the first displayed cell's value. A nonzero index
                        ' must equal ind. Any mismatch stops here with an error on the grid.
                        If index = 0 Then
                            If dgv_DataPreview.ColumnCount = 1 Then
                            ElseIf index <> dgv_DataPreview.FirstDisplayedCell.Value.Length Then
                                ep.SetError(dgv_DataPreview, "Column Break value is different.Please load data before proceeding")
                                ep.SetIconAlignment(dgv_DataPreview, ErrorIconAlignment.MiddleLeft)
                                Exit Sub
                            End If
                        Else
                            If index <> ind Then
                                ep.SetError(dgv_DataPreview, "Column Break value is different.Please load data before proceeding")
                                ep.SetIconAlignment(dgv_DataPreview, ErrorIconAlignment.MiddleLeft)
                                Exit Sub
                            End If
                        End If

                        ' In this branch, Grid_Details runs before the wait cursor and the panel
                        ' change, the reverse of the delimited branch.
                        If ClsConstant.AppMode = 1 Then
                            If ds_details.Tables.Contains("ColumnData") Then
                                Grid_Details()
                            End If
                        End If
                        Me.Cursor = Cursors.WaitCursor
                        SetPanels(navListNode.Next)

                        pnlfour.Visible = True
                        pnlfour.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
                        pnlfour.Size = New Size(551, 100)
                        pnlfour.Location = New Point(2, 3)
                        dgv_DataPreview.ColumnHeadersVisible = True
                        btn_Finish.Enabled = True
                        Me.Cursor = Cursors.Default
                    End If
            End Select
        Catch ex As Exception
            ' Any exception in a step is shown here. The wizard stays on whatever panel SetPanels
            ' last set.
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub



    ''' <summary>
    ''' Applies each "ColumnData" row to the preview column whose Name equals the row's item 1. Item
    ''' 2 sets the skip checkbox and the column Tag. Item 3 maps "System.Double", "System.String"
    ''' and "System.DateTime" to combo indexes 0, 1 and 2 and to the column ValueType.
    ''' chk_SkipColumn and cmb_DataType are single controls, so after the loop they hold the last
    ''' matched row's values.
    ''' </summary>
    Private Sub Grid_Details()
        Try
            For i As Integer = 0 To ds_details.Tables("ColumnData").Rows.Count - 1 Step 1
                ' Rows naming no grid column are skipped, and the Exit For below stops at the
                ' first column with a matching name.
                For Each col As DataGridViewColumn In dgv_DataPreview.Columns
                    If ds_details.Tables("ColumnData").Rows(i).Item(1).ToString = col.Name Then
                        ' DataGridView rejects FullColumnSelect while any column sorts
                        ' automatically, so each matched column is made NotSortable before the
                        ' mode is set below.
                        col.SortMode = DataGridViewColumnSortMode.NotSortable
                        dgv_DataPreview.Columns(col.Name).Selected = True
                        chk_SkipColumn.Checked = ds_details.Tables("ColumnData").Rows(i).Item(2)
                        col.Tag = ds_details.Tables("ColumnData").Rows(i).Item(2)
                        ' A type name outside these three leaves the column's ValueType and the
                        ' combo selection unchanged.
                        If ds_details.Tables("ColumnData").Rows(i).Item(3) = "System.Double" Then
                            cmb_DataType.SelectedIndex = 0
                            col.ValueType = GetType(Double)
                        ElseIf ds_details.Tables("ColumnData").Rows(i).Item(3) = "System.String" Then
                            cmb_DataType.SelectedIndex = 1
                            col.ValueType = GetType(String)
                        ElseIf ds_details.Tables("ColumnData").Rows(i).Item(3) = "System.DateTime" Then
                            cmb_DataType.SelectedIndex = 2
                            col.ValueType = GetType(Date)
                        End If

                        Exit For
                    End If

                Next
            Next
            ' After all rows are applied, the grid switches to whole-column selection and the
            ' first column is selected. A grid with no columns throws on Columns(0), and the Catch
            ' below reports it.
            dgv_DataPreview.SelectionMode = DataGridViewSelectionMode.FullColumnSelect
            dgv_DataPreview.Columns(0).Selected = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Excel Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
