' Manages the formula-column and level-selection controls of the report designer. The formula
' button opens frmFormulaBuilder against a grid view and the data table that goes with it, then
' copies the formula it returns into txtbtnFormula. Which view and table are used depends on
' cln_Data.AppRptType, the selected level and the RptLevel table in dsRpt. GetLevelByID finds a
' level view by name in GridViews. Changing the edit level fills cboFormulaList with the formula
' columns of that view, and levelSelectflag restricts that choice to the value held in
' tboLevelNames.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils.Menu
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports DevExpress.Data
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Holds a grid column together with the FixedStyle to use for it.
    ''' </summary>
    Private Class MenuInfo
        Public Style As FixedStyle
        Public Column As GridColumn
        Public Sub New(ByVal columnValue As GridColumn, ByVal styleValue As FixedStyle)
            Me.Column = columnValue
            Me.Style = styleValue
        End Sub
    End Class
#Region "ReportDesigner"
    Private Sub txtbtnFormula_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtbtnFormula.EditValueChanged
    End Sub
    Private Sub txtbtnFormula_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtbtnFormula.Click
        Try
            Dim dr() As DataRow
            ' A column name is required before the builder opens, so a blank or all-space name
            ' stops here.
            If Trim(txtName.Text) = "" Then
                MsgBox("Enter Name Of Column")
                Exit Sub
            End If
            Dim levelname As String = cboLevelFormulaColumn.EditValue
            ' When AppRptType is not empty, the builder always works on the main view and the
            ' "viewer" table, whatever level is selected.
            If System.Convert.ToString(cln_Data.AppRptType) <> "" Then
                Dim View As GridView = CType(MyGrid.MainView, GridView)
                Dim frm As New frmFormulaBuilder(View, txtbtnFormula.Text, Trim(cboType.EditValue), dsRpt.Tables("viewer"), "")
                ' Only the OK result is read. Any other result leaves the current formula text
                ' unchanged.
                Dim flagForm As String = frm.ShowDialog()
                If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                    txtbtnFormula.Text = frm.formulaString
                End If
                frm.Dispose()
                ' btnFormula is enabled whenever the box holds a formula, even one that was
                ' already there before the dialog.
                If System.Convert.ToString(txtbtnFormula.Text) <> "" Then
                    btnFormula.Enabled = True
                End If
                Exit Sub
            End If
            For i As Integer = 0 To MyGrid.ViewCollection.Count - 1
                ' Finds the RptLevel row for the selected level. If no row matches, dr(0) below
                ' throws and the catch shows the error message.
                dr = dsRpt.Tables("RpTlevel").Select("RptlevelId='" & Trim(cboLevelFormulaColumn.EditValue) & "'")
                If MyGrid.ViewCollection(i).GetType().Name <> "CardView" Then
                    Dim View As GridView = CType(MyGrid.ViewCollection(i), GridView)
                    Dim ViewId As String = Trim(View.Name)

                    ' With the first level entry selected, the first view that is not a card view
                    ' ends the loop and the main view is used with the table named after it.
                    If cboLevelFormulaColumn.SelectedIndex = 0 Then
                        View = CType(MyGrid.MainView, GridView)
                        Dim frmLevel As New frmFormulaBuilder(View, txtbtnFormula.Text, Trim(cboType.EditValue), dsRpt.Tables(Trim(View.Name)), "")
                        Dim flagForm As String = frmLevel.ShowDialog()
                        If frmLevel.DialogResult = Windows.Forms.DialogResult.OK Then
                            txtbtnFormula.Text = frmLevel.formulaString
                        End If
                        frmLevel.Dispose()
                        If System.Convert.ToString(txtbtnFormula.Text) <> "" Then
                            btnFormula.Enabled = True
                        End If
                        Exit For
                    ElseIf ViewId = Trim(dr(0)("RptLevelId")) Then
                        Dim obj As frmFormulaBuilder = New frmFormulaBuilder(GetLevelByID(View.Name), txtbtnFormula.Text, Trim(cboType.EditValue), dsRpt.Tables(Trim(View.Name)), "")
                        Dim flag1 As String = obj.ShowDialog()
                        If obj.DialogResult = Windows.Forms.DialogResult.OK Then
                            txtbtnFormula.Text = obj.formulaString
                        End If
                        obj.Dispose()
                        If System.Convert.ToString(txtbtnFormula.Text) <> "" Then
                            btnFormula.Enabled = True
                        End If
                        Exit For
                    End If
                Else
                    ' Card views are skipped, but if the selected level is itself a card view, the
                    ' user is told and the method stops.
                    If MyGrid.ViewCollection(i).Name = Trim(dr(0)("RptLevelId")) Then
                        MsgBox("Formula Columns are not applicable to CardView")
                        Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Scans GridViews in order and stops at the first Nothing entry. It returns the view whose
    ''' Name equals LevelID, or a new plain Object when none matches, so the result is never
    ''' Nothing.
    ''' </summary>
    Public Function GetLevelByID(ByVal LevelID As String)
        Dim view As Object
        Dim LevelView As Object = New Object
        For Each view In GridViews
            If view Is Nothing Then
                Exit For
            End If
            If view.Name = LevelID Then
                LevelView = view
                Return LevelView
            End If
        Next
        Return LevelView
    End Function
    Private Sub cboLevelFormulaColumnEdit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLevelFormulaColumnEdit.SelectedIndexChanged
        Try
            ' While levelSelectflag is set, only the level held in tboLevelNames may be chosen, so
            ' any other choice is reverted.
            If levelSelectflag = True And cboLevelFormulaColumnEdit.EditValue <> tboLevelNames.EditValue Then
                MsgBox("First select All Levels")
                cboLevelFormulaColumnEdit.EditValue = tboLevelNames.EditValue
                Exit Sub
            End If
            cboFormulaList.Properties.Items.Clear()
            Dim dsCol As DataSet = New DataSet
            Dim col As GridColumn
            Dim DR() As DataRow
            If Not (cboLevelFormulaColumnEdit.EditValue Is Nothing) Then
                Dim sV As Object = New Object
                sV = GetLevelByName(cboLevelFormulaColumnEdit.EditValue)
                ' When the flag is set, the main view replaces the looked-up level.
                If levelSelectflag = True Then
                    sV = MyGrid.MainView
                End If
                If sV Is Nothing Then
                    Exit Sub
                End If
                ' Columns is read by late binding because sV is typed Object.
                For Each col In sV.Columns
                    ' Single quotes are doubled so that captions containing them still form a
                    ' valid Select filter. Only columns listed in rptcolumn are offered.
                    DR = dsRpt.Tables("rptcolumn").Select("colName='" & col.Caption.Replace("'", "''") & "'")
                    If DR.Length <> 0 Then
                        cboFormulaList.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(col.ToString(), col, -1))
                    End If
                Next
                ' With no formula columns, the edit box is cleared and update and remove are
                ' disabled.
                If cboFormulaList.Properties.Items.Count <= 0 Then
                    txtBtnFormulaEdit.Text = ""
                    btnFormulaUpdate.Enabled = False
                    btnFormulaRemove.Enabled = False
                Else
                    btnFormulaUpdate.Enabled = True
                    btnFormulaRemove.Enabled = True
                End If
                cboFormulaList.SelectedIndex = 0
                cboDateField.SelectedIndex = 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
#Region "send mail"
    ''' <summary>
    ''' Signature for a call that mails the given files with a subject and a window handle.
    ''' </summary>
    Public Delegate Sub SendMailDelegate(ByVal files() As String, ByVal handle As IntPtr, ByVal finalSubject As String)
#End Region
End Class
