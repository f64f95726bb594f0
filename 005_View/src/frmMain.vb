' Presents the start-up choice of report source and builds the data set a report is shown from.
' The button handlers record the chosen mode, report type and status in shared cln_Data fields,
' then close the dialog with OK, or with Cancel to abandon. The database choice first runs the
' server connectivity dialog and keeps its level description in the shared ds and its connection
' string in str_Connection. GetData later loads one table per report level, from OleDb queries in
' modes 0 and 1 or from an XML file in mode 2. CreateRelation then links those tables into
' parent–child DataRelations using the level rows in ds, so ds must be filled before GetData runs.
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports FileReader
Public Class frmMain
    ''' <summary>
    ''' GetData sizes this to one element per report level, and does the same for contmpOLE,
    ''' contmpODBC, LevelQry and strid.
    ''' </summary>
    Public Shared contmp() As OleDbConnection
    Public Shared contmpOLE() As OleDbConnection
    Public Shared contmpODBC() As OdbcConnection
    Public Shared LevelQry() As String
    Public Shared UpdateQuery As String
    ''' <summary>
    ''' Holds the trimmed RptLevelId of each level, indexed like the Rptlevel rows. CreateRelation
    ''' uses these ids as table names in the loaded data and to find a level's parent index.
    ''' </summary>
    Public Shared strid() As String
    Public Shared sStr As String
    ''' <summary>
    ''' Holds the level description set by the database dialog handler. CreateRelation and
    ''' FindParentId read their Rptlevel rows from here, not from the DataSet handed to GetData.
    ''' </summary>
    Public Shared ds As New DataSet
    Public Shared str_Query As String = ""
    Public Shared int_levelCount As Integer = 0
    ''' <summary>
    ''' Once non-empty it is kept, so GetData reads the DataServer connection string only when no
    ''' earlier step supplied one.
    ''' </summary>
    Public Shared str_Connection As String = ""
    Public Shared str_Provider As String = ""
    ''' <summary>
    ''' Row r holds the name (LevelHead) and the child level id of the r-th relation added. It is
    ''' sized n by n for n levels, but only columns 0 and 1 are written.
    ''' </summary>
    Public Shared RelationNames(,) As String
    ''' <summary>
    ''' Holds the number of names parsed by the latest KeyMaker call. CreateRelation reads it right
    ''' after each call, before the next call resets it.
    ''' </summary>
    Public Shared Keycnt As Int16
    ''' <summary>
    ''' Counts the relations added by the last CreateRelation run. It keeps its earlier value when
    ''' that run adds none.
    ''' </summary>
    Public Shared RelationCnt As Int16
    Public Shared obj_data As New cln_Data
    Public Shared ds_leveldata As New DataSet
    Public Shared UpdateKey(10) As String
    ''' <summary>
    ''' Holds the highest level index, one less than the level count.
    ''' </summary>
    Public Shared ConCnt As Int16 = 0
    Public Shared layoutquery As Int16
    Public Shared AppMyQry As Int16
    Public Shared SearchRow As Int16
    ''' <summary>
    ''' Both panels start hidden, so the cancel item does nothing until one of them is shown.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            pnl_two.Visible = False
            pnl_one.Visible = False
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btn_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_New.Click
        Try
            ' Mode 0 makes the database handler open the connectivity dialog in its first variant
            ' and makes GetData load the data by OleDb queries.
            cln_Data.Appmode = 0
            pnl_one.Visible = False
            pnl_two.Visible = False
            Dim Q As String = ""
            Dim str As String = ""
            Q = "[RptType=Excel]"
            ' The report type comes from this fixed parameter text and is applied only when a
            ' non-empty value comes back.
            str = FrmView.ReadCommandParameter(Q, "RptType")
            If str <> "" Then
                cln_Data.RptType = str
                cln_Data.AppRptType = str
            End If
            cln_Data.App_status = "Excel"
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Switches to mode 1 without closing the dialog, so a following database choice opens the
    ''' connectivity dialog in its second variant. The shared ds is cleared for that choice.
    ''' </summary>
    Private Sub btn_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Edit.Click
        Try
            cln_Data.Appmode = 1
            pnl_one.Visible = False
            pnl_two.Visible = False
            ds = New DataSet
            cln_Data.Appmode = 1
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Mode 2 makes GetData read the report data from the XML file beside cln_Data.str_open instead
    ''' of running queries.
    ''' </summary>
    Private Sub btn_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Open.Click
        Try
            cln_Data.Appmode = 2
            cln_Data.RptType = "Excel"
            cln_Data.AppRptType = "Excel"
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btn_Cancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel1.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the report's data tables for the levels in ds and returns them with relations added.
    ''' Every level gets a slot in the per-level arrays; when its id is null, strid keeps Nothing in
    ''' that slot.
    ''' </summary>
    Shared Function GetData(ByVal ds As DataSet) As DataSet
        Dim dsnew As New DataSet
        Dim ConStr As String = ""
        Dim str_Qry As String = ""
        Dim LevelKeys(10) As String
        Dim ConFlag As Boolean = False
        Dim j As Int16 = 0
        Dim k As Int16 = 0
        ReDim contmp(ds.Tables("Rptlevel").Rows.Count - 1)
        ReDim contmpOLE(ds.Tables("Rptlevel").Rows.Count - 1)
        ReDim contmpODBC(ds.Tables("Rptlevel").Rows.Count - 1)
        ReDim LevelQry(ds.Tables("Rptlevel").Rows.Count - 1)
        ReDim strid(ds.Tables("Rptlevel").Rows.Count - 1)
        ConCnt = CShort(ds.Tables("Rptlevel").Rows.Count - 1)
        ' CreateRelation finds each level's table through strid, whichever mode loads the data.
        For i As Integer = 0 To ds.Tables("RptLevel").Rows.Count - 1
            If Not IsDBNull(ds.Tables("RptLevel").Rows(i).Item("RptLevelId")) Then strid(i) = Trim(ds.Tables("RptLevel").Rows(i).Item("RptLevelId"))
        Next
        If (cln_Data.Appmode = 0) Or (cln_Data.Appmode = 1) Then
            If Convert.ToString(str_Connection) = "" Then
                ' Only the first column of the first DataServer row is read.
                str_Connection = ds.Tables("DataServer").Rows(0).Item(0).ToString
            End If
            ' The connection is opened outside the Try, so a failed open reaches the caller. Once
            ' it is open, Finally closes it even when a level query throws.
            Dim OleDbCon As New OleDbConnection(str_Connection)
            OleDbCon.Open()
            Try
                For i As Integer = 0 To ds.Tables("RptLevel").Rows.Count - 1
                    str_Qry = Convert.ToString(ds.Tables("RptLevel").Rows(i).Item("Query"))
                    ' Each level's query runs in turn into dsnew under the level's id, which
                    ' CreateRelation later uses as the table name.
                    obj_data.OpenRecordsetEditable(dsnew, str_Qry, OleDbCon, Convert.ToString(ds.Tables("RptLevel").Rows(i).Item("RptLevelID")), 0, 0)
                Next
            Finally
                OleDbCon.Close()
            End Try
        ElseIf (cln_Data.Appmode = 2) Then
            If j = 0 Then
                Dim str_XmlFilePath As String = ""
                Dim Pathtext() As String
                ' The data file name is the open path with its last extension removed and data.xml
                ' appended, with no dot between. For example, rep\sales.rpt gives
                ' rep\salesdata.xml, a.b.rpt gives a.bdata.xml, and a path with no dot gives just
                ' data.xml.
                str_XmlFilePath = cln_Data.str_open.ToString
                Pathtext = Split(str_XmlFilePath, ".")
                str_XmlFilePath = ""
                For i As Integer = 0 To Pathtext.Length - 2
                    If i = Pathtext.Length - 2 Then
                        str_XmlFilePath = str_XmlFilePath & Pathtext(i)
                    Else
                        str_XmlFilePath = str_XmlFilePath & Pathtext(i) & "."
                    End If
                Next
                str_XmlFilePath = str_XmlFilePath & "data.xml"
                If System.IO.File.Exists(str_XmlFilePath.Trim) = True Then
                    ' The XML file supplies all tables at once, and its table names must match the
                    ' level ids for CreateRelation to find them.
                    dsnew.ReadXml(str_XmlFilePath.Trim)
                Else
                    ' A missing file leaves dsnew empty; after the message, processing still goes
                    ' on to CreateRelation.
                    Windows.Forms.MessageBox.Show("XML Data Not Found...! No Data to Display..!", "TELLEDOR", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                End If
            ElseIf j = ds.Tables("RptLevel").Rows.Count - 1 Then
                dsnew = CreateRelation(dsnew)
                Return dsnew
            End If
        End If

        'Setting up Relations
        dsnew = CreateRelation(dsnew)
        Return dsnew

    End Function
    ''' <summary>
    ''' Returns the trimmed id of the first level whose RptlevelId equals its own ParentLevelId,
    ''' which marks the root level. Rows with either id null are skipped, and an empty string comes
    ''' back when no level qualifies.
    ''' </summary>
    Function FindParentId(ByVal ds As DataSet) As String
        Dim strParentId As String = ""
        Dim i As Int16
        For i = 0 To ds.Tables("Rptlevel").Rows.Count - 1
            If Not IsDBNull(ds.Tables("Rptlevel").Rows(i).Item("RptlevelId")) And Not IsDBNull(ds.Tables("Rptlevel").Rows(i).Item("ParentLevelId")) Then
                If Trim(ds.Tables("Rptlevel").Rows(i).Item("RptlevelId")) = Trim(ds.Tables("Rptlevel").Rows(i).Item("ParentlevelId")) Then
                    strParentId = Trim(ds.Tables("Rptlevel").Rows(i).Item("RptlevelId"))
                    Exit For
                End If
            End If
        Next
        FindParentId = strParentId
    End Function

    ''' <summary>
    ''' Splits a comma-separated list of column names into a trimmed array and stores the count in
    ''' the shared Keycnt. For "A, B,C", the commas at positions 2 and 5 yield A and B, and the tail
    ''' after position 5 yields C, so Keycnt is 3. An empty list gives one empty name, and a
    ''' trailing comma adds an empty last name. KeyCon has eleven slots, so at most eleven names
    ''' fit.
    ''' </summary>
    Function KeyMaker(ByVal ParentKey As String) As Object
        Dim KeyCon(10) As String
        Dim i As Int16
        Dim j As Int16
        Dim pos As Int16
        j = 0
        i = 0
        Keycnt = 0
        While True
            pos = InStr(j + 1, ParentKey, ",", CompareMethod.Text)
            If pos <= 0 Then
                Exit While
            End If
            KeyCon(i) = Mid(ParentKey, j + 1, pos - j - 1)
            KeyCon(i) = Trim(KeyCon(i))
            Keycnt += 1
            i += 1
            j = pos
        End While
        ' The text after the last comma, or the whole string when there is no comma, becomes the
        ' final name.
        KeyCon(i) = Mid(ParentKey, j + 1, Len(Trim(ParentKey)) - j)
        KeyCon(i) = Trim(KeyCon(i))
        Keycnt += 1
        i += 1
        Return KeyCon
    End Function


    ''''Function CreateRelation
    Public Shared Function CreateRelation(ByVal dsdata As DataSet) As DataSet
        ' Adds a DataRelation to dsdata for each non-root level whose parent is found in strid and
        ' whose row lists both ParentKeys and ChildKeys. Each relation is named by the level's
        ' LevelHead and joins the parent table's named columns to the child table's, pairing them
        ' in list order. dsdata itself is changed and then returned.
        Dim dsactdata As DataSet
        Try
            ' An exception outside the relation loop leaves this empty DataSet as the result, while
            ' relations already added stay on dsdata.
            dsactdata = New DataSet
            Dim ParentFound As Boolean
            Dim KeyIndex As Int16
            Dim j As Int16
            Dim i As Int16
            Dim k As Int16
            Dim m As Int16
            Dim ParentId As String

            ' Level rows come from the shared ds, so ds must describe the same levels, in the same
            ' order, as strid.
            ParentId = My.Forms.frmMain.FindParentId(ds)
            Dim FindKey() As String
            ReDim FindKey(10)
            ' m counts relations from 1, and row m - 1 of RelationNames receives the next one.
            m = 1
            Try

                ReDim RelationNames(ds.Tables("Rptlevel").Rows.Count - 1, ds.Tables("Rptlevel").Rows.Count - 1)
                For i = 0 To ds.Tables("Rptlevel").Rows.Count - 1
                    Dim ParentKeyNames() As DataColumn
                    Dim ChildKeyNames() As DataColumn
                    ' The root level has no parent, and a level without an id cannot be a child, so
                    ' no relation is built for either.
                    If IsDBNull(ds.Tables("Rptlevel").Rows(i).Item("RptLevelId")) OrElse Trim(ds.Tables("Rptlevel").Rows(i).Item("RptLevelId")) = ParentId Then

                    ElseIf Not IsDBNull(ds.Tables("Rptlevel").Rows(i).Item("ParentLevelid")) Then
                        For j = 0 To ds.Tables("Rptlevel").Rows.Count - 1
                            ParentFound = False

                            If Not IsDBNull(ds.Tables("Rptlevel").Rows(i).Item("ParentLevelid")) Then
                                ' The parent is the first level whose id matches. With no match,
                                ' ParentFound ends False and the level gets no relation.
                                If strid(j) = Trim(ds.Tables("Rptlevel").Rows(i).Item("ParentLevelid")) Then
                                    KeyIndex = j
                                    ParentFound = True
                                    Exit For
                                End If
                            End If
                        Next
                        If ParentFound = True Then

                            ' Both lists are required. They must also name the same number of
                            ' columns, because DataRelation rejects parent and child key arrays of
                            ' different lengths.
                            If Not IsDBNull(ds.Tables("Rptlevel").Rows(i).Item("ParentKeys")) And Not IsDBNull(ds.Tables("Rptlevel").Rows(i).Item("ChildKeys")) Then

                                RelationNames(m - 1, 0) = Trim(ds.Tables("Rptlevel").Rows(i).Item("LevelHead"))

                                FindKey = My.Forms.frmMain.KeyMaker(Trim(ds.Tables("Rptlevel").Rows(i).Item("ParentKeys")))
                                ' Keycnt is read here, before the next KeyMaker call overwrites
                                ' it.
                                ReDim ParentKeyNames(Keycnt - 1)
                                For k = 0 To Keycnt - 1
                                    ' Parent columns are looked up by name in the parent level's
                                    ' table, and child columns below in the current level's table.
                                    ParentKeyNames(k) = dsdata.Tables(strid(KeyIndex)).Columns(FindKey(k))
                                Next

                                FindKey = My.Forms.frmMain.KeyMaker(Trim(ds.Tables("Rptlevel").Rows(i).Item("ChildKeys")))
                                ReDim ChildKeyNames(Keycnt - 1)
                                For k = 0 To Keycnt - 1
                                    ChildKeyNames(k) = dsdata.Tables(strid(i)).Columns(FindKey(k))
                                Next

                                RelationNames(m - 1, 1) = strid(i)
                                ' createConstraints is False, so no unique or foreign key
                                ' constraint is added and parent key values need not be unique. A
                                ' LevelHead repeated across levels makes Relations.Add throw,
                                ' which lands in the inner Catch.
                                Dim dr As New DataRelation(RelationNames(m - 1, 0), ParentKeyNames, ChildKeyNames, False)
                                dsdata.Relations.Add(dr)
                                RelationCnt = m
                                m = m + 1
                            End If
                        End If
                    End If
                Next
                dsactdata = dsdata
                Return dsactdata
            Catch ex As Exception
                ' After a failure, the relations added before it stay on dsdata, which is still
                ' returned.
                MsgBox("Relation cannot be established:" & ex.Source, MsgBoxStyle.Critical)
                dsactdata = dsdata
            End Try
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, MsgBoxStyle.OkOnly, "CreateRelations")
        End Try
        Return dsactdata
    End Function

#Region "Begin Code"

    Private Sub btn_Cancel_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Steps back one panel. From the first panel the dialog is cancelled; from the second panel
    ''' the first is restored at a fixed position and size.
    ''' </summary>
    Private Sub bbi_Cancel_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            If pnl_one.Visible = True Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            ElseIf pnl_two.Visible = True Then
                pnl_one.Visible = True
                pnl_two.Visible = False
                pnl_one.Location = New System.Drawing.Point(3, 26)
                pnl_one.Size = New System.Drawing.Size(330, 108)
                pnl_two.Location = New System.Drawing.Point(86, 78)
                pnl_two.Size = New System.Drawing.Size(207, 157)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Follows the same flow as the Excel handlers but sets the Text report type and status;
    ''' Appmode is left as it was.
    ''' </summary>
    Private Sub btn_TextView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TextView.Click
        Try
            Dim Q As String = ""
            Dim str As String = ""
            Q = "[RptType=Text]"
            str = FrmView.ReadCommandParameter(Q, "RptType")
            If str <> "" Then
                cln_Data.RptType = str
                cln_Data.AppRptType = str
            End If
            cln_Data.App_status = "Text"
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the Excel report type and status without touching Appmode, so the mode from an earlier
    ''' choice is kept.
    ''' </summary>
    Private Sub btn_View_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ExcelReader.Click
        Try
            Dim Q As String = ""
            Dim str As String = ""
            Q = "[RptType=Excel]"
            str = FrmView.ReadCommandParameter(Q, "RptType")
            If str <> "" Then
                cln_Data.RptType = str
                cln_Data.AppRptType = str
            End If
            cln_Data.App_status = "Excel"
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Mode 0 opens the connectivity dialog in its first variant and keeps mode 0. Any other mode
    ''' opens the second variant and sets mode 1.
    ''' </summary>
    Private Sub btn_database_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Database.Click
        Try
            If cln_Data.Appmode = 0 Then
                Dim FrmServerConnectivity As DataServer.Forms.FrmServerConnectivity = New DataServer.Forms.FrmServerConnectivity(0, 0)
                FrmServerConnectivity.ShowDialog()
                ' An empty RptLevel table from the connectivity dialog leaves this form open with
                ' its earlier state unchanged.
                If DataServer.Forms.FrmServerConnectivity.ds.Tables("RptLevel").Rows.Count = 0 Then
                    Exit Sub
                Else
                    ' The dialog's level description and connection string become the shared
                    ' values that GetData and CreateRelation use.
                    ds = DataServer.Forms.FrmServerConnectivity.ds
                    str_Connection = DataServer.Forms.FrmServerConnectivity.ServerConnStr.ToString
                    Dim RtName As String = Convert.ToString(DataServer.Forms.FrmServerConnectivity.ds.Tables("RptLevel").Rows(0).Item("RptName"))
                    cln_Data.Appmode = 0
                    cln_Data.App_status = "Database"
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            Else
                Dim FrmServerConnectivity As DataServer.Forms.FrmServerConnectivity = New DataServer.Forms.FrmServerConnectivity(0, 1)
                FrmServerConnectivity.ShowDialog()
                If DataServer.Forms.FrmServerConnectivity.ds.Tables("RptLevel").Rows.Count = 0 Then
                    Exit Sub
                Else
                    ds = DataServer.Forms.FrmServerConnectivity.ds
                    str_Connection = DataServer.Forms.FrmServerConnectivity.ServerConnStr.ToString
                    Dim RtName As String = Convert.ToString(DataServer.Forms.FrmServerConnectivity.ds.Tables("RptLevel").Rows(0).Item("RptName"))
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
    ''' Returns from the second panel to the first, placing it at 3,3 with a size of 349 by 124.
    ''' </summary>
    Private Sub btn_cancel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel2.Click
        Try
            pnl_one.Visible = True
            pnl_two.Visible = False
            pnl_one.Location = New System.Drawing.Point(3, 3)
            pnl_one.Size = New System.Drawing.Size(349, 124)
            pnl_two.Location = New System.Drawing.Point(86, 78)
            pnl_two.Size = New System.Drawing.Size(207, 157)
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same flow as the other report handlers with the XML type and status; Appmode is
    ''' left as it was.
    ''' </summary>
    Private Sub btn_XmlReader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_XmlReader.Click
        Try
            Dim Q As String = ""
            Dim str As String = ""
            Q = "[RptType=XML]"
            str = FrmView.ReadCommandParameter(Q, "RptType")
            If str <> "" Then
                cln_Data.RptType = str
                cln_Data.AppRptType = str
            End If
            cln_Data.App_status = "XML"
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The Cancel result tells the caller that no source was chosen.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
