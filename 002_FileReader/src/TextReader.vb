' Designer-side half of a DevExpress form: it declares the form's controls as WithEvents fields so
' Handles clauses can bind to their events, keeps some private state, and frees the designer's
' component container on disposal.
Imports System.IO
Imports DevExpress.XtraEditors
Imports ICSharpCode.TextEditor
Imports ICSharpCode.TextEditor.Document
Imports Maia.TextEditor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TextReader
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container may be Nothing when the designer added no components, and it is released
        ' only when disposing is True, not during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case so the base form still releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents rdb_General As System.Windows.Forms.RadioButton
    Friend WithEvents btn_AdvSettings As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmb_DataType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents chk_SkipColumn As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lbl_DataType As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grp_Datapreview As DevExpress.XtraEditors.GroupControl
    Friend WithEvents dgv_DataPreview As System.Windows.Forms.DataGridView
    Friend WithEvents txt_ColumnName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ep As System.Windows.Forms.ErrorProvider
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl

    ''' <summary>
    ''' A node of a linked list of panels, so neighbouring panels are reachable through its Next and
    ''' Previous links.
    ''' </summary>
    Dim navListNode As LinkedListNode(Of PanelControl)
    Dim curPanel As PanelControl
    Dim mGeneratedTable As DataTable
    Dim mReturnTable As DataTable
    Private memoryCache As Cache
    Private ChangedColumnHeader As Integer
    ''' <summary>
    ''' Declared without New, so it stays Nothing until assigned.
    ''' </summary>
    Dim opn As OpenFileDialog
End Class
