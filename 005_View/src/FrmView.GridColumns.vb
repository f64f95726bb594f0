' Builds the report grid's tree of detail views from the report level definitions, and keeps the
' menu and toolbar toggles in step with whichever view is current. CreateGridColumn binds the main
' table, sizes the per-level view arrays from the RptLevel rows, then walks frmMain.RelationNames,
' creating one GridView per level. Each view is attached under its parent node in the level tree,
' given the shared event handlers, and passed to CreateStructure and then CreateColumn. MenuApply
' reads the option flags of CurrentView and copies them into the menu Down states and the toolbar
' Checked and Hint values.
Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm

    Sub CreateGridColumn()
        Try
            Dim strMain As String
            Dim pnode As New DevExpress.XtraGrid.GridLevelNode
            Dim i As Short, k As Integer, drT() As DataRow, levelID As String
            Dim level As Short
            Dim ch As DevExpress.XtraGrid.GridLevelNode
            ' The parent table name comes from the report definition; if ds_data has no table by
            ' that name, the first table is bound and its columns are used instead.
            strMain = frmMain.FindParentId(dsRpt)
            'get the main grid tablename 
            If ds_data.Tables.Contains(strMain) = True Then
                MyGrid.DataSource = ds_data.Tables(strMain)
                setGrid(ds_data.Tables(strMain))
            Else
                MyGrid.DataSource = ds_data.Tables(0)
                setGrid(ds_data.Tables(0))
            End If

            ' Counters are reset so a repeated call fills the view arrays from index 0 again.
            AdvGridCnt = 0
            BandedGridCnt = 0
            GridCnt = 0
            CardCnt = 0
            colcntedit = 0
            ' Every array is sized from the RptLevel row count before the empty check below, so
            ' with zero rows the upper bound is -1, giving empty arrays, and the method exits
            ' before any view is built.
            ReDim GridViews(Me.dsRpt.Tables("RptLevel").Rows.Count - 1)
            ReDim AdGridViews(Me.dsRpt.Tables("RptLevel").Rows.Count - 1)
            ReDim BandedGridViews(Me.dsRpt.Tables("RptLevel").Rows.Count - 1)
            ReDim CardViews(Me.dsRpt.Tables("RptLevel").Rows.Count - 1)

            ReDim LevelSerial(Me.dsRpt.Tables("RptLevel").Rows.Count - 1, 1)

            If dsRpt.Tables("RptLevel").Rows.Count = 0 Then
                MsgBox("There is no level for this report", MsgBoxStyle.Critical, "No Level Defined")
                Exit Sub
            End If
            ' create gridview for each level of report
            level = 0
            ' Index 0 is the main level, and each i from 1 to RelationCnt is one relation;
            ' RptLevel rows are read by position i, so their order must match RelationNames.
            For i = 0 To frmMain.RelationCnt
                If i > 0 Then
                    ' The level row whose RptLevelID equals the relation's child table name
                    ' supplies ParentLevelID, which is used below to find the view this level
                    ' hangs under.
                    drT = Me.dsRpt.Tables("RptLevel").Select("RptLevelID=" & frmMain.RelationNames(i - 1, 1))
                    levelID = drT(0)("ParentLevelID")
                End If
                If i = 0 Then
                    GridViews(GridCnt) = New DevExpress.XtraGrid.Views.Grid.GridView
                    MyGrid.MainView = GridViews(GridCnt)
                    ' This is the same table the grid was bound to above, so the main view's
                    ' columns match its data source.
                    GridViews(GridCnt).PopulateColumns(IIf(ds_data.Tables.Contains(strMain) = True, ds_data.Tables(strMain), ds_data.Tables(0)))
                    GridViews(GridCnt).OptionsView.ShowChildrenInGroupPanel = True
                    GridViews(GridCnt).OptionsDetail.SmartDetailExpandButtonMode = DevExpress.XtraGrid.Views.Grid.DetailExpandButtonMode.CheckAllDetails
                    If Not frmMain.RelationNames Is Nothing Then
                        ' Naming the first relation as the child level makes detail rows open on
                        ' that level.
                        If Not Trim(frmMain.RelationNames(i, 0)) = "" Then GridViews(GridCnt).ChildGridLevelName = frmMain.RelationNames(i, 0)
                    End If
                    GridViews(GridCnt).SynchronizeClones = True
                    Gridmainview = 0
                Else
                    ' The first relation's node goes directly under the grid's root level tree.
                    If i = 1 Then
                        GridViews(GridCnt) = New DevExpress.XtraGrid.Views.Grid.GridView
                        MyGrid.ViewCollection.Add(GridViews(GridCnt))
                        ch = New DevExpress.XtraGrid.GridLevelNode(MyGrid.LevelTree, frmMain.RelationNames(i - 1, 0), GridViews(GridCnt))
                        MyGrid.LevelTree.Nodes.Add(ch)
                        pnode = ch
                        GridViews(GridCnt).PopulateColumns(ds_data.Tables(frmMain.RelationNames(i - 1, 1)))
                    Else
                        GridViews(GridCnt) = New DevExpress.XtraGrid.Views.Grid.GridView
                        MyGrid.ViewCollection.Add(GridViews(GridCnt))
                        ch = New DevExpress.XtraGrid.GridLevelNode(MyGrid.LevelTree, frmMain.RelationNames(i - 1, 0), GridViews(GridCnt))
                        ' Deeper levels look for an existing view whose Name equals the parent
                        ' level ID and take its level-tree node; if no name matches, pnode keeps
                        ' the node from the previous pass.
                        For k = 0 To MyGrid.ViewCollection.Count - 1
                            If MyGrid.ViewCollection(k).Name = levelID Then
                                pnode = MyGrid.LevelTree.Find(MyGrid.ViewCollection(k))
                            End If
                        Next
                        pnode.Nodes.Add(frmMain.RelationNames(i - 1, 0), GridViews(GridCnt))
                        ' pnode moves to the first child of the parent node, which the next deeper
                        ' level may reuse.
                        pnode = pnode.Nodes(0)
                        GridViews(GridCnt).PopulateColumns(ds_data.Tables(frmMain.RelationNames(i - 1, 1)))
                    End If
                    ' A DBNull filter clears any filter on the view.
                    If Not IsDBNull(dsRpt.Tables("RptLevel").Rows(i)("FilterString")) Then
                        GridViews(GridCnt).ActiveFilterString = dsRpt.Tables("RptLevel").Rows(i)("FilterString")
                    Else
                        GridViews(GridCnt).ActiveFilterString = ("")
                    End If
                    ' strMain moves to the child table, so CreateColumn below builds columns from
                    ' this level's table rather than the main one.
                    strMain = frmMain.RelationNames(i - 1, 1)
                    GridViews(GridCnt).OptionsView.ShowGroupPanel = True
                    GridViews(GridCnt).OptionsDetail.EnableDetailToolTip = True
                    GridViews(GridCnt).OptionsDetail.SmartDetailExpandButtonMode = DevExpress.XtraGrid.Views.Grid.DetailExpandButtonMode.CheckAllDetails
                    ' A non-empty relation name at index i links this view to the next level down.
                    If frmMain.RelationNames(i, 0) <> "" Then
                        GridViews(GridCnt).ChildGridLevelName = frmMain.RelationNames(i, 0)
                    End If
                End If
                'add events
                AddHandler GridViews(GridCnt).ShowGridMenu, AddressOf CurrentView_ShowGridMenu
                AddHandler GridViews(GridCnt).KeyDown, AddressOf CurrentView_KeyDown ' for keyboard binding
                AddHandler GridViews(GridCnt).ShowCustomizationForm, AddressOf CurrentView_ShowCustomizationForm 'for popup field layout
                AddHandler GridViews(GridCnt).HideCustomizationForm, AddressOf CurrentView_HideCustomizationForm 'for popup field layout
                AddHandler GridViews(GridCnt).CustomColumnGroup, AddressOf CurrentView_CustomColumnGroup 'for group summary function
                AddHandler GridViews(GridCnt).CustomDrawGroupRow, AddressOf CurrentView_CustomDrawGroupRow 'for group summary function
                AddHandler GridViews(GridCnt).CalcPreviewText, AddressOf CurrentView_CalcPreviewText      'for groupfooter preview
                ' CreateColumn gets the table name, falling back to the first table's name, and
                ' the trimmed level ID of row i.
                CreateStructure(GridViews(GridCnt), i, False)
                CreateColumn(GridViews(GridCnt), ds_data, IIf(ds_data.Tables.Contains(strMain) = True, strMain, ds_data.Tables(0).TableName), Trim(dsRpt.Tables("rptLevel").Rows(i)("RptLevelId")), False, False)
                GridViews(GridCnt).GroupFooterShowMode = (DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways)
                GridViews(GridCnt).OptionsView.ShowFooter = True
                GridViews(GridCnt).OptionsView.ColumnAutoWidth = False
                GridViews(GridCnt).OptionsBehavior.Editable = False
                GridViews(GridCnt).DetailHeight = 500
                ' LevelSerial row i pairs this level's ID with 0 in the second column.
                LevelSerial(i, 0) = dsRpt.Tables("RptLevel").Rows(i)("RptLevelId")
                LevelSerial(i, 1) = 0
                ' GridCnt equals i here, so GridViews(i) always belongs to level i.
                GridCnt = GridCnt + 1
            Next i
        Catch ex As Exception
            ' Any failure shows the message and stack trace and leaves the views built so far in
            ' place.
            MsgBox(ex.Message & ex.StackTrace, , "CreateGridColumn")
        End Try
    End Sub

    ''' <summary>
    ''' Called to refresh the toolbar and menu after the current view changes, so each toggle shows
    ''' the state of that view.
    ''' </summary>
    Private Sub MenuApply()
        ' The bands toggle is synced only for advanced banded views; for other views it keeps its
        ' last state.
        If TypeOf CurrentView Is DevExpress.XtraGrid.Views.BandedGrid.AdvBandedGridView Then
            tlbbands.Checked = CurrentView.OptionsView.ShowBands
            If tlbbands.Checked = True Then
                tlbbands.Hint = "Hide bands"
            Else
                tlbbands.Hint = "Show bands"
            End If
        End If
        ' Card views skip all the grid option syncing below.
        If TypeOf CurrentView Is DevExpress.XtraGrid.Views.Card.CardView Then
        Else
            mnugroup.Down = CurrentView.OptionsView.ShowGroupPanel
            mnuindicator.Down = CurrentView.OptionsView.ShowIndicator
            mnuheaders.Down = CurrentView.OptionsView.ShowColumnHeaders
            mnuhorizontal.Down = CurrentView.OptionsView.ShowHorzLines
            mnuvertical.Down = CurrentView.OptionsView.ShowVertLines
            mnumultirow.Down = CurrentView.OptionsSelection.MultiSelect
            ' Any group footer mode other than Hidden counts as shown.
            If CurrentView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden Then
                mnugrpfooter.Down = False
            Else
                mnugrpfooter.Down = True
            End If
            ' The summary item is always shown as pressed, whatever the view's footer setting.
            mnusummary.Down = True
            tlbheader.Checked = CurrentView.OptionsView.ShowColumnHeaders
            If tlbheader.Checked = True Then
                tlbheader.Hint = "Hide Headers"
            Else
                tlbheader.Hint = "Show Headers"
            End If

            tlbhorizontal.Checked = CurrentView.OptionsView.ShowHorzLines
            If tlbhorizontal.Checked = True Then
                tlbhorizontal.Hint = "Hide Horizontal Lines"
            Else
                tlbhorizontal.Hint = "Show Horizontal Lines"
            End If
            tlbvertical.Checked = CurrentView.OptionsView.ShowVertLines
            If tlbvertical.Checked = True Then
                tlbvertical.Hint = "Hide Vertical Lines"
            Else
                tlbvertical.Hint = "Show Vertical Lines"
            End If
            ' Checked follows the view's multi-select setting.
            tlbmulticol.Checked = CurrentView.OptionsSelection.MultiSelect
            If tlbmulticol.Checked = True Then
                tlbmulticol.Hint = "Single Selection Lines"
            Else
                tlbmulticol.Hint = "Multi Selection Lines"
            End If
            ' This repeats the footer-mode test above for the toolbar button, so menu and toolbar
            ' agree.
            If CurrentView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden Then
                tlbgrpsummary.Checked = False
            Else
                tlbgrpsummary.Checked = True
            End If
            If tlbgrpsummary.Checked = True Then
                tlbgrpsummary.Hint = "Hide Group Summary Footer"
            Else
                tlbgrpsummary.Hint = "Show Group Summary Footer"
            End If
            ' The summary footer button is always set to checked, so its hint always offers to
            ' hide it.
            tlbsummaryfot.Checked = (True)
            If tlbsummaryfot.Checked = True Then
                tlbsummaryfot.Hint = "Hide Summary Footer"
            Else
                tlbsummaryfot.Hint = "Show Summary Footer"
            End If
        End If
    End Sub
End Class
