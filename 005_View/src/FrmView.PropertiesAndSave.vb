' Controls the report viewer form's display options and its saving to XML. PropertySet receives a
' grid view as a late-bound object plus an option name, applies that option to the view, and
' mirrors the new state onto the matching toolbar and menu items. The save handlers first copy
' each grid view's active filter into the RptLevel table of dsRpt, then call ExportReport, which
' asks for a path and writes copies of dsRpt as XML with schema. The save-and-exit handler reads
' mReportSavedOnExport, which ExportReport sets, to decide whether to close. Other handlers keep
' the runtime customization dock panel and its check item in step, list the selected files, and
' save dsRpt with or without its viewer tables.
Imports DevExpress.XtraReports.UI
Imports DevExpress.Data
Imports DevExpress.XtraReports.Parameters
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraExport
Imports DevExpress
Imports DevExpress.XtraTreeList
Imports System.IO
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPivotGrid
Imports System.Data.SqlClient
Imports System.Linq
Imports System.Data
Imports DevExpress.XtraBars.Docking


Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Cleared at the start of every ExportReport call and set True only after a save made through
    ''' the file dialog. mnu_SaveExit reads it to close the form only after a real save.
    ''' </summary>
    Private mReportSavedOnExport As Boolean

#Region "REPORT PROPERTY SET"
    ''' <summary>
    ''' For Enabling or Disabling the Property
    ''' </summary>
    Private Sub PropertySet(ByVal Gridview As Object, ByVal propertyname As String, ByVal value As Boolean, ByVal isLoad As Boolean)
        'This is for Showing the UserBusy Cursor
        Dim userCursor As Cursor = Cursor.Current
        ' The cursor that was in effect on entry is held in userCursor and put back after the
        ' Select Case.
        Cursor.Current = Cursors.WaitCursor
        ' CardView is matched by its full type name before any option is touched, so for a card
        ' view no option and no toolbar state changes.
        If Gridview.GetType().FullName = "DevExpress.XtraGrid.Views.Card.CardView" Then

            MsgBox("This feature is not applicable for CardView")
            Return
        End If
        ' Gridview is typed Object, so every OptionsView, OptionsBehavior and method access below
        ' is late-bound and resolved at run time. A name that matches no Case passes through
        ' without any effect.
        Select Case propertyname
#Region "Group Panel"
            Case "Show Group Panel"
                ' Each toggle case follows one pattern: set the view option from value, then set
                ' the menu item's Down to match, and for some cases the toolbar item's Checked and
                ' Hint as well. The bar items then show the view's real state.
                CType(Gridview, Object).OptionsView.ShowGroupPanel = value
                If value = True Then
                    mnugroup.Down = True
                Else : mnugroup.Down = False
                End If
#End Region
#Region "Show Indicator"
            Case "Show Indicator"
                CType(Gridview, Object).OptionsView.ShowIndicator = value
                If value = True Then
                    mnuindicator.Down = True
                Else : mnuindicator.Down = False
                End If
#End Region
#Region "Summary Footer"
            Case "Show Summary Footer"
                CType(Gridview, Object).OptionsView.ShowFooter = value
                If value = True Then
                    ' The Hint names the action the next click would perform, so value True gives
                    ' "Hide Summary Footer" and False gives "Show Summary Footer".
                    tlbsummaryfot.Hint = "Hide Summary Footer"
                    tlbsummaryfot.Checked = True
                    mnusummary.Down = True
                Else : tlbsummaryfot.Hint = "Show Summary Footer"
                    tlbsummaryfot.Checked = False
                    mnusummary.Down = False
                End If
#End Region
#Region "GroupSummaryFooter"
            Case "Show Group Summary Footer"

                If value Then
                    ' VisibleAlways keeps a footer under every group, and Hidden removes them all.
                    ' The toolbar and menu state are set separately just below from the same
                    ' value.
                    Gridview.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
                Else
                    Gridview.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
                End If
                If value Then
                    tlbgrpsummary.Hint = "Hide Group Summary Footer"
                    tlbgrpsummary.Checked = True
                    mnugrpfooter.Down = True
                Else : tlbgrpsummary.Hint = "Show Group Summary Footer"
                    tlbgrpsummary.Checked = False
                    mnugrpfooter.Down = False
                End If
#End Region
#Region "Show header"
            Case "Show Headers"
                CType(Gridview, Object).OptionsView.ShowColumnHeaders = value
                If value Then
                    tlbheader.Hint = "Hide Headers"
                    tlbheader.Checked = True
                    mnuheaders.Down = True
                Else : tlbheader.Hint = "Show Headers"
                    tlbheader.Checked = False
                    mnuheaders.Down = False
                End If
#End Region
#Region "ShowBands"
            Case "Show Bands"
                ' ShowBands exists only on the two banded view types. For any other view only the
                ' toolbar hint and check change, so the button can read "Hide Bands" while no
                ' bands exist.
                If TypeOf Gridview Is DevExpress.XtraGrid.Views.BandedGrid.AdvBandedGridView Or TypeOf Gridview Is DevExpress.XtraGrid.Views.BandedGrid.BandedGridView Then
                    CType(Gridview, Object).OptionsView.ShowBands = value
                    If value Then
                        tlbbands.Hint = "Hide Bands"
                        tlbbands.Checked = True
                    Else
                        tlbbands.Hint = "Show Bands"
                        tlbbands.Checked = False
                    End If
                Else
                    If value Then
                        tlbbands.Hint = "Hide Bands"
                        tlbbands.Checked = True
                    Else
                        tlbbands.Hint = "Show Bands"
                        tlbbands.Checked = False
                    End If
                End If
#End Region
#Region "Vertical Lines"
            Case "Show Vertical Lines"
                CType(Gridview, Object).OptionsView.ShowVertLines = value
                If value Then
                    tlbvertical.Hint = "Hide Vertical Lines"
                    tlbvertical.Checked = True
                    mnuvertical.Down = True
                Else : tlbvertical.Hint = "Show Vertical Lines"
                    tlbvertical.Checked = False
                    mnuvertical.Down = False
                End If
#End Region
#Region "Horizontal Lines"
            Case "Show Horizontal Lines"
                CType(Gridview, Object).OptionsView.ShowHorzLines = value
                If value Then
                    tlbhorizontal.Hint = "Hide Horizontal Lines"
                    tlbhorizontal.Checked = True
                    mnuhorizontal.Down = True
                Else : tlbhorizontal.Hint = "Show Horizontal Lines"
                    tlbhorizontal.Checked = False
                    mnuhorizontal.Down = False
                End If
#End Region
#Region "Multiple Selection"
            Case "Multiselection Row"
                CType(Gridview, Object).OptionsSelection.MultiSelect = value
                ' Here Checked and Down are set to the inverse of value: turning multi-select on
                ' leaves the toolbar item unchecked, and turning it off checks it. The hint,
                ' caption and tag are the same text in both branches.
                If value Then
                    tlbmulticol.Hint = "Single Selection Lines"
                    mnumultirow.Caption = "Single Selection Lines"
                    mnumultirow.Tag = "Single Selection Lines"
                    tlbmulticol.Checked = False
                    mnumultirow.Down = False
                Else
                    tlbmulticol.Hint = "Single Selection Lines"
                    mnumultirow.Caption = "Single Selection Lines"
                    mnumultirow.Tag = "Single Selection Lines"
                    tlbmulticol.Checked = True
                    mnumultirow.Down = True
                End If
#End Region
#Region "Expand Group"
            Case "Full Collapse Groups"
                ' This case and the next act on CurrentView rather than on the Gridview argument,
                ' test the short type name, and ignore value.
                If CurrentView.GetType().Name <> "CardView" Then
                    ' Caption and Tag are set to the name of the opposite case, so the item now
                    ' names the action that reverses this one.
                    tlbfullexp.Hint = "Full Expands Groups"
                    mnuFullExp.Caption = "Full Expands Groups"
                    mnuFullExp.Tag = "Full Expands Groups"
                    tlbfullexp.Checked = False
                    CurrentView.CollapseAllGroups()
                Else
                    MsgBox("This feature is not applicable for CardView")
                End If


            Case "Full Expands Groups"
                If CurrentView.GetType().Name <> "CardView" Then
                    tlbfullexp.Hint = "Full Collapse Groups"
                    mnuFullExp.Caption = "Full Collapse Groups"
                    mnuFullExp.Tag = "Full Collapse Groups"
                    tlbfullexp.Checked = True
                    CurrentView.ExpandAllGroups()
                Else
                    MsgBox("This feature is not applicable for CardView")
                End If
#End Region
#Region "Tool Tips"
            Case "Tool Tips"
                ' Only the detail tooltip flag is set; no bar item is updated for this option.
                CType(Gridview, Object).OptionsDetail.EnableDetailToolTip = value
#End Region
#Region "Incremental Search"
            Case "Incremental Search"
                CType(Gridview, Object).OptionsBehavior.AllowIncrementalSearch = value
                If value = True Then
                    ' Starting with an empty string begins a search with no text yet, and later
                    ' typing extends it. Turning the option off ends any search in progress.
                    CType(Gridview, Object).StartIncrementalSearch("")
                Else
                    CType(Gridview, Object).StopIncrementalSearch()
                End If
                If value = True Then
                    mnuincsearch.Hint = "Enable Incremental Search"
                    mnuincsearch.Down = True
                Else
                    mnuincsearch.Hint = "Disable Incremental Search"
                    mnuincsearch.Down = False
                End If

#End Region
#Region "Cell Merge"
            Case "Allow Cell Merging"
                CType(Gridview, Object).OptionsView.AllowCellMerge = value

#End Region
#Region "Best Fit"
            Case "BestFit"
                ' The columns are resized to their content on each call, whatever value holds.
                CType(Gridview, Object).BestFitColumns()

#End Region
#Region "Fit on Data Change"
            Case "Auto Height (Row/Field)"
                ' GridView also matches views derived from it, so they get RowAutoHeight. Any
                ' other view gets FieldAutoHeight under OptionsBehavior instead.
                If TypeOf Gridview Is DevExpress.XtraGrid.Views.Grid.GridView Then
                    CType(Gridview, Object).OptionsView.RowAutoHeight = value
                Else
                    CType(Gridview, Object).OptionsBehavior.FieldAutoHeight = value
                End If
#End Region
        End Select
        ' Reached only when the CardView check passed, after any case has run.
        Cursor.Current = userCursor
    End Sub
#End Region
#Region "VIEW PARAMETERS SHOW PANEL"
    Private Sub BarCheckItem1_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem1.CheckedChanged
        Try
            ' The check item's state drives the dock panel's visibility directly.
            If BarCheckItem1.Checked Then
                RuntimeCustomization.Show()
            Else
                RuntimeCustomization.Hide()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub RuntimeCustomization_ClosedPanel(ByVal sender As System.Object, ByVal e As DockPanelEventArgs) Handles RuntimeCustomization.ClosedPanel
        Try
            ' When the panel is closed from its own close button, unchecking the item keeps the
            ' two in step, so the next check shows the panel again.
            BarCheckItem1.Checked = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
#Region "DISPLAY SHOW FILES FOR MULTI FILE SELECTION"
    Private Sub btnShowParameters_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowParameters.CheckedChanged
        Try
            Dim allString As String = ""
            ' With no multi-file list, the single name comes from the first FileDetails row. If
            ' that table has no rows, Rows(0) throws and the catch shows the message.
            If str_FileNames = "" Then
                allString = "Selected Files : " & dsRpt.Tables("FileDetails").Rows(0).Item("FileName")
            Else
                ' Names are split on ";" and joined by new lines, with the prefix only on the
                ' first. For example "a.txt;b.txt" gives "Selected Files : a.txt", a line break,
                ' then "b.txt".
                For mailloop As Integer = 0 To str_FileNames.Split(";").Length - 1
                    If Convert.ToString(allString) = "" Then
                        allString = "Selected Files : " & str_FileNames.Split(";")(mailloop).ToString
                    Else
                        allString = allString.ToString & System.Environment.NewLine & str_FileNames.Split(";")(mailloop).ToString
                    End If
                Next mailloop
            End If
            MessageBox.Show(allString.ToString, "File Details", MessageBoxButtons.OK)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
#Region "SAVE THE CRITERIA LIKE GRIDFILTER OR RUN TIME CUSTOMIZATION"
    Private Sub mnuSaveAs_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSaveAs.ItemClick
        Try
            ' Row l is paired with ViewCollection(l) by position, so there must be at least as
            ' many views as rows, and each must be a GridView. Otherwise the access or the cast
            ' throws and the catch shows the error.
            For l As Integer = 0 To dsRpt.Tables("RptLevel").Rows.Count - 1
                dsRpt.Tables("RptLevel").Rows(l)("FilterString") = CType(CType(MyGrid.ViewCollection(l), DevExpress.XtraGrid.Views.Grid.GridView), DevExpress.XtraGrid.Views.Grid.GridView).ActiveFilterCriteria
            Next
            ' Commits the new filter strings so each RptLevel row is marked unchanged before the
            ' copies are taken for writing.
            dsRpt.Tables("RptLevel").AcceptChanges()
            ' An empty name makes ExportReport ask for the path through a save dialog.
            ExportReport(String.Empty)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub ExportReport(ByVal filename As String)
        ' Reset on each call, so a cancelled dialog or a non-XML name leaves it False for the
        ' caller.
        mReportSavedOnExport = False
        Dim sfd As New SaveFileDialog
        Dim ds As DataSet
        Dim dsReal As DataSet
        Dim dsRealNew As New DataSet
        ' dsRpt itself is not written here. dsRealNew keeps every table, and dsReal drops
        ' TestData. Copies are used so removing tables or relations never changes the data the
        ' form shows.
        dsRealNew = dsRpt.Copy
        dsReal = New DataSet
        dsReal = dsRpt.Copy
        If dsReal.Tables.Contains("TestData") Then
            dsReal.Tables.Remove("TestData")
        End If
        ds = New DataSet
        ds = dsRpt.Copy
        If dsRpt.Tables.Contains("RptLevel") Then
            If dsRpt.Tables("RptLevel").Rows.Count <> 0 Then
                ' The suggested file name is taken by position from the second column of the first
                ' RptLevel row.
                sfd.FileName = Convert.ToString(dsRpt.Tables("RptLevel").Rows(0)(1))
            End If
        End If
        sfd.Filter = "Xmlfiles (*.xml)|*.xml"
        If filename = String.Empty Then
            If sfd.ShowDialog() = DialogResult.OK Then
                ' The check ignores case, so a name ending ".XML" is written too.
                If sfd.FileName.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) Then
                    ' Both writes go to the same path, so the second one replaces the first. The
                    ' file ends up holding dsRealNew, including any TestData table, with its
                    ' relations removed.
                    dsReal.WriteXml(sfd.FileName, XmlWriteMode.WriteSchema)
                    Dim sName As String = sfd.FileName
                    ' Relations are cleared only on the copy, so dsRpt keeps its relations for the
                    ' grid.
                    dsRealNew.Relations.Clear()
                    dsRealNew.WriteXml(sName, XmlWriteMode.WriteSchema)
                    MsgBox("Report Saved Successfully.", MsgBoxStyle.Information, "Save Successfully")
                    ' Only this dialog path reports success through the flag. The path taken when
                    ' a filename is passed in leaves the flag False.
                    mReportSavedOnExport = True
                End If
            End If
        Else
            ' A caller-supplied path is written without a dialog or an extension check, following
            ' the same two-write order as the dialog path.
            dsReal.WriteXml(filename, XmlWriteMode.WriteSchema)
            Dim sName As String = filename
            dsRealNew.Relations.Clear()
            dsRealNew.WriteXml(sName, XmlWriteMode.WriteSchema)
            MsgBox("Report Saved Successfully.", MsgBoxStyle.Information, "Save Successfully")
        End If

    End Sub
    Private Sub mnu_SaveAs_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_SaveAs.ItemClick
        Try
            'Updating The active Filter Criteria
            For l As Integer = 0 To dsRpt.Tables("RptLevel").Rows.Count - 1
                ' The filter refresh matches mnuSaveAs, so the saved RptLevel rows carry the
                ' filters currently applied in the grids.
                dsRpt.Tables("RptLevel").Rows(l)("FilterString") = CType(CType(MyGrid.ViewCollection(l), DevExpress.XtraGrid.Views.Grid.GridView), DevExpress.XtraGrid.Views.Grid.GridView).ActiveFilterCriteria
            Next
            dsRpt.Tables("RptLevel").AcceptChanges()
            ' Any exception from ExportReport, such as a failed write, reaches the catch below and
            ' is shown as a message.
            ExportReport(String.Empty)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub mnu_SaveExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_SaveExit.ItemClick
        Try
            'Updating The active Filter Criteria
            For l As Integer = 0 To dsRpt.Tables("RptLevel").Rows.Count - 1
                dsRpt.Tables("RptLevel").Rows(l)("FilterString") = CType(CType(MyGrid.ViewCollection(l), DevExpress.XtraGrid.Views.Grid.GridView), DevExpress.XtraGrid.Views.Grid.GridView).ActiveFilterCriteria
            Next
            dsRpt.Tables("RptLevel").AcceptChanges()
            ' The form closes only when the report was saved.
            ExportReport(String.Empty)
            ' Cancelling the dialog, or a name not ending in .xml, leaves the flag False, so the
            ' form stays open.
            If mReportSavedOnExport Then
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub mnu_XMLSave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_XMLSave.ItemClick
        Try
            ' Yes saves dsRpt whole, No saves a copy without the Viewer and TextViewer tables, and
            ' Cancel saves nothing. Closing the box with its close button also returns Cancel.
            Dim msgboxResult As DialogResult = MessageBox.Show("Do you want to save xml with data?", "Save", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If msgboxResult = Windows.Forms.DialogResult.Cancel Then
                MessageBox.Show("Saving Cancelled", "Save", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf msgboxResult = Windows.Forms.DialogResult.Yes Then
                Dim sfd As New SaveFileDialog
                sfd.Filter = "XML Files(*.XML)|*.xml"
                ' The dialog's result is not checked. A cancelled dialog leaves FileName empty,
                ' and the test below then skips writing.
                sfd.ShowDialog()
                Dim filename As String = sfd.FileName.ToString()
                If filename <> "" Then
                    dsRpt.WriteXml(filename, XmlWriteMode.WriteSchema)
                    MsgBox("Report Saved Successfully.", MsgBoxStyle.Information, "Save Successfully")
                End If
            ElseIf msgboxResult = Windows.Forms.DialogResult.No Then
                ' The tables are removed from a copy, so dsRpt and the displayed report keep
                ' Viewer and TextViewer. Contains guards against either table being absent.
                Dim dsRealNew As New DataSet
                dsRealNew = dsRpt.Copy()
                If dsRealNew.Tables.Contains("Viewer") Then
                    dsRealNew.Tables.Remove("Viewer")
                End If
                If dsRealNew.Tables.Contains("TextViewer") Then
                    dsRealNew.Tables.Remove("TextViewer")
                End If
                Dim sfd As New SaveFileDialog
                sfd.Filter = "XML Files(*.XML)|*.xml"
                sfd.ShowDialog()
                Dim filename As String = sfd.FileName.ToString()
                If filename <> "" Then
                    dsRealNew.WriteXml(filename, XmlWriteMode.WriteSchema)
                    MsgBox("Report Saved Successfully.", MsgBoxStyle.Information, "Save Successfully")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#Region "ROW AND GROUP PREVIEW"
    ''' <summary>
    ''' Runs on each click of btn_prevPage and changes nothing on the form or in the data.
    ''' </summary>
    Private Sub SimpleButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_prevPage.Click

    End Sub
#End Region
#End Region
End Class
