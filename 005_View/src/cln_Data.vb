' Configures DevExpress grid, banded grid and card view columns from report metadata held in the
' RptColumn and RptLevel tables, and loads query results into DataSets through OLE DB.
' CreateColumn drives the column setup: for each grid column it looks up a metadata row for the
' current level and passes the column either to setColumnProperties, when a row exists, or to
' setColPropertiesDefault, which infers settings from the bound DataTable's column type. Both
' paths append numeric and date field names to the shared pipe-separated strings str_Col and
' Str_ColDate, which nothing here clears. After the per-column pass, columns are positioned by
' colorder using the names assigned from RptColId. CreateStructure separately names a view after
' its report level and applies header wrapping.
Imports Microsoft.Office.Interop
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraEditors.Repository
Public Class cln_Data

    ''' <summary>
    ''' Pipe-separated field names of numeric columns, built by both property setters; for example
    ''' two decimal columns Amount then Tax leave "Amount|Tax". Being Shared, it persists across
    ''' grids and calls until code elsewhere resets it.
    ''' </summary>
    Public Shared str_Col As String = ""
    Public Shared str_ColDF As String = ""

    Public Shared StrSearch As String
    ''' <summary>
    ''' Holds the trimmed ColName of the most recent metadata row applied by setColumnProperties;
    ''' each call overwrites it.
    ''' </summary>
    Public Shared ColName As String
    Public Shared LevelView As Boolean

    ''' <summary>
    ''' Same pipe-separated accumulation as str_Col, but for date columns, coming from either a
    ''' DateTime data type or ColumnType "D".
    ''' </summary>
    Public Shared Str_ColDate As String = ""
    Public Shared RptType As String
    Public Shared AppRptType As String
    Private rng As Excel.Range

    ''' <summary>
    ''' gridview is late-bound, so the same code serves grid, banded and card views; card=True
    ''' leaves ColumnAutoWidth and GroupSummary untouched. levelid selects which RptColumn rows
    ''' apply, and tboname names the DataTable whose column types feed the default path.
    ''' </summary>
    Public Shared Sub CreateColumn(ByVal gridview As Object, ByVal ds As DataSet, ByVal tboname As String, ByVal levelid As String, ByVal banded As Boolean, ByVal card As Boolean)
        Try
            Dim tmpds As New DataSet
            Dim col As Object
            If banded = True Then
                col = New BandedGridColumn
            Else
                col = New GridColumn
            End If
            Dim view As Object = gridview
            If card = False Then
                gridview.OptionsView.ColumnAutoWidth = False

                ' Clearing first means the group summaries added by setColPropertiesDefault start
                ' fresh on each call rather than stacking on a previous run.
                gridview.GroupSummary.Clear()
            End If
            ' The loop covers only columns already present in the view; an empty view goes
            ' straight to the ordering step.
            For i As Int16 = 0 To gridview.Columns.Count - 1
                col = gridview.Columns(i)
                Dim ss As String
                ss = UCase(col.FieldName)
                ' Doubling single quotes keeps the field name a valid literal inside the
                ' DataTable.Select filter below; a field O'Brien becomes O''BRIEN.
                ss = ss.Replace("'", "''")
                ' Binary columns get a picture editor regardless of metadata; setColumnProperties
                ' repeats the same setup for ColumnType "I".
                If (CType(col, Object).columntype.ToString().ToLower = "system.byte[]") Then
                    col.ImageAlignment = System.Drawing.StringAlignment.Near
                    col.Width = 117
                    col.MinWidth = 10
                    col.Fixed = FixedStyle.None
                    col.ColumnEdit = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit

                End If

                ' The lookup first tries the field name with a C prefix, e.g. field Qty is sought
                ' as CQTY, and falls back to the bare name QTY only when no prefixed row exists.
                Dim drSingleCol() As DataRow = frmMain.ds.Tables("RptColumn").Select("RptLevelID='" & levelid & "' AND ColName = 'C" & Trim(ss) & "' ")
                If drSingleCol.Length = 0 Then 'If the column is not used
                    drSingleCol = frmMain.ds.Tables("RptColumn").Select("RptLevelID='" & levelid & "' AND ColName = '" & Trim(ss) & "' ")
                End If
                If drSingleCol.Length = 0 Then
                    ' Indexing the DataTable by the grid column's position requires the grid's
                    ' columns to follow the DataTable's column order.
                    Dim colDatatype As String = ds.Tables(tboname).Columns(i).DataType.ToString
                    setColPropertiesDefault(col, gridview, levelid, banded, card, colDatatype)
                Else
                    setColumnProperties(col, drSingleCol, gridview, levelid, banded, card)
                End If
                tmpds = New DataSet() ' Clear The Datset tmpDS
            Next
            ' Filtering to the level and sorting by colorder hands setColumnOrder its rows in
            ' ascending position, so each VisibleIndex is assigned from left to right.
            frmMain.ds.Tables("RptColumn").DefaultView.RowFilter = "RptLevelID='" & levelid & "'"
            frmMain.ds.Tables("RptColumn").DefaultView.Sort = "colorder asc"
            setColumnOrder(frmMain.ds.Tables("RptColumn").DefaultView.ToTable(), gridview)

            frmMain.ds.Tables("RptColumn").DefaultView.RowFilter = "RptLevelID='" & levelid & "'"

            setGroupOrder(frmMain.ds.Tables("RptColumn").DefaultView.ToTable(), gridview)
            ' Only the filter is cleared; the colorder sort stays on the shared DefaultView for
            ' later readers.
            frmMain.ds.Tables("RptColumn").DefaultView.RowFilter = ""

            view = Nothing
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, MsgBoxStyle.OkOnly, "CreateColumn")
        End Try
    End Sub

    ''' <summary>
    ''' Used when no metadata row exists: each column gets width and minimum width 100, its field
    ''' name as caption and no sort, and the data type string decides formatting and summaries.
    ''' </summary>
    Public Shared Sub setColPropertiesDefault(ByVal col As Object, ByVal gridview As Object, ByVal levelid As String, ByVal banded As Boolean, ByVal card As Boolean, ByVal colDatatype As String)
        Try
            Dim gridGroupSumItem As New DevExpress.XtraGrid.GridGroupSummaryItem
            Dim gridGroupSumItem2 As New DevExpress.XtraGrid.GridGroupSummaryItem
            Dim ss As String
            ss = UCase(col.FieldName)
            Dim view As Object = col
            ' The name becomes "-1", so setColumnOrder, which finds columns by their RptColID
            ' name, does not move columns set up here.
            view.name = -1
            view.Caption = col.FieldName
            view.MinWidth = 100
            view.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.Default
            view.SortOrder = DevExpress.Data.ColumnSortOrder.None
            view.Width = 100
            If banded = True Then
                view.AutoFillDown = True
                ' Banded columns are all placed in the first band so they display within the
                ' banded layout.
                view.OwnerBand = gridview.Bands(0)
                view.RowCount = 1
                view.Visible = True
            End If

            ' Text and date columns get a Count group summary; a group of five rows shows Count=5
            ' in its footer.
            If colDatatype = "System.String" Or colDatatype = "System.DateTime" Then
                gridGroupSumItem2.FieldName = col.FieldName
                gridGroupSumItem2.SummaryType = DevExpress.Data.SummaryItemType.Count
                gridGroupSumItem2.DisplayFormat = "Count={0:}"
                gridGroupSumItem2.ShowInGroupColumnFooter = col
                gridview.GroupSummary.Add(gridGroupSumItem2)
            End If
            ' Only exact type names match: System.Decimal gets numeric handling, while integer or
            ' floating-point columns fall through with no format or summary.
            If colDatatype = "System.DateTime" Then
                view.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                view.DisplayFormat.FormatString = "dd/MM/yyyy"
                If Str_ColDate.ToString = "" Then
                    Str_ColDate = Convert.ToString(col.FieldName)
                Else
                    Str_ColDate = Str_ColDate.ToString & "|" & Convert.ToString(col.FieldName)
                End If
            ElseIf colDatatype = "System.Decimal" Then
                view.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                ' Caption equals the field name here, so the format is taken from the dsRpt row of
                ' this level whose ColCaption matches the field name; when several rows match the
                ' last one wins, and with none the format string is left unchanged.
                For j As Integer = 0 To FrmView.dsRpt.Tables("RptColumn").Rows.Count - 1
                    If FrmView.dsRpt.Tables("RptColumn").Rows(j).Item("RptLevelId") = levelid Then
                        If col.Caption = FrmView.dsRpt.Tables("RptColumn").Rows(j).Item("ColCaption") Then
                            view.DisplayFormat.FormatString = FrmView.dsRpt.Tables("RptColumn").Rows(j).Item("DisplayFmt")
                        End If
                    End If
                Next
                ' Decimal columns total in the view footer and, for non-card views, in each group
                ' footer as well; values 2.5 and 4 show Sum=6.5.
                view.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                view.SummaryItem.DisplayFormat = "Sum={0:}"
                view.SummaryItem.FieldName = col.FieldName
                If card = False Then
                    gridGroupSumItem.FieldName = col.FieldName
                    gridGroupSumItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                    gridGroupSumItem.DisplayFormat = "Sum={0:}"
                    gridGroupSumItem.ShowInGroupColumnFooter = col
                    gridview.GroupSummary.Add(gridGroupSumItem)
                End If
                If str_Col.ToString = "" Then
                    str_Col = Convert.ToString(col.FieldName)
                Else
                    str_Col = str_Col.ToString & "|" & Convert.ToString(col.FieldName)
                End If

            End If

            view = Nothing
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, MsgBoxStyle.OkOnly, "setColPropertiesDefault")
        End Try


    End Sub

    ''' <summary>
    ''' Applies only the first of the matching metadata rows. The column's Name becomes RptColId,
    ''' the key setColumnOrder later uses, and Tag keeps the raw ColumnType code.
    ''' </summary>
    Public Shared Sub setColumnProperties(ByVal col As Object, ByVal drSingleCol() As DataRow, ByVal gridview As Object, ByVal levelid As String, ByVal banded As Boolean, ByVal card As Boolean)
        Try
            Dim gridGroupSumItem As New DevExpress.XtraGrid.GridGroupSummaryItem
            Dim gridGroupSumItem2 As New DevExpress.XtraGrid.GridGroupSummaryItem
            Dim view As Object = col
            If Not IsDBNull(drSingleCol(0).Item("ColName")) Then
                ColName = Trim(drSingleCol(0).Item("ColName"))
            End If
            ' Convert.ToString turns a DBNull ColumnType into an empty string, so this line and
            ' the image check tolerate a missing code; the later branch guards its Trim with
            ' IsDBNull for the same reason.
            view.tag = Trim(Convert.ToString(drSingleCol(0).Item("ColumnType")))
            If Trim(Convert.ToString(drSingleCol(0).Item("ColumnType"))) = "I" Then
                col.ImageAlignment = System.Drawing.StringAlignment.Near
                col.Width = 117
                col.MinWidth = 10
                col.Fixed = FixedStyle.None
                col.ColumnEdit = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
            End If
            view.Name = Trim(drSingleCol(0).Item("RptColId"))
            If Not IsDBNull(drSingleCol(0).Item("ColCaption")) Then view.Caption = Trim(drSingleCol(0).Item("ColCaption"))

            ' Runs after the caption is set, so matching is against the metadata caption; an empty
            ' DisplayFmt leaves any existing format string in place.
            For i As Integer = 0 To FrmView.dsRpt.Tables("RptColumn").Rows.Count - 1
                If FrmView.dsRpt.Tables("RptColumn").Rows(i).Item("RptLevelId") = levelid Then
                    If col.Caption = FrmView.dsRpt.Tables("RptColumn").Rows(i).Item("ColCaption") Then
                        If Convert.ToString(FrmView.dsRpt.Tables("RptColumn").Rows(i).Item("DisplayFmt")) = "" Then
                        Else
                            view.DisplayFormat.FormatString = Convert.ToString(FrmView.dsRpt.Tables("RptColumn").Rows(i).Item("DisplayFmt"))
                        End If

                    End If
                End If
            Next
            ' ColumnType codes: N numeric with calculator editor, D date with date editor, M memo,
            ' G progress bar shown as a percentage, H hyperlink; any other code keeps the default
            ' editor. Only N and D also register the field in str_Col or Str_ColDate.
            If Not IsDBNull(drSingleCol(0).Item("ColumnType")) Then
                If Trim(drSingleCol(0).Item("ColumnType")) = "N" Then
                    view.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    Dim repositoryItemTextEditB As New RepositoryItemCalcEdit
                    col.ColumnEdit = repositoryItemTextEditB
                    If str_Col.ToString = "" Then
                        str_Col = Convert.ToString(col.FieldName)
                    Else
                        str_Col = str_Col.ToString & "|" & Convert.ToString(col.FieldName)
                    End If

                ElseIf Trim(drSingleCol(0).Item("ColumnType")) = "D" Then
                    view.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                    Dim repositoryItemTextEditD As New RepositoryItemDateEdit
                    col.ColumnEdit = repositoryItemTextEditD
                    If Str_ColDate.ToString = "" Then
                        Str_ColDate = Convert.ToString(col.FieldName)
                    Else
                        Str_ColDate = Str_ColDate.ToString & "|" & Convert.ToString(col.FieldName)
                    End If
                ElseIf Trim(drSingleCol(0).Item("ColumnType")) = "M" Then
                    view.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None
                    Dim repositoryItemTextEditM As New RepositoryItemMemoExEdit
                    col.ColumnEdit = repositoryItemTextEditM
                ElseIf Trim(drSingleCol(0).Item("ColumnType")) = "G" Then
                    view.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None
                    Dim repositoryItemTextEditM As New RepositoryItemProgressBar
                    repositoryItemTextEditM.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
                    repositoryItemTextEditM.PercentView = True
                    repositoryItemTextEditM.ShowTitle = True
                    col.ColumnEdit = repositoryItemTextEditM
                ElseIf Trim(drSingleCol(0).Item("ColumnType")) = "H" Then
                    view.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None
                    Dim repositoryItemTextEditM As New RepositoryItemHyperLinkEdit
                    col.ColumnEdit = repositoryItemTextEditM
                End If
            End If

            view = Nothing

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, MsgBoxStyle.OkOnly, "setColumnProperties")
        End Try

    End Sub
    ''' <summary>
    ''' Rows whose RptColID names no grid column are skipped, and columns not named by any row keep
    ''' their current position.
    ''' </summary>
    Public Shared Sub setColumnOrder(ByVal rptcol As DataTable, ByVal gridview As Object)
        Try
            For Each r As DataRow In rptcol.Rows
                Dim col As GridColumn
                col = New GridColumn
                col = gridview.Columns.ColumnByName(r("RptColID"))
                If Not col Is Nothing Then
                    col.VisibleIndex = r.Item("colorder")
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, MsgBoxStyle.OkOnly, "setColumnOrder")
        End Try


    End Sub

    ''' <summary>
    ''' Walks the same level-filtered rows as setColumnOrder and resolves each to a grid column by
    ''' its RptColID name.
    ''' </summary>
    Public Shared Sub setGroupOrder(ByVal rptcol As DataTable, ByVal gridview As Object)
        Try
            For Each r As DataRow In rptcol.Rows
                Dim col As GridColumn
                col = New GridColumn
                col = gridview.Columns.ColumnByName(r("RptColID"))
                If Not col Is Nothing Then
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, MsgBoxStyle.OkOnly, "setGroupOrder")
        End Try

    End Sub
    ''' <summary>
    ''' i is the row index into frmMain's RptLevel table; the view takes that row's RptLevelId as
    ''' its name, but only when RptLevelNm is filled in.
    ''' </summary>
    Public Shared Sub CreateStructure(ByVal view As Object, ByVal i As Int16, ByVal card As Boolean)
        Try

            With view
                If Not IsDBNull(frmMain.ds.Tables("RptLevel").Rows(i).Item("RptLevelNm")) Then

                    .Name = CStr(frmMain.ds.Tables("RptLevel").Rows(i).Item("RptLevelId"))
                End If
                If card = False Then
                End If
                ' The card check looks at FrmView's main grid view, not the view passed in. For
                ' other views with IsWrap set, header height comes from Col_HeaderHeight and
                ' header text wraps both on screen and in print.
                If My.Forms.FrmView.MyGrid.MainView.GetType().ToString <> "DevExpress.XtraGrid.Views.Card.CardView" Then
                    If frmMain.ds.Tables("RptLevel").Rows(i).Item("IsWrap") = True Then

                        .ColumnPanelRowHeight = frmMain.ds.Tables("RptLevel").Rows(i).Item("Col_HeaderHeight")
                        .OptionsPrint.UsePrintStyles = True
                        .Appearance.HeaderPanel.TextOptions.WordWrap = WordWrap.Wrap
                        .AppearancePrint.HeaderPanel.TextOptions.WordWrap = WordWrap.Wrap
                    End If
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, MsgBoxStyle.OkOnly, "CreateStructure")
        End Try
    End Sub

    Public Shared AppType As String = ""
    Public Shared AppFileName As String = ""
    Public Shared Appmode As Integer = 0
    Public Shared App_status As String = ""
    Public Shared str_open As String = ""


    Public Sub GetConnectionStrings(ByVal Connectionstring As String)
        Try

            Dim strProviderName As String = Connectionstring.ToString
            If strProviderName.ToString.Contains("Microsoft.ACE.OLEDB") Then


            ElseIf strProviderName.ToString.Contains("Microsoft.Jet.OLEDB") Then
            ElseIf strProviderName.ToString.Contains("SQLNCLI") Then
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Fills ds from the SQL in Source over MyCn and returns the number of rows loaded as an
    ''' Object; on error it shows a message and returns a plain new Object instead of a count.
    ''' </summary>
    Function OpenRecordsetEditable(ByVal ds As DataSet, _
    ByVal Source As String, ByVal MyCn As System.Data.OleDb.OleDbConnection, Optional ByVal tblName As String = "", Optional ByVal minindex As Double = 0, Optional ByVal maxindex As Double = 0) As Object
        Dim RecordsAffected As Integer, Mycm As System.Data.OleDb.OleDbCommand
        ' Try To Open Our Recordset
        OpenRecordsetEditable = New Object
        Mycm = New System.Data.OleDb.OleDbCommand(Source, MyCn)
        ' A timeout of 0 lets the command wait without limit, so long report queries are not cut
        ' off.
        Mycm.CommandTimeout = 0
        Dim myAdapter As System.Data.OleDb.OleDbDataAdapter
        Try
            myAdapter = New System.Data.OleDb.OleDbDataAdapter(Mycm)
            With myAdapter
                ' Both zero loads every row. Otherwise minindex is the zero-based start record and
                ' maxindex is a row count, not an end index: 100 and 50 load records 100 to 149, 0
                ' and 50 load the first 50, and a count of 0 loads every row from the start
                ' record. Without tblName the rows land in the default "Table" table.
                If minindex = 0 And maxindex = 0 Then
                    If tblName = "" Then
                        RecordsAffected = .Fill(ds)
                    Else
                        RecordsAffected = .Fill(ds, tblName)
                    End If
                Else
                    If tblName = "" Then
                        RecordsAffected = .Fill(ds, minindex, maxindex, "Table")
                    Else
                        RecordsAffected = .Fill(ds, minindex, maxindex, tblName)
                    End If

                End If
            End With
            OpenRecordsetEditable = RecordsAffected
        Catch e As SqlClient.SqlException
            MsgBox(e.Message & e.Number)
        Catch excp As Exception
            ' The failing query text is shown with the error so the statement that failed can be
            ' identified.
            MessageBox.Show("Query :" + Source + vbNewLine + excp.Message, "Error : OpenRecordsetEditable")
        End Try
    End Function
End Class
