' Declares the state of a DevExpress XtraForm partial class: bar items that raise events, string
' fields for table names, connection, query and report settings, and a wait dialog, with no logic
' of its own.
Imports DevExpress.XtraPivotGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class attach to these items' events.
    ''' </summary>
    Friend WithEvents BarChkItm_StyleConditions As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarChkItm_FilterInfo As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarBtnItmSave As DevExpress.XtraBars.BarButtonItem

    Dim RptType As String
    Dim AppMode As Integer
    ''' <summary>
    ''' Shared, so one value is seen by every frmMain instance and can be set before any form is
    ''' created.
    ''' </summary>
    Public Shared AppRptType As String 'report Type
    Public Shared ProgID As Integer
    Dim tboRptMain As String 'MainRptTbl
    Dim tboRptBand As String
    Dim tboRptCol As String
    Dim tborptlevel As String
    Dim tboRptSum As String
    Dim tboTaskMaster As String
    Dim tboSchedulerStatus As String
    Dim tboUserMaster As String
    Dim tboRptDefCol As String
    Dim tboRptStyle As String
    Dim tboRptCustCol As String

    Dim tboDomainMast As String
    Dim tboUserRights As String
    Dim tboRptStyleConditions As String
    Dim tboRptComments As String
    Dim tboRptMIS_Summary As String
    Dim tboDataServer As String
    Dim tboQueryStore As String
    ''' <summary>
    ''' Holds Nothing until a dialog is assigned.
    ''' </summary>
    Dim dlg As DevExpress.Utils.WaitDialogForm


    Private id As Integer
    Dim prevArea As PivotArea
    Dim str_FileNames As String


    Dim strConnectionString As String
    Dim strQuery As String
    Dim strProvider As String
    Dim strReportName As String

End Class
