' Customises how the form's DevExpress grid groups, filters, searches and pins columns.
' CurrentView_CustomColumnGroup buckets a numeric column into fixed-width intervals taken from
' txtInterval, and CurrentView_CustomDrawGroupRow relabels those group rows with the number
' field's name, the interval and the group summary. Search filters ColName by StrSearch and clears
' every filter if no row survives. The menu handler adds column and band pinning items;
' CreateCheckItem tags each item with a MenuInfo. The customization handlers keep ShowForm in step
' with the column chooser.
Imports DevExpress.XtraGrid

Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Declared WithEvents so the form can handle the grid's events; clearFilters walks every view
    ''' it holds.
    ''' </summary>
    Public WithEvents MyGrid As DevExpress.XtraGrid.GridControl

    ''' <summary>
    ''' Runs only for columns whose SortMode is Custom, the mode in which
    ''' CurrentView_CustomColumnGroup decides the grouping, so only interval groups get the
    ''' rewritten caption.
    ''' </summary>
    Private Sub CurrentView_CustomDrawGroupRow(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowObjectCustomDrawEventArgs)
        Try
            Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo = CType(e.Info, DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo)
            If info Is Nothing Then Exit Sub

            If info.Column.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom Then
                ' Null group values keep the grid's default caption, since there is no interval to
                ' describe.
                If IsDBNull(CurrentView.GetGroupRowValue(info.RowHandle)) Then Exit Sub

                Dim ValueInterval As String
                ValueInterval = IntervalByValue(CurrentView.GetGroupRowValue(info.RowHandle))

                ' The summary text is appended as is, so any separator before it must come from
                ' ValueInterval or the summary format.
                Dim Total As String = CStr(CurrentView.GetGroupSummaryText(info.RowHandle))

                Dim NumberField As String = ""
                ' The combo's EditValue is late bound: a DataColumn supplies ColumnName, and any
                ' other object is expected to expose FieldName. For field Amount the caption
                ' becomes "Amount: " followed by the interval text and the summary.
                If cboNumberField.EditValue.GetType().ToString = "System.Data.DataColumn" Then
                    NumberField = cboNumberField.EditValue.ColumnName
                Else
                    NumberField = cboNumberField.EditValue.FieldName
                End If

                info.GroupText = NumberField & ": " & ValueInterval & Total
            End If
        Catch ex As Exception
            MsgBox(ex.Message + ex.StackTrace, MsgBoxStyle.OkOnly, "CurrentView_CustomDrawGroupRow")
        End Try
    End Sub

    Private Sub clearFilters()
        Try
            ' Covers detail views as well as the main view, so a search that finds nothing leaves
            ' no filter on any level.
            For Each view As Object In MyGrid.Views
                For Each clmn As DevExpress.XtraGrid.Columns.GridColumn In view.columns
                    clmn.ClearFilter()
                Next
            Next
        Catch ex As Exception
            MsgBox(ex.Message + ex.StackTrace, MsgBoxStyle.OkOnly, "clearFilters")
        End Try
    End Sub

    Private Sub Search(ByVal Forward As Boolean)

        Try


            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim f As DevExpress.XtraGrid.Columns.ColumnFilterInfo

            ' The exact type name is compared, so only a plain CardView takes this branch. Every
            ' other view is cast to GridView, which banded views derive from; any other view type
            ' throws into the Catch.
            If CurrentView.GetType().ToString() = "DevExpress.XtraGrid.Views.Card.CardView" Then

                ' Date columns need a DateTime filter value, so CDate converts StrSearch first;
                ' text that is not a date throws and is reported by the Catch.
                If DirectCast(CurrentView, DevExpress.XtraGrid.Views.Card.CardView).Columns.ColumnByFieldName(ColName).ColumnType.ToString = "System.DateTime" Then
                    f = New DevExpress.XtraGrid.Columns.ColumnFilterInfo(CDate(StrSearch))
                Else
                    f = New DevExpress.XtraGrid.Columns.ColumnFilterInfo(StrSearch)
                End If

                DirectCast(CurrentView, DevExpress.XtraGrid.Views.Card.CardView).Columns.ColumnByFieldName(ColName).FilterInfo = f
                ' RowCount is read after the filter is applied, so zero means nothing matched; all
                ' filters are then removed to restore the full list before the message.
                If DirectCast(CurrentView, DevExpress.XtraGrid.Views.Card.CardView).RowCount = 0 Then
                    clearFilters()
                    MsgBox("No Record Found")
                End If
            Else
                If DirectCast(CurrentView, DevExpress.XtraGrid.Views.Grid.GridView).Columns.ColumnByFieldName(ColName).ColumnType.ToString = "System.DateTime" Then
                    f = New DevExpress.XtraGrid.Columns.ColumnFilterInfo(CDate(StrSearch))
                Else
                    f = New DevExpress.XtraGrid.Columns.ColumnFilterInfo(StrSearch)
                End If

                DirectCast(CurrentView, DevExpress.XtraGrid.Views.Grid.GridView).Columns.ColumnByFieldName(ColName).FilterInfo = f
                If DirectCast(CurrentView, DevExpress.XtraGrid.Views.Grid.GridView).RowCount = 0 Then
                    clearFilters()
                    MsgBox("No Record Found")
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message + ex.StackTrace, MsgBoxStyle.OkOnly, "Search")
        End Try
    End Sub

    Public Function FindRowForward(ByVal View As Object, ByVal Value As String, ByVal ColumnName As String, ByVal StartRowHandle As Integer) As Integer
        Try

            Dim StrValue As String
            Dim ViewRowCount As Integer
            Dim ViewColCount As Integer
            Dim iCol As Integer
            Dim iRow As Integer
            Dim ColHandle As Integer
            Dim bFound As Boolean

            'get the number of rows in the view
            If TypeOf View Is DevExpress.XtraGrid.Views.Card.CardView Then
                ' A CardView's count is read through late binding; grid views use DataRowCount,
                ' which counts data rows only and leaves out group rows.
                ViewRowCount = View.RowCount
            Else
                ViewRowCount = DirectCast(View, DevExpress.XtraGrid.Views.Grid.GridView).DataRowCount
            End If

            ViewColCount = 0
            bFound = False

            ' Picks the column whose Caption equals ColName; ColHandle starts at 0, so with no
            ' match the first column is searched.
            For iCol = 0 To View.Columns.Count - 1
                If View.Columns(iCol).Caption = ColName Then
                    ColHandle = iCol
                    Exit For
                End If
            Next

            For iRow = StartRowHandle To ViewRowCount - 1
                StrValue = Convert.ToString(View.GetRowCellValue(iRow, View.Columns(ColHandle)))
                ' CompareMethod.Text already ignores case, so any of the three tests finds a
                ' substring match regardless of case.
                If InStr(StrValue, Value, CompareMethod.Text) > 0 Or InStr(StrValue, UCase(Value), CompareMethod.Text) > 0 Or InStr(StrValue, LCase(Value), CompareMethod.Text) > 0 Then
                    bFound = True
                    Return iRow
                End If
            Next

            ' -1 means no row from StartRowHandle onward holds the text. If an exception is
            ' caught, the function returns 0 after the message box.
            Return -1

        Catch ex As Exception
            MsgBox(ex.Message + ex.StackTrace, MsgBoxStyle.OkOnly, "FindRowForward")
        End Try
    End Function

    Public Function FindRowReverse(ByVal View As Object, ByVal Value As String, ByVal ColumnName As String, ByVal StartRowHandle As Integer) As Integer
        Try
            Dim StrValue As String
            Dim ViewRowCount As Integer
            Dim ViewColCount As Integer
            Dim iCol As Integer
            Dim iRow As Integer
            Dim ColHandle As Integer
            Dim bFound As Boolean

            'get the number of rows in the view
            If TypeOf View Is DevExpress.XtraGrid.Views.Card.CardView Then
                ViewRowCount = View.RowCount
            Else
                ViewRowCount = DirectCast(View, DevExpress.XtraGrid.Views.Grid.GridView).DataRowCount
            End If

            ViewColCount = 0
            bFound = False

            For iCol = 0 To View.Columns.Count - 1
                If View.Columns(iCol).Caption = ColName Then
                    ColHandle = iCol
                    Exit For
                End If
            Next

            ' Walks from StartRowHandle back to row 0 and returns the first match met, the nearest
            ' one above or at the start row.
            For iRow = StartRowHandle To 0 Step -1
                StrValue = Convert.ToString(View.GetRowCellValue(iRow, View.Columns(ColHandle)))
                If InStr(StrValue, Value, CompareMethod.Text) > 0 Or InStr(StrValue, UCase(Value), CompareMethod.Text) > 0 Or InStr(StrValue, LCase(Value), CompareMethod.Text) > 0 Then
                    bFound = True
                    Return iRow
                End If
            Next

            ' -1 means no match at or above StartRowHandle; after a caught exception the function
            ' returns 0.
            Return -1

        Catch ex As Exception
            MsgBox(ex.Message + ex.StackTrace, MsgBoxStyle.OkOnly, "FindRowForward")
        End Try
    End Function

    ''' <summary>
    ''' Toggles left pinning: a left-fixed column is unpinned, and an unpinned or right-fixed column
    ''' is pinned left.
    ''' </summary>
    Public Sub ColumnFreezing_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As DevExpress.Utils.Menu.DXMenuItem = DirectCast(sender, DevExpress.Utils.Menu.DXMenuItem)
        Dim info As MenuInfo = DirectCast(item.Tag, MenuInfo)
        If info Is Nothing Then Return

        If info.Column.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left Then
            info.Column.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.None
        Else
            info.Column.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
        End If

    End Sub

    Private Function GetTables(ByVal conn As OleDb.OleDbConnection) As DataTable
        ' The four restrictions are catalog, schema, table name and table type; only the type is
        ' set, so every user table is returned and views and system tables are left out.
        Return conn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
    End Function
    Private Sub CurrentView_ShowGridMenu(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.GridMenuEventArgs)
        If TypeOf e.Menu Is DevExpress.XtraGrid.Menu.GridViewColumnMenu Then
            Dim menu As DevExpress.XtraGrid.Menu.GridViewColumnMenu = DirectCast(e.Menu, DevExpress.XtraGrid.Menu.GridViewColumnMenu)
            If e.Menu IsNot Nothing Then
                ' Band Freezing is added for banded views before the column check, so it appears
                ' even when the menu has no column.
                If CurrentView.GetType().ToString() = "DevExpress.XtraGrid.Views.BandedGrid.BandedGridView" Or CurrentView.GetType().ToString() = "DevExpress.XtraGrid.Views.BandedGrid.AdvBandedGridView" Then
                    menu.Items.Add(New DevExpress.Utils.Menu.DXMenuItem("Band Freezing", AddressOf BandFreezing_Click))
                End If
                If menu.Column Is Nothing Then Return
                ' Exact type match, so banded views get no per-column fixed-style items.
                If CurrentView.GetType().ToString() = "DevExpress.XtraGrid.Views.Grid.GridView" Then

                    menu.Items.Add(CreateCheckItem("Not Fixed", menu.Column, DevExpress.XtraGrid.Columns.FixedStyle.None, imageList2.Images(38)))
                    menu.Items.Add(CreateCheckItem("Fixed Left", menu.Column, DevExpress.XtraGrid.Columns.FixedStyle.Left, imageList2.Images(39)))
                    menu.Items.Add(CreateCheckItem("Fixed Right", menu.Column, DevExpress.XtraGrid.Columns.FixedStyle.Right, imageList2.Images(40)))
                End If
            End If
        End If
    End Sub

    Private Sub CurrentView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' The numeric keypad's plus and minus keys expand and collapse the focused row's detail.
        If e.KeyCode = Windows.Forms.Keys.Add Then
            CurrentView.SetMasterRowExpanded(CurrentView.FocusedRowHandle, True)
        ElseIf e.KeyCode = Windows.Forms.Keys.Subtract Then
            CurrentView.SetMasterRowExpanded(CurrentView.FocusedRowHandle, False)
        ElseIf e.Control And e.KeyCode = Keys.C Then
            MultiSelectRows()
        End If
    End Sub

    Private Sub CurrentView_ShowCustomizationForm(ByVal sender As Object, ByVal e As System.EventArgs)
        ' ShowForm records whether the grid's customization form is open; passing False means the
        ' handler never calls ColumnsCustomization itself.
        ShowForm = True
        ShowColumnSelector(False)
    End Sub

    Private Sub CurrentView_HideCustomizationForm(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowForm = False
        ShowColumnSelector(False)
    End Sub

    Private Sub CurrentView_CustomColumnGroup(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnSortEventArgs)
        ' Nulls form one group of their own, ordered before every number.
        If IsDBNull(e.Value1) Then
            ' Two nulls compare equal, and a null against a number sorts first.
            e.Result = If(IsDBNull(e.Value2), 0, -1)
            e.Handled = True
        Else
            If IsDBNull(e.Value2) Then
                e.Result = 1
                e.Handled = True
            Else
                ' Each value is reduced to its bucket number, floor(value / interval). With
                ' interval 10, 25 and 29 both give 2 and share a group, while 31 gives 3 and
                ' follows. A blank or non-numeric interval makes CDbl throw, and this handler has
                ' no Catch.
                Dim value1 As Double = Math.Floor(Convert.ToDouble(e.Value1) / CDbl(txtInterval.Text))
                Dim value2 As Double = Math.Floor(Convert.ToDouble(e.Value2) / CDbl(txtInterval.Text))
                Dim result As Integer = Comparer.Default.Compare(value1, value2)
                ' Buckets above 100 compare equal, so with interval 10 the values 1015 and 2050
                ' (buckets 101 and 205) fall into one group.
                If value1 > 100 AndAlso value2 > 100 Then
                    result = 0
                End If
                e.Result = result
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub ShowColumnSelector(ByVal showCustomForm As Boolean)
        ' ColumnsCustomization is called only when both the recorded state and the argument are
        ' True.
        If ShowForm Then
            If showCustomForm Then
                CurrentView.ColumnsCustomization()
            End If
        End If
    End Sub
    Private Function CreateCheckItem(ByVal caption As String, ByVal column As DevExpress.XtraGrid.Columns.GridColumn, ByVal style As DevExpress.XtraGrid.Columns.FixedStyle, ByVal image As Image) As DevExpress.Utils.Menu.DXMenuCheckItem
        ' The item starts checked when the column already has this fixed style.
        Dim item As New DevExpress.Utils.Menu.DXMenuCheckItem(caption, column.Fixed = style, image, New EventHandler(AddressOf OnFixedClick))
        ' The MenuInfo in the Tag carries the column and its target style to OnFixedClick.
        item.Tag = New MenuInfo(column, style)
        Return item
    End Function
End Class
