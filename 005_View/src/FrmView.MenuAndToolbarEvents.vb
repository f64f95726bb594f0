' Turns menu, context-menu and toolbar clicks on the form into display settings for its DevExpress
' grid views, mostly by handing a property name and an on/off flag to GridProperties. Context-menu
' items send their own Tag as the property name and their Down state as the flag. Toolbar items
' send a fixed property name and their Checked state. GridProperties picks the target view: the
' grid's MainView when levelSelectflag is set, otherwise CurrentView. It runs BestFit itself and
' passes every other property to PropertySet, either for that one view or, when GridDisplayTbName
' is "All", for each view held in the form's view arrays. Every handler catches any exception and
' shows its message in an error box titled "View", so a failed setting never escapes the click
' event.
Imports FileReader
Imports System.Data.OleDb
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid 
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Card
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Private Variables "
#End Region

#Region " Controls "
#End Region

#Region "Context Menu Events"
    ''' <summary>
    ''' The item's Tag is the property name, so changing a Tag at run time changes what this click
    ''' sets; the Down state of the pressed item is the on/off value.
    ''' </summary>
    Private Sub mnugroup_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnugroup.ItemClick
        Try
            GridProperties(mnugroup.Tag, mnugroup.Down)
        Catch ex As Exception
            ' Each handler reports an error by message only and leaves the grid as far as the
            ' failed call got.
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'mnugroup_ItemClick

    Private Sub mnugrpfooter_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnugrpfooter.ItemClick
        Try
            GridProperties(mnugrpfooter.Tag, mnugrpfooter.Down)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuindicator_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuindicator.ItemClick
        Try
            GridProperties(mnuindicator.Tag, mnuindicator.Down)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'mnuindicator_ItemClick

    Private Sub mnusummary_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnusummary.ItemClick
        Try
            GridProperties(mnusummary.Tag, mnusummary.Down)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'mnusummary_ItemClick

    Private Sub mnuheaders_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuheaders.ItemClick
        Try
            GridProperties(mnuheaders.Tag, mnuheaders.Down)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'mnuheaders_ItemClick

    Private Sub mnuvertical_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuvertical.ItemClick
        Try
            GridProperties(mnuvertical.Tag, mnuvertical.Down)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'mnuvertical_ItemClick

    Private Sub mnuhorizontal_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuhorizontal.ItemClick
        Try
            GridProperties(mnuhorizontal.Tag, mnuhorizontal.Down)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'mnuhorizontal_ItemClick

    Private Sub mnumultirow_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnumultirow.ItemClick
        Try
            ' Takes its value from the toolbar's tlbmulticol check state rather than from this
            ' menu item, so the menu and toolbar multiselect commands always send the same flag.
            ' The If/ElseIf pair is equivalent to passing tlbmulticol.Checked directly.
            If tlbmulticol.Checked = False Then
                GridProperties("Multiselection Row", False)
            ElseIf tlbmulticol.Checked = True Then
                GridProperties("Multiselection Row", True)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'mnumultirow_ItemClick

    Private Sub mnuFullExp_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuFullExp.ItemClick
        Try
            ' mnuFullExp.Tag is rewritten by tlbfullexp_ItemClick to "Full Expands Groups" or
            ' "Full Collapse Groups", so the name sent here follows the last toolbar toggle.
            GridProperties(mnuFullExp.Tag, mnuFullExp.Down)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'mnuFullExp_ItemClick

    Private Sub mnuincsearch_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuincsearch.ItemClick
        Try
            GridProperties(mnuincsearch.Tag, mnuincsearch.Down)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'mnuincsearch_ItemClick

    Private Sub mnuCellMerge_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuCellMerge.ItemClick
        Try
            GridProperties(mnuCellMerge.Tag, mnuCellMerge.Down)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'mnuCellMerge_ItemClick

    Private Sub mnuRowHeight_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuRowHeight.ItemClick
        Try
            GridProperties(mnuRowHeight.Tag, mnuRowHeight.Down)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'mnuRowHeight_ItemClick

#End Region

#Region "Toolbar Events"
    Private Sub tlbsummaryfot_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbsummaryfot.ItemClick
        Try
            ' Toolbar handlers pass literal property names, so each string must match exactly the
            ' name GridProperties and PropertySet compare against.
            GridProperties("Show Summary Footer", tlbsummaryfot.Checked)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'tlbsummaryfot_ItemClick

    Private Sub tlbgrpsummary_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbgrpsummary.ItemClick
        Try
            GridProperties("Show Group Summary Footer", tlbgrpsummary.Checked)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'tlbgrpsummary_ItemClick

    Private Sub tlbheader_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbheader.ItemClick
        Try
            GridProperties("Show Headers", tlbheader.Checked)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'tlbheader_ItemClick

    Private Sub tlbbands_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbbands.ItemClick
        Try
            ' The type name is lowercased and compared with "gridview" only, so a BandedGridView
            ' ("bandedgridview") never triggers the message. After the message is shown, execution
            ' still falls through to GridProperties.
            If Me.MyGrid.MainView.GetType().Name.ToLower = "gridview" Then
                MsgBox("This Feature is not applicable for GridView")
            End If
            GridProperties("Show Bands", tlbbands.Checked)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'tlbbands_ItemClick

    Private Sub tlbvertical_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbvertical.ItemClick
        Try
            GridProperties("Show Vertical Lines", tlbvertical.Checked)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'tlbvertical_ItemClick

    Private Sub tlbhorizontal_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbhorizontal.ItemClick
        Try
            GridProperties("Show Horizontal Lines", tlbhorizontal.Checked)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'tlbhorizontal_ItemClick

    Private Sub tlbmulticol_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbmulticol.ItemClick
        Try
            GridProperties("Multiselection Row", tlbmulticol.Checked)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'tlbmulticol_ItemClick

    Private Sub tlbfullexp_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbfullexp.ItemClick
        Try
            ' The comparison uses the short type name, so only a view whose class is named exactly
            ' CardView skips the toggle. The toolbar hint doubles as the state: "Full Collapse
            ' Groups" means groups are expanded and the next click collapses them.
            If Not CurrentView.GetType.Name = "CardView" Then
                ' Example: with hint "Full Collapse Groups", a click collapses all groups,
                ' unchecks the button and relabels both items "Full Expands Groups". The next
                ' click takes the Else branch, expands all groups and restores the first label.
                ' Any other hint text also lands in the expand branch.
                If tlbfullexp.Hint = "Full Collapse Groups" Then
                    tlbfullexp.Hint = "Full Expands Groups"
                    ' The menu item's Tag and Caption are kept in step with the hint, because
                    ' mnuFullExp_ItemClick sends its Tag to GridProperties as the property name.
                    mnuFullExp.Tag = "Full Expands Groups"
                    mnuFullExp.Caption = "Full Expands Groups"
                    tlbfullexp.Hint = "Full Expands Groups"
                    tlbfullexp.Checked = False
                    CurrentView.CollapseAllGroups()
                Else
                    tlbfullexp.Hint = "Full Collapse Groups"
                    mnuFullExp.Tag = "Full Collapse Groups"
                    mnuFullExp.Caption = "Full Collapse Groups"
                    tlbfullexp.Hint = "Full Collapse Groups"
                    tlbfullexp.Checked = True
                    CurrentView.ExpandAllGroups()
                End If
            Else
                MsgBox("This Option is not applicable for CardView")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'tlbfullexp_ItemClick

    ''' <summary>
    ''' GridProperties handles "BestFit" on its own and never reads the flag, so the checked state
    ''' has no effect here.
    ''' </summary>
    Private Sub tlbbestfit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbbestfit.ItemClick
        Try
            GridProperties("BestFit", tlbbestfit.Checked)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'tlbbestfit_ItemClick

#End Region

#Region "Toolbox Events"


    Private Sub chkSummary_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles chkSummary.ItemClick
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'chkSummary_ItemClick

    Private Sub chkcomments_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles chkcomments.ItemClick
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub 'chkcomments_ItemClick

    Private Sub btnShowParameters_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowParameters.ItemClick
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'btnShowParameters_ItemClick

    Private Sub tbrsavelayout_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbrsavelayout.ItemClick
        Try
            ' Saving the layout is delegated entirely to ExportReport, with an empty string as its
            ' argument.
            ExportReport("")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'tbrsavelayout_ItemClick

#End Region

#Region "Current Menu Events"

    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub BarCheckItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem1.ItemClick
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnShowAll_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowAll.ItemClick
        Try
            ' This compares the full type name. Any view that is not a CardView is cast to
            ' GridView, which also covers banded views because they derive from GridView. A view
            ' of another type raises InvalidCastException, which the Catch below reports.
            If CurrentView.GetType().ToString = "DevExpress.XtraGrid.Views.Card.CardView" Then
                ' Turning ActiveFilterEnabled off stops the active filter from being applied
                ' without clearing its criteria, so all rows show while the filter can still be
                ' re-enabled.
                CType(CurrentView, CardView).ActiveFilterEnabled = False
            Else
                CType(CurrentView, GridView).ActiveFilterEnabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnSetMyDefault_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSetMyDefault.ItemClick
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnClose1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnClose1.ItemClick
        Try
            ' The form closes only on an explicit Yes; No leaves everything as it was.
            If MsgBox("Do you want to exit ?", MsgBoxStyle.YesNo, "View") = MsgBoxResult.Yes Then
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

#Region "Property Set"


    'colname: column name
    Private Function getColByName(ByVal colname As String, ByVal vw As Object) As GridColumn
        Dim i As Integer

        ' Columns and FieldName are reached late-bound through Object, so this works for any view
        ' type exposing those members and needs Option Strict Off. The match ignores case, the
        ' first matching column wins, and Nothing is returned when none matches. Example:
        ' "custname" finds a column whose FieldName is "CustName".
        For i = 0 To vw.columns.count - 1
            Dim col As Object = vw.columns(i)

            If col.fieldname.ToString.ToUpper = colname.ToUpper Then
                Return vw.columns(i)
            End If
        Next


        Return Nothing
    End Function

    Private Function getCaptionWithoutIntervalGrouping(ByVal caption As String) As String
        Dim caption1 As String = caption
        ' A caption without "(", or with "(" but no interval tag, is returned unchanged.
        If caption.Contains("(") Then
            ' Builds one bracketed tag per ColumnGroupInterval name, with "Date" stripped, and
            ' removes the first tag found in the caption. Example: DateYear gives "(Year)", so
            ' "Sales (Year)" becomes "Sales " with its trailing space kept. Replace removes every
            ' occurrence of that one tag, but a second, different tag stays because the loop exits
            ' after the first hit.
            Dim values As Array = [Enum].GetValues(GetType(ColumnGroupInterval))
            For Each group As ColumnGroupInterval In values
                Dim txt As String = "(" & group.ToString.Replace("Date", "") + ")"
                If caption.Contains(txt) Then
                    caption1 = caption.Replace(txt, "")
                    Exit For
                End If
            Next
        Else
            caption1 = caption
        End If
        Return caption1
    End Function

    'Purpose :- To set property of the each column coorespondingly
    'Input   : PropertyName
    '          PropertyValue 
    'Output  : NIL
    Private Sub GridProperties(ByVal PropertyName As String, ByVal value As Boolean, Optional ByVal IsLoad As Boolean = False)
        Dim View As Object
        ' levelSelectflag decides whether a single-view change goes to the top-level MainView or
        ' to CurrentView; the "All" branch below ignores this choice.
        If levelSelectflag Then
            View = Me.MyGrid.MainView
        Else
            View = CurrentView
        End If

        ' BestFit is applied only to the chosen view, whatever GridDisplayTbName holds, and the
        ' Boolean value is not used for it.
        If PropertyName = "BestFit" Then
            If Not View.GetType.Name = "CardView" Then
                View.BestFitColumns()
            Else
                MsgBox("This feature is not available for CardView")
            End If
        Else
            ' In "All" mode the setting goes to every view in the advanced banded, banded and
            ' plain grid arrays, with indices 0 to count minus one for each. Card views are never
            ' passed to PropertySet.
            If GridDisplayTbName = "All" Then
                Dim gridcnt1 As Int16
                For gridcnt1 = 0 To AdvGridCnt - 1
                    PropertySet(AdGridViews(gridcnt1), PropertyName, value, IsLoad)
                Next
                For gridcnt1 = 0 To BandedGridCnt - 1
                    PropertySet(BandedGridViews(gridcnt1), PropertyName, value, IsLoad)
                Next
                For gridcnt1 = 0 To GridCnt - 1
                    PropertySet(GridViews(gridcnt1), PropertyName, value, IsLoad)
                Next
                ' The CardView message appears only when card views exist and all three other view
                ' counts are zero. With a mix of view types, the card views are skipped without
                ' any message.
                If CardCnt > 0 And AdvGridCnt = 0 And GridCnt = 0 And BandedGridCnt = 0 Then
                    MsgBox("This feature is not applicable for CardView")
                Else

                End If
            Else
                ' Outside "All" mode only the view chosen above receives the setting; IsLoad is
                ' passed on unchanged.
                PropertySet(View, PropertyName, value, IsLoad)
            End If
        End If
    End Sub 'GridProperties
#End Region

End Class
