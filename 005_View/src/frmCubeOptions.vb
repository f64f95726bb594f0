' Lets the user choose how a report is sourced and shown, then loads and links its data. The form
' starts on a first panel. New and Edit switch to a second panel and set cln_Data.Appmode to 0 or
' 1, and Open reads a report definition from an XML file and sets it to 2. The database and viewer
' buttons store the choice in cln_Data and close the dialog with OK. The shared fields keep the
' definition, its connection string and per-level state after the form closes, so GetData can
' later fill one table per report level and pass the result to CreateRelation, which links each
' child level to its parent level.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Public Class frmCubeOptions
    ''' <summary>
    ''' Report definition with the Rptlevel and DataServer tables, replaced by Open or by the
    ''' database connection dialog; CreateRelation reads level metadata from here rather than from
    ''' its argument.
    ''' </summary>
    Public Shared ds As DataSet = New DataSet()
    Public Shared str_Query As String = ""
    Public Shared int_levelCount As Integer = 0

    ''' <summary>
    ''' Connection string for level queries; GetData falls back to the first cell of the DataServer
    ''' table only while this is empty.
    ''' </summary>
    Public Shared str_Connection As String = ""

    Public Shared str_Provider As String = ""
    Public Shared obj_data As cln_Data = New cln_Data
    Public Shared ds_leveldata As DataSet = New DataSet
    ''' <summary>
    ''' Eleven slots, indices 0 to 10.
    ''' </summary>
    Public Shared UpdateKey(10) As String 'For Update Query
    ''' <summary>
    ''' This array and the next two get one slot per report level in GetData.
    ''' </summary>
    Public Shared contmp() As OleDbConnection
    Public Shared contmpOLE() As OleDbConnection
    Public Shared contmpODBC() As Odbc.OdbcConnection
    Public Shared LevelQry() As String
    Public Shared UpdateQuery As String
    ''' <summary>
    ''' Trimmed level ids in the same order as the Rptlevel rows, so index k here matches row k
    ''' there; CreateRelation uses them as table names in the loaded data.
    ''' </summary>
    Public Shared strid() As String
    Public Shared sStr As String
    ''' <summary>
    ''' Row r holds the name (column 0) and child level id (column 1) of the r-th relation
    ''' CreateRelation adds.
    ''' </summary>
    Public Shared RelationNames(,) As String
    ''' <summary>
    ''' Count of keys from the latest KeyMaker call.
    ''' </summary>
    Public Shared Keycnt As Short
    ''' <summary>
    ''' Number of relations added by the latest successful CreateRelation pass.
    ''' </summary>
    Public Shared RelationCnt As Short
    Public Shared ConCnt As Short = 0
    Public Shared layoutquery As Short
    Public Shared AppMyQry As Short
    Public Shared SearchRow As Short

    ''' <summary>
    ''' Builds a DataSet of level results from the metadata in ds. Every per-level array is resized
    ''' first, so earlier contents are dropped even if loading fails later.
    ''' </summary>
    Public Shared Function GetData(ByVal ds As DataSet) As DataSet
        Dim Qry As String = ""
        Dim constr As String = ""
        Dim dscount As DataSet = New DataSet
        Dim Key(10) As String
        Dim CgFg As Boolean = False
        Dim cnt As Short = 0
        Dim n As Short = 0
        contmp = New OleDb.OleDbConnection(ds.Tables("Rptlevel").Rows.Count - 1) {} 'Creating reference for OLE connection
        contmpOLE = New OleDb.OleDbConnection(ds.Tables("Rptlevel").Rows.Count - 1) {} 'Creating reference for OLE connection
        contmpODBC = New Odbc.OdbcConnection(ds.Tables("Rptlevel").Rows.Count - 1) {} 'Creating reference for ODBC connection
        LevelQry = New String(ds.Tables("Rptlevel").Rows.Count - 1) {}
        strid = New String(ds.Tables("Rptlevel").Rows.Count - 1) {}
        ' Index of the last level, or -1 when the definition has no levels.
        ConCnt = ds.Tables("Rptlevel").Rows.Count - 1
        ' Modes 0 and 1 (set by New and Edit) run each level's query through OleDb; mode 2 (set by
        ' Open) reads stored data from a file.
        If cln_Data.Appmode = 0 Or cln_Data.Appmode = 1 Then

            If Convert.ToString(str_Connection) = "" Then
                str_Connection = ds.Tables("DataServer").Rows(0).Item(0).ToString
            End If

            Dim cnn As OleDb.OleDbConnection
            cnn = New OleDb.OleDbConnection(str_Connection)
            ' Open runs before the Try, so a failed open throws straight to the caller with
            ' nothing to close.
            cnn.Open()
            Try

                For k = 0 To ds.Tables("RptLevel").Rows.Count - 1
                    If Not IsDBNull(ds.Tables("RptLevel").Rows(k)("RptLevelId")) Then
                        ' A level with a null id leaves its strid slot unset, and CreateRelation
                        ' cannot match it as a parent.
                        strid(k) = Trim(ds.Tables("RptLevel").Rows(k)("RptLevelId"))
                    End If
                    Qry = Convert.ToString(ds.Tables("RptLevel").Rows(k)("Query"))

                    ' The level id goes in with each query. CreateRelation later looks tables up
                    ' by the ids in strid, so each result must land in a table named by its level
                    ' id.
                    obj_data.OpenRecordsetEditable(dscount, Qry, cnn, Convert.ToString(ds.Tables("RptLevel").Rows(k)("RptLevelID")), 0, 0)
                Next
            Finally
                ' Runs even if a query throws, so the shared connection is closed before the
                ' exception leaves.
                cnn.Close()
            End Try
        ElseIf cln_Data.Appmode = 2 Then ''Xml Read Mode
            ' cnt is set to 0 above and never changed, so this first branch is taken.
            If cnt = 0 Then
                Dim filename As String = ""
                Dim strarr() As String
                filename = cln_Data.str_open.ToString
                ' Drops the last dot-separated part of the opened path and appends "data.xml", so
                ' "C:\r\report.xml" becomes "C:\r\reportdata.xml"; a path without a dot yields
                ' just "data.xml".
                strarr = Split(filename, ".")
                filename = ""
                For i = 0 To strarr.Length - 2
                    If i = strarr.Length - 2 Then
                        filename = filename & strarr(i)
                    Else
                        filename = filename & strarr(i) & "."
                    End If
                Next
                filename = filename & "data.xml"
                If System.IO.File.Exists(filename.Trim) = True Then
                    dscount.ReadXml(filename.Trim)
                Else
                    ' Only a message is shown; dscount stays empty and still goes to
                    ' CreateRelation.
                    MessageBox.Show("XML Data Not Found...! No Data to Display..!", "TELLEDOR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            ElseIf cnt = ds.Tables("RptLevel").Rows.Count - 1 Then
                dscount = CreateRelation(dscount)
                Return dscount
            End If
        End If
        dscount = CreateRelation(dscount)
        Return dscount
    End Function
    ''' <summary>
    ''' Returns the trimmed id of the first level whose RptlevelId equals its own ParentLevelId, the
    ''' self-parented root, or an empty string when no row qualifies or either value is null.
    ''' </summary>
    Public Function FindParentId(ByVal ds As DataSet) As String
        Dim Parentstr As String
        Parentstr = ""
        Dim m As Short
        For m = 0 To ds.Tables("Rptlevel").Rows.Count - 1
            If Not IsDBNull(ds.Tables("Rptlevel").Rows(m)("RptlevelId")) And Not IsDBNull(ds.Tables("Rptlevel").Rows(m)("ParentLevelId")) Then
                If Trim(ds.Tables("Rptlevel").Rows(m)("RptlevelId")) = Trim(ds.Tables("Rptlevel").Rows(m)("ParentlevelId")) Then
                    Parentstr = Trim(ds.Tables("Rptlevel").Rows(m)("RptlevelId"))
                    Exit For
                End If
            End If
        Next
        Return Parentstr
    End Function

    ''' <summary>
    ''' Splits a comma-separated key list into trimmed parts and sets Keycnt to their count. For "A,
    ''' B,C" the commas at 2 and 5 give "A" and "B", the tail gives "C", and Keycnt is 3. An empty
    ''' string still yields one empty key with Keycnt 1. More than ten commas overruns the eleven
    ''' slots of Key and throws.
    ''' </summary>
    Public Function KeyMaker(ByVal ParentKey As String)
        Dim L1, S As Short
        Dim pos As Short
        Dim Key(10) As String
        pos = 0
        S = 0
        Keycnt = 0
        While True
            ' Searches from just past the previous comma.
            L1 = InStr(pos + 1, ParentKey, ",", CompareMethod.Text)
            If L1 > 0 Then
                Key(S) = Mid(ParentKey, pos + 1, L1 - pos - 1)
                Key(S) = Trim(Key(S))
                Keycnt = Keycnt + 1
                S = S + 1
                pos = L1
            Else
                Exit While
            End If
        End While
        ' The remainder after the last comma, or the whole string when there is none, becomes the
        ' final key.
        Key(S) = Trim(Mid(ParentKey, pos + 1, Len(Trim(ParentKey)) - pos))
        Keycnt = Keycnt + 1
        S = S + 1
        Return Key
    End Function


    ''' <summary>
    ''' Adds one DataRelation to dsdata for each level that has a parent level and both key lists,
    ''' with parent columns taken from the parent's table and child columns from the level's own
    ''' table. Any failure shows a message and returns the empty DataSet assigned on the first line,
    ''' not dsdata.
    ''' </summary>
    Public Shared Function CreateRelation(ByVal dsdata As DataSet) As DataSet
        Try
            CreateRelation = New DataSet
            Dim rltTrue As Boolean
            Dim j As Short
            Dim relation As DataRelation
            Dim i As Short
            Dim parId As String
            ' The level with this id is skipped as a child below.
            parId = frmMain.FindParentId(frmCubeOptions.ds)
            Dim Key(10) As String
            Dim parkey(), chidkey() As DataColumn
            Dim Rel As Short = 1 'Change
            Dim pos As Short
            Try
                ' One row per level leaves room for every relation, because each level adds at
                ' most one.
                ReDim RelationNames(ds.Tables("Rptlevel").Rows.Count - 1, ds.Tables("Rptlevel").Rows.Count - 1)
                For i = 0 To ds.Tables("Rptlevel").Rows.Count - 1
                    ' OrElse keeps Trim from running on a null id.
                    If IsDBNull(ds.Tables("Rptlevel").Rows(i)("RptLevelId")) OrElse Trim(ds.Tables("Rptlevel").Rows(i)("RptLevelId")) = parId Then

                    Else
                        If Not IsDBNull(ds.Tables("Rptlevel").Rows(i)("ParentLevelid")) Then
                            ' Finds the index j whose strid entry equals this level's parent id;
                            ' rltTrue is left True only when the loop exits on a match.
                            For pos = 0 To ds.Tables("Rptlevel").Rows.Count - 1
                                If Not IsDBNull(ds.Tables("Rptlevel").Rows(i)("ParentLevelid")) Then
                                    If strid(pos) = Trim(ds.Tables("Rptlevel").Rows(i)("ParentLevelid")) Then
                                        j = pos
                                        rltTrue = True
                                        Exit For
                                    End If
                                End If
                                rltTrue = False
                            Next
                            If rltTrue = True Then


                                If Not IsDBNull(ds.Tables("Rptlevel").Rows(i)("ParentKeys")) And Not IsDBNull(ds.Tables("Rptlevel").Rows(i)("ChildKeys")) Then
                                    RelationNames(Rel - 1, 0) = Trim(ds.Tables("Rptlevel").Rows(i)("LevelHead"))
                                    ' Parent key names are resolved against the parent level's
                                    ' table strid(j), and child key names against this level's
                                    ' table strid(i), pairing columns by position.
                                    Key = frmMain.KeyMaker(Trim(ds.Tables("Rptlevel").Rows(i)("ParentKeys")))
                                    ReDim parkey(frmMain.Keycnt - 1)
                                    For k = 0 To frmMain.Keycnt - 1
                                        parkey(k) = dsdata.Tables(strid(j)).Columns(Key(k))
                                    Next
                                    Key = frmMain.KeyMaker(Trim(ds.Tables("Rptlevel").Rows(i)("ChildKeys")))
                                    ReDim chidkey(frmMain.Keycnt - 1)
                                    For k = 0 To frmMain.Keycnt - 1
                                        chidkey(k) = dsdata.Tables(strid(i)).Columns(Key(k))
                                    Next
                                    RelationNames(Rel - 1, 1) = strid(i)
                                    ' The relation is named by LevelHead, and passing False
                                    ' creates no unique or foreign key constraints, so child rows
                                    ' without a parent row are kept.
                                    relation = New DataRelation(RelationNames(Rel - 1, 0), parkey, chidkey, False)
                                    dsdata.Relations.Add(relation)
                                    ' Stays at its old value if no relation is added in this pass.
                                    RelationCnt = Rel
                                    Rel = Rel + 1
                                End If
                            End If
                        End If
                    End If
                Next
                Return dsdata
            Catch ex As Exception
                ' Reports ex.Source rather than the message.
                MsgBox("Relation cannot be established:" & ex.Source, MsgBoxStyle.Critical)
            End Try
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, MsgBoxStyle.OkOnly, "CreateRelations")
        End Try
    End Function
    ''' <summary>
    ''' Sets mode 0 and swaps panels: the active panel fills the 359 by 133 client area at (3, 3),
    ''' and the hidden one is parked at (86, 78).
    ''' </summary>
    Private Sub btn_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_New.Click
        Try
            cln_Data.Appmode = 0
            pnl_one.Visible = False
            pnl_two.Visible = True
            pnl_two.Location = New Point(3, 3)
            pnl_two.Size = New Size(349, 124)
            pnl_one.Location = New Point(86, 78)
            pnl_one.Size = New Size(207, 157)

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Sets mode 1, shows the second panel and drops any loaded definition.
    ''' </summary>
    Private Sub btn_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Edit.Click
        Try
            cln_Data.Appmode = 1
            pnl_one.Visible = False
            pnl_two.Visible = True
            pnl_two.Location = New Point(3, 3)
            pnl_two.Size = New Size(349, 124)
            pnl_one.Location = New Point(86, 78)
            pnl_one.Size = New Size(207, 157)
            ds = New DataSet
            cln_Data.Appmode = 1

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Loads a report definition from an XML file, switches to mode 2 and takes the connection
    ''' string from the DataServer table, then closes with OK.
    ''' </summary>
    Private Sub btn_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Open.Click
        Try
            ds = New DataSet
            Dim level As Integer = 1
            Dim Server As Integer = 0
            Dim CRPTCODE As String = "000001"
            Dim XmlFilePath As String

            Dim od As OpenFileDialog = New OpenFileDialog()

            od.Filter = "XML Files(*.XML)|*.xml"

            od.ShowDialog()

            XmlFilePath = od.FileName.ToString()

            ' An empty file name means the dialog was dismissed.
            If XmlFilePath <> "" Then

                cln_Data.str_open = XmlFilePath
                ds.Tables.Clear()
                ds.ReadXml(XmlFilePath, XmlReadMode.Auto)

                cln_Data.Appmode = 2
                ' Throws when the file has no DataServer table or no row in it; the Catch below
                ' then shows the error and the form stays open.
                str_Connection = ds.Tables("DataServer").Rows(0)("ConnectionString").ToString

                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                Exit Sub ''Cancelled by Client

            End If

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Cancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel1.Click

    End Sub

    ''' <summary>
    ''' Sizes the client area to fit the first panel and shows only that panel.
    ''' </summary>
    Private Sub frmCubeOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.ClientSize = New Size(359, 133)
            pnl_one.Location = New Point(3, 3)
            pnl_one.Size = New Size(349, 124)
            pnl_two.Visible = False
            pnl_one.Visible = True
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Parses the fixed command "[RptType=Text]" for its RptType value; only a non-empty result
    ''' overwrites both report type settings, while App_status is set either way.
    ''' </summary>
    Private Sub btn_TextView_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TextView.Click
        Try
            Dim strReadcommand As String

            Dim CommandstrView As String = ""
            strReadcommand = ""

            CommandstrView = "[RptType=Text]"
            'Read Command Once
            strReadcommand = FrmView.ReadCommandParameter(CommandstrView, "RptType")
            If strReadcommand <> "" Then
                cln_Data.RptType = strReadcommand
                cln_Data.AppRptType = strReadcommand
            End If
            cln_Data.App_status = "Text"

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the text button, with "Excel" as the report type.
    ''' </summary>
    Private Sub btn_ExcelReader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ExcelReader.Click
        Try
            Dim strReadcommand As String

            Dim CommandstrView As String = ""
            strReadcommand = ""

            CommandstrView = "[RptType=Excel]"
            'Read Command Once
            strReadcommand = FrmView.ReadCommandParameter(CommandstrView, "RptType")
            If strReadcommand <> "" Then
                cln_Data.RptType = strReadcommand
                cln_Data.AppRptType = strReadcommand
            End If
            cln_Data.App_status = "Excel"

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the text button, with "XML" as the report type.
    ''' </summary>
    Private Sub btn_XmlReader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_XmlReader.Click
        Try
            Dim strReadcommand As String

            Dim CommandstrView As String = ""
            strReadcommand = ""

            CommandstrView = "[RptType=XML]"
            'Read Command Once
            strReadcommand = FrmView.ReadCommandParameter(CommandstrView, "RptType")
            If strReadcommand <> "" Then
                cln_Data.RptType = strReadcommand
                cln_Data.AppRptType = strReadcommand
            End If
            cln_Data.App_status = "XML"

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Mode 0 opens the connection dialog in its first setup and treats an empty RptLevel table as
    ''' a cancel. Any other mode opens it in the second setup, relies on its DialogResult instead,
    ''' and ends in mode 1.
    ''' </summary>
    Private Sub btn_Database_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Database.Click
        Try
            If cln_Data.Appmode = 0 Then
                Dim frmSvrConn As DataServer.Forms.FrmServerConnectivity = New DataServer.Forms.FrmServerConnectivity(0, 0)
                Dim strrptnme As String
                frmSvrConn.ShowDialog()
                If DataServer.Forms.FrmServerConnectivity.ds.Tables("RptLevel").Rows.Count = 0 Then
                    Exit Sub
                End If
                ' The dialog's shared definition and connection string become this form's, for
                ' GetData to use later.
                ds = DataServer.Forms.FrmServerConnectivity.ds
                str_Connection = DataServer.Forms.FrmServerConnectivity.ServerConnStr.ToString
                strrptnme = Convert.ToString(DataServer.Forms.FrmServerConnectivity.ds.Tables("RptLevel").Rows(0)("RptName"))
                cln_Data.Appmode = 0
                cln_Data.App_status = "Database"

                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                Dim frmDatasrvConn As DataServer.Forms.FrmServerConnectivity = New DataServer.Forms.FrmServerConnectivity(0, 1)
                Dim rptnme As String
                frmDatasrvConn.ShowDialog()
                If frmDatasrvConn.DialogResult <> System.Windows.Forms.DialogResult.Cancel Then
                    ds = DataServer.Forms.FrmServerConnectivity.ds
                    str_Connection = DataServer.Forms.FrmServerConnectivity.ServerConnStr.ToString
                    ' Reading row 0 throws when no levels were returned; the Catch shows it and
                    ' the form stays open.
                    rptnme = Convert.ToString(DataServer.Forms.FrmServerConnectivity.ds.Tables("RptLevel").Rows(0)("RptName"))
                    cln_Data.Appmode = 1
                    cln_Data.App_status = "Database"
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                End If

            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Reverses the New and Edit layout, bringing back the first panel.
    ''' </summary>
    Private Sub btn_cancel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel2.Click
        Try
            pnl_one.Visible = True
            pnl_two.Visible = False
            pnl_one.Location = New Point(3, 3)
            pnl_one.Size = New Size(349, 124)
            pnl_two.Location = New Point(86, 78)
            pnl_two.Size = New Size(207, 157)
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
