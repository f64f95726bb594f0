' Loads report data into dsRpt and turns it into a read-only grid with field pickers for analysing
' text, Excel or XML data. TextViewer picks a loader by cln_Data.AppRptType and, for Excel, by
' cln_Data.Appmode. It only loads when dsRpt has no "Viewer" table. It then binds a fresh GridView
' to that table and sorts the table's columns into the field combos by data type. Finally it calls
' DisableForViewer, FillCombo and EnableDisable, in that order, to set up the UI. The remaining
' helpers read "[NAME=value]" command parameters, test a view for a column, and find a level's
' view by its RptLevel id.
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Xml

Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Shared state is dsRpt, grdview, str_FileNames and ProgID, which the loaders fill. If a
    ''' loader dialog is cancelled, the whole process ends with exit code -1 rather than returning
    ''' to the caller.
    ''' </summary>
    Public Sub TextViewer()
        Try
            Dim clmn As System.Data.DataColumn
            Dim gCol As DevExpress.XtraGrid.Columns.GridColumn
            Dim cnt As Integer
            Dim frm As FileReader.TextReader
            Dim frmExcel As FileReader.ER


            ' A new GridView is built on each call, so the handlers added below attach to this
            ' instance only.
            grdview = New GridView
            grdview.OptionsBehavior.Editable = False

            ' When a "Viewer" table is already present, no loading or grid setup happens and only
            ' EnableDisable runs.
            If dsRpt.Tables.Contains("Viewer") = False Then
                If cln_Data.AppRptType.ToLower = "text" Then
                    frm = New FileReader.TextReader
                    Try
                        ' The reader's shared AppMode is set before the dialog opens, so the
                        ' reader runs in the same mode as this form.
                        FileReader.ClsConstant.AppMode = cln_Data.Appmode
                        If frm.ShowDialog() = DialogResult.OK Then
                            ' The reader's dataset is passed through ClsConstant.InterValGrouping
                            ' before it replaces dsRpt.
                            dsRpt = ClsConstant.InterValGrouping(frm.Ddetails)
                            str_FileNames = frm.SelectedFiles
                            Me.Text = "View - Text Data Analyser"
                        Else
                            Environment.Exit(-1)
                            Me.DialogResult = DialogResult.Cancel
                            Exit Sub
                        End If
                    Finally
                        If Not (frm Is Nothing) Then
                            ' The Finally block disposes the dialog whether loading succeeded, was
                            ' cancelled or threw.
                            DirectCast(frm, System.IDisposable).Dispose()
                        End If
                    End Try
                ElseIf cln_Data.AppRptType.ToLower = "excel" Then
                    ' Excel data has three paths chosen by Appmode: Editmode shows the ER dialog,
                    ' Xmlmode reads a saved XML file, and Viewmode drives ER with no dialog.
                    If cln_Data.Appmode = ClsConstant.AppMode.Editmode Then
                        frmExcel = New FileReader.ER
                        Try
                            If frmExcel.ShowDialog() = DialogResult.OK Then
                                dsRpt = frmExcel.Ddetails
                                str_FileNames = frmExcel.SelectedFiles
                                Me.Text = "View - Excel Data Analyser"
                                ProgID = frmExcel.ProgessID
                                ' After loading, every running process is scanned and the one
                                ' whose Id equals the ProgessID reported by the reader is ended.
                                For Each p As Process In System.Diagnostics.Process.GetProcesses
                                    If p.Id = ProgID Then
                                        p.Kill()
                                    End If
                                Next
                            Else
                                System.Environment.Exit(-1)
                                Exit Sub
                            End If
                        Finally
                            If Not (frmExcel Is Nothing) Then
                                DirectCast(frmExcel, System.IDisposable).Dispose()
                            End If
                        End Try
                    ElseIf cln_Data.Appmode = ClsConstant.AppMode.Xmlmode Then

                        ' Xmlmode asks the user for an XML file and reads it, schema included,
                        ' into the existing dsRpt. Choosing no file ends the process.
                        Dim filename As String = ""
                        Dim openfile As New OpenFileDialog
                        openfile.Filter = "XML Files(*.XML)|*.xml"
                        openfile.ShowDialog()
                        filename = openfile.FileName
                        If openfile.FileName <> String.Empty Then
                            Dim xmlSettings As New XmlReaderSettings
                            ' Prohibiting DTDs and clearing the resolver makes XmlReader reject
                            ' documents with a DTD and fetch no external resources while reading.
                            xmlSettings.DtdProcessing = DtdProcessing.Prohibit
                            xmlSettings.XmlResolver = Nothing
                            Using xmlRdr As XmlReader = XmlReader.Create(openfile.FileName, xmlSettings)
                                dsRpt.ReadXml(xmlRdr, System.Data.XmlReadMode.ReadSchema)
                            End Using
                            Me.Text = "View - Excel Data Analyser"
                        Else
                            MsgBox("Please select file.")
                            Environment.Exit(-1)
                        End If
                        ' If the file already held a "Viewer" table it is used as it is. Otherwise
                        ' the file is re-processed through ER in view mode.
                        If dsRpt.Tables.Contains("Viewer") Then
                        Else

                            Dim dsTempTemp As DataSet
                            Dim frmXml As New FileReader.ER
                            Try
                                Dim dsTempFields As New DataSet
                                Dim Int As Integer
                                dsTempFields = dsRpt.Copy
                                FileReader.ClsConstant.AppMode = ClsConstant.AppMode.Viewmode
                                ' ER is stepped programmatically: EditMode with the file name,
                                ' then NextBtnClick, then FinishBtnClick. Ddetails and ProgessID
                                ' are read only after these steps.
                                frmXml.EditMode(filename)
                                frmXml.NextBtnClick()
                                frmXml.FinishBtnClick()
                                ProgID = frmXml.ProgessID

                                dsTempTemp = frmXml.Ddetails
                                ' dsRpt is emptied and refilled with copies, because a DataTable
                                ' that already belongs to ER's dataset cannot be added to a second
                                ' DataSet.
                                dsRpt.Tables.Clear()
                                For Int = 0 To dsTempTemp.Tables.Count - 1
                                    dsRpt.Tables.Add(dsTempTemp.Tables(Int).Copy)
                                Next
                                For Each p As Process In System.Diagnostics.Process.GetProcesses
                                    If p.Id = ProgID Then
                                        p.Kill()
                                    End If
                                Next
                            Finally
                                If Not (frmXml Is Nothing) Then
                                    DirectCast(frmXml, System.IDisposable).Dispose()
                                End If
                            End Try
                        End If
                    ElseIf cln_Data.Appmode = ClsConstant.AppMode.Viewmode Then
                        ' Viewmode drives ER with no file. Its tables are appended to whatever
                        ' dsRpt already holds, so a table-name clash would throw and reach the
                        ' outer Catch.
                        Dim frmXml As New FileReader.ER
                        Try
                            Dim dsTempTemp As DataSet
                            FileReader.ClsConstant.AppMode = ClsConstant.AppMode.Viewmode
                            frmXml.NextBtnClick()
                            frmXml.FinishBtnClick()
                            dsTempTemp = frmXml.Ddetails
                            For Int As Integer = 0 To dsTempTemp.Tables.Count - 1
                                dsRpt.Tables.Add(dsTempTemp.Tables(Int).Copy)
                            Next
                            ProgID = frmXml.ProgessID
                            For Each p As Process In System.Diagnostics.Process.GetProcesses
                                If p.Id = ProgID Then
                                    p.Kill()
                                End If
                            Next
                        Finally
                            If Not (frmXml Is Nothing) Then
                                DirectCast(frmXml, System.IDisposable).Dispose()
                            End If
                        End Try
                    End If
                ElseIf cln_Data.AppRptType.ToLower = "xml" Then
                    ' XML reports use XMLViewer and follow the same pattern as the text branch:
                    ' set the mode, show the dialog, group the result, and exit the process on
                    ' cancel.
                    Dim xmlviewer As New FileReader.XMLViewer
                    Try
                        FileReader.ClsConstant.AppMode = cln_Data.Appmode
                        If xmlviewer.ShowDialog() = DialogResult.OK Then
                            dsRpt = ClsConstant.InterValGrouping(xmlviewer.Ddetails)
                            str_FileNames = xmlviewer.SelectedFiles
                            Me.Text = "View - XML Data Analyser"
                        Else
                            Environment.Exit(-1)
                            Me.DialogResult = DialogResult.Cancel
                            Exit Sub
                        End If
                    Finally
                        If Not (xmlviewer Is Nothing) Then
                            DirectCast(xmlviewer, System.IDisposable).Dispose()
                        End If
                    End Try
                End If
                ' The grid is bound only to the "Viewer" table; any other tables in dsRpt are not
                ' shown here.
                MyGrid.DataSource = dsRpt.Tables("Viewer")
                grdview.OptionsBehavior.Editable = False
                MyGrid.MainView = grdview
                grdview.PopulateColumns(dsRpt.Tables("Viewer"))
                grdview.BestFitColumns()


                ' These handlers drive the grid's menu, customization form, keys, preview text and
                ' custom grouping. The grouping handler is what makes the interval-grouping
                ' choices take effect.
                AddHandler grdview.ShowGridMenu, AddressOf CurrentView_ShowGridMenu
                AddHandler grdview.ShowCustomizationForm, AddressOf CurrentView_ShowCustomizationForm
                AddHandler grdview.HideCustomizationForm, AddressOf CurrentView_HideCustomizationForm
                AddHandler grdview.KeyDown, AddressOf CurrentView_KeyDown
                AddHandler grdview.CalcPreviewText, AddressOf CurrentView_CalcPreviewText
                AddHandler grdview.CustomColumnGroup, AddressOf CurrentView_CustomColumnGroup
                AddHandler grdview.CustomDrawGroupRow, AddressOf CurrentView_CustomDrawGroupRow


                grdview.OptionsView.ShowFooter = True
                grdview.OptionsView.ShowFooter = True
                ' With auto width off, the widths from BestFitColumns are kept and the grid
                ' scrolls horizontally when the columns are wider than the view.
                grdview.OptionsView.ColumnAutoWidth = False
                grdview.OptionsBehavior.Editable = False
                grdview.GroupFooterShowMode = GroupFooterShowMode.VisibleAlways


                grdview.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
                clmn = New System.Data.DataColumn
                ' Each column is routed by its DataType name. Example: OrderDate (DateTime),
                ' Amount (Decimal), Name (String) and Photo (Byte[]) give cboDateField OrderDate,
                ' cboNumberField and cboStyleCondition Amount, cboDisplayFmtField OrderDate and
                ' Amount, cboStringField Name, and cboAllFields all four. Each item shows the
                ' column name and carries the DataColumn as its value.
                For cnt = 0 To dsRpt.Tables("Viewer").Columns.Count - 1
                    clmn = dsRpt.Tables("Viewer").Columns(cnt)
                    If clmn.DataType.ToString = "System.DateTime" Then
                        cboDateField.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(clmn.ToString, clmn, -1))
                        cboDisplayFmtField.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(clmn.ToString, clmn, -1))
                    ElseIf clmn.DataType.ToString = "System.Decimal" Or clmn.DataType.ToString = "System.Decimal" _
                            Or clmn.DataType.ToString = "System.Int16" Or clmn.DataType.ToString = "System.Int32" _
                            Or clmn.DataType.ToString = "System.Int64" Or clmn.DataType.ToString = "System.Double" Then
                        cboStyleCondition.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(clmn.ToString, clmn, -1))
                        cboNumberField.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(clmn.ToString, clmn, -1))
                        cboDisplayFmtField.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(clmn.ToString, clmn, -1))
                    ElseIf clmn.DataType.ToString = "System.String" Then
                        cboStringField.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(clmn.ToString, clmn, -1))
                    End If
                    cboAllFields.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(clmn.ToString, clmn, -1))
                Next
                ' A first item is preselected only in combos that received items, so an empty
                ' combo keeps no selection. EnableDisable reads those counts later.
                If cboDateField.Properties.Items.Count > 0 Then cboDateField.SelectedIndex = 0
                If cboStyleCondition.Properties.Items.Count > 0 Then cboStyleCondition.SelectedIndex = 0
                If cboAllFields.Properties.Items.Count > 0 Then cboAllFields.SelectedIndex = 0
                If cboStringField.Properties.Items.Count > 0 Then cboStringField.SelectedIndex = 0
                If cboNumberField.Properties.Items.Count > 0 Then cboNumberField.SelectedIndex = 0

                ' DisableForViewer and FillCombo run after the field combos are filled and before
                ' the image-column setup.
                DisableForViewer()
                FillCombo()
                gCol = New DevExpress.XtraGrid.Columns.GridColumn
                ' Columns holding byte arrays get the picture editor and a fixed 117-pixel width,
                ' overriding the best-fit width for those columns.
                For cnt = 0 To grdview.Columns.Count - 1
                    gCol = grdview.Columns(cnt)
                    If gCol.ColumnType.ToString.ToLower = "system.byte[]" Then
                        gCol.ImageAlignment = System.Drawing.StringAlignment.Near
                        gCol.Width = 117
                        gCol.MinWidth = 10
                        gCol.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.None
                        gCol.ColumnEdit = repositoryItemPictureEdit1
                    End If
                Next
            End If
            ' EnableDisable runs on both paths, whether or not data was loaded in this call.
            EnableDisable()
        Catch ex As Exception
            ' Any failure while loading or setting up is shown as a message box and the method
            ' returns; the exception is not rethrown.
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Hides the level, paging, comment and layout-saving controls, which belong to multi-level
    ''' reports. Of the save menu items only the XML save stays visible, and the parameters button
    ''' is shown.
    ''' </summary>
    Private Sub DisableForViewer()
        NavBarGroup1.Visible = False
        nbg_SelectLevel.Visible = False 'Levels
        nbg_Paging.Visible = False 'Paging
        mnuMailwithContent.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        LabelControl1.Visible = False
        btnShowParameters.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        cboLevel.Visible = False
        cboLevelIntervalGrouping.Visible = False
        cboLevelDisplayFormat.Visible = False
        cboLevelFormulaColumn.Visible = False
        cboLevelFormulaColumnEdit.Visible = False
        lblSelectLevel.Visible = False
        lblSelectLevelEdit.Visible = False
        tbrsavelayout.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        btnSetMyDefault.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        mnu_XMLSave.Visibility = BarItemVisibility.Always
        mnuSaveAs.Visibility = BarItemVisibility.Never
        mnu_SaveAs.Visibility = BarItemVisibility.Never
        mnu_SaveExit.Visibility = BarItemVisibility.Never
        DockPanel2.Visible = False
        chkcomments.Visibility = BarItemVisibility.Never
        Label6.Visible = False
        Label8.Visible = False
        lblSelectLevel.Visible = False

    End Sub
    ''' <summary>
    ''' Lists every DevExpress ColumnGroupInterval value, then the plain string "Custom Interval" as
    ''' the last entry. It also resets both type combos to String, Decimal and DateTime with Decimal
    ''' selected.
    ''' </summary>
    Private Sub FillCombo()
        Dim Array = [Enum].GetValues(GetType(DevExpress.XtraGrid.ColumnGroupInterval))
        If cboGroupinterval.Properties.Items.Count > 0 Then
            cboGroupinterval.Properties.Items.Clear()
        End If
        For Each item As DevExpress.XtraGrid.ColumnGroupInterval In Array
            If Not cboGroupinterval.Properties.Items.Contains(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(item.ToString, item, -1)) Then
                cboGroupinterval.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(item.ToString, item, -1))
            End If
        Next
        cboGroupinterval.Properties.Items.Add("Custom Interval")
        ' The second assignment overrides the first, so the selection ends on index 1, the second
        ' enum value, not on "Custom Interval".
        cboGroupinterval.SelectedIndex = cboGroupinterval.Properties.Items.Count - 1
        cboGroupinterval.SelectedIndex = 1
        If cboType.Properties.Items.Count > 0 Then cboType.Properties.Items.Clear()
        cboType.Properties.Items.Add("System.String")
        cboType.Properties.Items.Add("System.Decimal")
        cboType.Properties.Items.Add("System.DateTime")
        cboType.SelectedIndex = 1
        If cboTypeEdit.Properties.Items.Count > 0 Then cboTypeEdit.Properties.Items.Clear()
        cboTypeEdit.Properties.Items.Add("System.String")
        cboTypeEdit.Properties.Items.Add("System.Decimal")
        cboTypeEdit.Properties.Items.Add("System.DateTime")
        cboTypeEdit.SelectedIndex = 1
    End Sub
    ''' <summary>
    ''' Refills the two type combos like FillCombo and selects Decimal. It then moves each
    ''' level-related combo to its first entry.
    ''' </summary>
    Private Sub FillCombos()
        If cboType.Properties.Items.Count > 0 Then cboType.Properties.Items.Clear()
        cboType.Properties.Items.Add("System.String")
        cboType.Properties.Items.Add("System.Decimal")
        cboType.Properties.Items.Add("System.DateTime")
        If cboTypeEdit.Properties.Items.Count > 0 Then cboTypeEdit.Properties.Items.Clear()
        cboTypeEdit.Properties.Items.Add("System.String")
        cboTypeEdit.Properties.Items.Add("System.Decimal")
        cboTypeEdit.Properties.Items.Add("System.DateTime")
        cboType.SelectedIndex = 1
        cboTypeEdit.SelectedIndex = 1
        cboLevel.SelectedIndex = 0
        cboLevelFormulaColumn.SelectedIndex = 0
        cboLevelFormulaColumnEdit.SelectedIndex = 0
        cboLevelStyleFormat.SelectedIndex = 0
        cboLevelIntervalGrouping.SelectedIndex = 0
        cboLevelDisplayFormat.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Enables buttons from the current combo contents. btnFormula needs non-blank text in
    ''' txtbtnFormulas.
    ''' </summary>
    Private Sub EnableDisable()
        If Trim(txtbtnFormulas.Text).Length > 0 Then
            btnFormula.Enabled = True
        Else
            btnFormula.Enabled = False
        End If
        ' For btnIntervalGrouping each visible combo overwrites the previous decision, so the last
        ' visible one in the order date, all, string, number decides. Example: a visible, empty
        ' cboNumberField disables the button even when cboDateField has items. If none are
        ' visible, the button keeps its state.
        If cboDateField.Visible = True Then
            If cboDateField.Properties.Items.Count = 0 Then
                btnIntervalGrouping.Enabled = False
            Else
                btnIntervalGrouping.Enabled = True
            End If
        End If
        If cboAllFields.Visible = True Then
            If cboAllFields.Properties.Items.Count = 0 Then
                btnIntervalGrouping.Enabled = False
            Else
                btnIntervalGrouping.Enabled = True
            End If
        End If
        If cboStringField.Visible = True Then
            If cboStringField.Properties.Items.Count = 0 Then
                btnIntervalGrouping.Enabled = False
            Else
                btnIntervalGrouping.Enabled = True
            End If
        End If
        If cboNumberField.Visible = True Then
            If cboNumberField.Properties.Items.Count = 0 Then
                btnIntervalGrouping.Enabled = False
            Else
                btnIntervalGrouping.Enabled = True
            End If
        End If
        ' btnStyleConditions depends only on cboStyleCondition having numeric columns, whatever
        ' its visibility.
        If cboStyleCondition.Properties.Items.Count = 0 Then
            btnStyleConditions.Enabled = False
        Else
            btnStyleConditions.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The view is passed as Object and its columns are read late-bound, so any view type with a
    ''' Columns collection works. Names match case-insensitively, for example "amount" finds the
    ''' column "Amount".
    ''' </summary>
    Function IsContainsColumn(ByVal vw As Object, ByVal colname As String) As Boolean
        For Each clmn As GridColumn In vw.columns
            If clmn.FieldName.ToString.ToUpper = colname.ToUpper Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the value of "[NAME=value]" in sCommand, matching the name case-insensitively. It
    ''' returns an empty string when the name is absent.
    ''' </summary>
    Public Shared Function ReadCommandParameter(ByVal sCommand As String, ByVal sSearch As String) As String
        Dim iPos As Integer, sParam As String
        sParam = ""
        sSearch = UCase("[" & sSearch & "=")
        With sCommand
            ' Example: sCommand "/x [Log=App.Path\logs]" and sSearch "log" give "[LOG=" at
            ' position 4. The value starts at 4+5=9 and is cut before "]", giving "App.Path\logs",
            ' which becomes Application.StartupPath followed by "\logs".
            iPos = InStr(UCase(sCommand), sSearch)
            If iPos > 0 Then
                iPos = iPos + Len(sSearch)
                sCommand = Mid(sCommand, iPos, Len(sCommand) - iPos + 1)
                iPos = InStr(sCommand, "]")
                ' Without a closing "]", the value runs to the end of sCommand.
                If iPos > 0 Then sCommand = Strings.Left(sCommand, iPos - 1)
                iPos = InStr(UCase(sCommand), UCase("App.Path"))
                ' The token is replaced case-insensitively, and any text before "App.Path" inside
                ' the value is dropped.
                If iPos > 0 Then
                    iPos = iPos + Len("App.Path")
                    sCommand = Application.StartupPath & Mid(sCommand, iPos, Len(sCommand) - iPos + 1)
                End If
                sParam = Trim(sCommand)
            End If
        End With
        ReadCommandParameter = sParam
    End Function
    ''' <summary>
    ''' Finds the RptLevel row for the trimmed name, then searches GridViews, AdGridViews,
    ''' BandedGridViews and CardViews for a view named after that row's RptLevelId. It returns
    ''' Nothing when the row or the view is absent.
    ''' </summary>
    Function GetLevelByName(ByVal LevelName As String) As Object
        Dim Rows() As DataRow
        ' Single quotes are doubled so a name containing an apostrophe stays a valid
        ' DataTable.Select string literal.
        Rows = dsRpt.Tables("RptLevel").Select("RptLevelId='" & Trim(LevelName).Replace("'", "''") & "'")
        If Rows.Length <= 0 Then Return Nothing
        Dim vw As Object
        For Each vw In GridViews
            ' Each scan stops at the first Nothing entry, so views placed after an empty slot are
            ' never examined.
            If vw Is Nothing Then Exit For
            If vw.Name = Trim(Rows(0)("RptLevelId")) Then
                GetLevelByName = vw
                Exit For
            End If
        Next
        ' All four collections are scanned even after a match, so a match in a later collection
        ' replaces one found earlier, and CardViews wins over the rest.
        For Each vw In AdGridViews
            If vw Is Nothing Then Exit For
            If vw.Name = Trim(Rows(0)("RptLevelId")) Then
                GetLevelByName = vw
                Exit For
            End If
        Next
        For Each vw In BandedGridViews
            If vw Is Nothing Then Exit For
            If vw.Name = Trim(Rows(0)("RptLevelId")) Then
                GetLevelByName = vw
                Exit For
            End If
        Next
        For Each vw In CardViews
            If vw Is Nothing Then Exit For
            If vw.Name = Trim(Rows(0)("RptLevelId")) Then
                GetLevelByName = vw
                Exit For
            End If
        Next
    End Function
End Class
