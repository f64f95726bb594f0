' Declares the designer half of a DevExpress form: toolbar check items and menu buttons are
' declared WithEvents so Handles clauses can bind to their events, and the private and public
' fields hold grid view, layout and search state for the form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' A BarCheckItem keeps a Checked state that flips on each click, unlike the BarButtonItem
    ''' fields below, which only raise click events.
    ''' </summary>
    Friend WithEvents tlbmulticol As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tlbfullexp As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tlbbestfit As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents chkSummary As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents chkcomments As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowParameters As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tbrsavelayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCheckItem1 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSetMyDefault As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnClose1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuSaveAs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_SaveAs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_SaveExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_XMLSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents txtbtnFormula As DevExpress.XtraEditors.ButtonEdit
    ''' <summary>
    ''' Short is 16-bit, so any value assigned to colindex, Keycnt, layoutquery, AppMyQry or
    ''' SearchRow must stay within -32768 to 32767, or a converting assignment throws an
    ''' OverflowException.
    ''' </summary>
    Private colindex As Short
    Private ShowForm As Boolean
    Private LevelView As Boolean
    Private tablekeyfld As String
    Private Ccol As System.Data.DataColumn
    Private colkey As String
    ''' <summary>
    ''' ColPreview, RelationNames and LevelSerial are declared without bounds, so each is Nothing
    ''' until a ReDim sizes it, and indexing one before that throws a NullReferenceException.
    ''' </summary>
    Private ColPreview(,) As String
    Private colPreCnt As Integer
    Private GroupPanelImage As System.Drawing.Bitmap
    Private Keycnt As Short
    Private layoutquery As Short
    Private AppMyQry As Short
    Private SearchRow As Short
    Public ColName As String
    Public StrSearch As String
    Public grdview As DevExpress.XtraGrid.Views.Grid.GridView
    Private RelationNames(,) As String
    Private strid() As String
    Private sStr As String
    Private LevelSerial(,) As String
    Private ColInxEdit() As String
    Private colcntedit As Integer
    Private Gridmainview As Integer
    Private xs As DevExpress.XtraGrid.Design.XStyles
    Private dlg As DevExpress.Utils.WaitDialogForm
    Private GridDisplayTbName As String
    ''' <summary>
    ''' These public view arrays start as Nothing, and code outside the form can read or replace
    ''' them, so each must be allocated before its elements are set.
    ''' </summary>
    Public AdGridViews() As DevExpress.XtraGrid.Views.BandedGrid.AdvBandedGridView
    Public BandedGridViews() As DevExpress.XtraGrid.Views.BandedGrid.BandedGridView
    Public GridViews() As DevExpress.XtraGrid.Views.Grid.GridView
    Public CardViews() As DevExpress.XtraGrid.Views.Card.CardView
    Private reportHeader As String
End Class
