' Sets up the report viewer form and adds computed columns to its report data. The constructor
' chooses the start-up path: with no command-line arguments it shows frmMain as a dialog and then
' loads the form, copies data or fetches it depending on the result; with arguments it reads
' RptType and Appmode from them and then loads the form. AddFormulaColumn reads column definitions
' from the shared dsRpt "RptColumn" table. It adds each one as an expression column to the
' matching tables in ds_data and dsRpt, then rebuilds the grid through CreateGridColumn.
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports System.Data.SqlClient
Imports System.Environment
Imports DevExpress.XtraPrinting.Preview

Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Shared by all instances; holds the "RptColumn" definition table plus level tables named like
    ''' the tables in ds_data.
    ''' </summary>
    Public Shared dsRpt As New DataSet
    Public Shared ProgID As New Integer
    Private tboColCust As Boolean = False
    Dim TmpCon As OleDb.OleDbConnection
    Private str_FileNames As String = ""
    Private ds_data As New DataSet
    Public GridCnt As Int16 = 0
    Public AdvGridCnt As Int16 = 0
    Public BandedGridCnt As Int16 = 0
    Public CardCnt As Int16 = 0
    Public ConCnt As Int16 = 0
    Private progress As New DevExpress.XtraEditors.ProgressBarControl
    Dim int_width As Integer = 0
    Dim levelSelectflag As Boolean = False
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim o_Win As frmMain
        ' Command() returns the raw command-line arguments, so an empty string means the viewer
        ' was started without parameters.
        If Command() = "" Then
            Dim dlgres As DialogResult
            o_Win = New frmMain
            dlgres = o_Win.ShowDialog()

            If dlgres = Windows.Forms.DialogResult.OK Then
                If Convert.ToString(Cln_Data.AppRptType) <> "" Then
                    Call loadForm()
                ElseIf Cln_Data.Appmode = 3 Then
                    frmMain.ds_leveldata = frmMain.ds.Copy()
                    SetStyleConditions()
                Else
                    frmMain.ds_leveldata = frmMain.GetData(frmMain.ds)
                End If
            ElseIf dlgres = Windows.Forms.DialogResult.Cancel Then
                Me.Close()
                ' A cancelled dialog ends the whole process with exit code -1; any other non-OK
                ' result neither loads nor exits.
                Environment.Exit(-1)
            End If
        Else
            Dim RptCmd As String = ""
            Dim RptArg As String = ""
            RptCmd = Command()
            ' RptType sets both RptType and AppRptType; an absent parameter leaves the existing
            ' values unchanged.
            RptArg = ReadCommandParameter(RptCmd, "RptType")
            If RptArg <> "" Then
                Cln_Data.RptType = RptArg
                Cln_Data.AppRptType = RptArg
            End If
            RptArg = ReadCommandParameter(RptCmd, "Appmode")
            If RptArg <> "" Then Cln_Data.Appmode = CInt(RptArg)
            Call loadForm()
        End If
    End Sub
    Private Sub AddFormulaColumn()
        Dim rowColumn() As DataRow
        Dim ColumnType As String
        Try
            ColumnType = ""
            Dim iChange As Integer = 0
            Try
                For k As Integer = 0 To ds_data.Tables.Count - 1
                    ' Matches definitions to a table by its name, so each ds_data table receives
                    ' only its own formula columns.
                    rowColumn = dsRpt.Tables("RptColumn").Select("RptLevelId = '" & ds_data.Tables(k).TableName & "'")
                    Dim str_Tablename As String = ds_data.Tables(k).TableName
                    If rowColumn.Length > 0 Then
                        iChange = 1
                        For i As Integer = 0 To rowColumn.Length - 1
                            ' An unrecognised type code keeps the type chosen for the previous
                            ' row.
                            If Trim(rowColumn(i).Item("columntype")) = "N" Then
                                ColumnType = "System.Decimal"
                            ElseIf Trim(rowColumn(i).Item("columntype")) = "C" Then
                                ColumnType = "System.String"
                            ElseIf Trim(rowColumn(i).Item("columntype")) = "D" Then
                                ColumnType = "System.DateTime"
                            End If

                            Try
                                If Not ds_data.Tables(k).Columns.Contains(Trim(rowColumn(i).Item("ColName"))) Then
                                    ' The third argument is a DataColumn expression. For example,
                                    ' type "N", ColName "Total" and FieldName "Qty*Price" give a
                                    ' Decimal column computed as Qty*Price.
                                    ds_data.Tables(k).Columns.Add(Trim(rowColumn(i).Item("ColName")), System.Type.GetType(ColumnType), Trim(rowColumn(i).Item("FieldName")))
                                End If
                                If Not dsRpt.Tables(str_Tablename).Columns.Contains(Trim(rowColumn(i).Item("ColName"))) Then
                                    dsRpt.Tables(str_Tablename).Columns.Add(Trim(rowColumn(i).Item("ColName")), System.Type.GetType(ColumnType), Trim(rowColumn(i).Item("FieldName")))
                                End If

                            Catch ex As Exception
                                ' If adding to either table fails, the column is removed from
                                ' both, so ds_data and dsRpt keep the same column set.
                                If ds_data.Tables(k).Columns.Contains(Trim(rowColumn(i).Item("ColName"))) Then
                                    ds_data.Tables(k).Columns.Remove(Trim(rowColumn(i).Item("ColName")))
                                End If
                                If dsRpt.Tables(str_Tablename).Columns.Contains(Trim(rowColumn(i).Item("ColName"))) Then
                                    dsRpt.Tables(str_Tablename).Columns.Remove(Trim(rowColumn(i).Item("ColName")))
                                End If
                            End Try
                        Next
                    End If
                Next

            Catch ex As Exception
                MsgBox(ex.Message & ex.StackTrace, , "AddFormulaColumn")

            End Try
            ' The grid is rebuilt only when at least one table had definitions; clearing the level
            ' tree and views first lets CreateGridColumn start from an empty grid.
            If iChange = 1 Then
                MyGrid.LevelTree.Nodes.Clear()
                MyGrid.ViewCollection.Clear()
                CreateGridColumn()

            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, , "AddFormulaColumn")

        End Try
    End Sub

End Class
