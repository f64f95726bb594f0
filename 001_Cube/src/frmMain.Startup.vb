' Sets up the main pivot form: the constructor applies the DevExpress skin, reads RptType and
' AppMode from the process command line, builds the designer components and then calls LoadForm.
' When AppMode is 2, the Load handler opens a stored report. It then replays the settings kept in
' the shared dsRpt "RptColumn" table onto the pivot grid: the multiple-total field list, summary
' types, summary variations, date interval grouping and sort-by-summary choices. Most replays
' select combo items and then call the same click handlers the form's buttons use, so those
' handlers see the current combo selections.
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars
Imports DevExpress.XtraPivotGrid


Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declare"
    Private Parastr As String = ""
    ''' <summary>
    ''' Shared, so every frmMain instance and any code using frmMain.dsRpt see one DataSet. Load
    ''' reads its "RptColumn" table when AppMode is 2; if that table is missing, Tables("RptColumn")
    ''' returns Nothing and the first Select call fails.
    ''' </summary>
    Public Shared dsRpt As New DataSet
    Private progress As New DevExpress.XtraEditors.ProgressBarControl
    Private isImage As Boolean = False
    Private Str_CR As String = ""
    Private str_CSET As String = ""
    Private dsleveldata As New DataSet
    Private dsColdata As New DataSet
    Private showCustomization As Boolean = False
    Private str_FldPer As String = ""
    Private Int_formulaCount As Integer = 0
#End Region
#Region "Initial Setup"
    Private Separator As String = ","
    ''' <summary>
    ''' Order matters: skins are registered before any control exists, and the command-line values
    ''' are stored before InitializeComponent and LoadForm run, so both see the requested RptType
    ''' and AppMode.
    ''' </summary>
    Public Sub New()
        InitSkins()
        ReadEXECommand()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        LoadForm()
    End Sub
    ''' <summary>
    ''' Turns on skinned form borders, registers the bonus skin set and makes VS2010 the default
    ''' style for every control that follows UserLookAndFeel.Default.
    ''' </summary>
    Public Sub InitSkins()
        SkinManager.EnableFormSkins()
        DevExpress.UserSkins.BonusSkins.Register()
        UserLookAndFeel.Default.SetSkinStyle("VS2010")
    End Sub
    Public Sub ReadEXECommand()
        Dim sTag As String = ""
        Dim sCommand As String = ""
        ' Command() returns all arguments as one string, with parameters written as bracketed
        ' tokens such as [RptType=Cube][AppMode=2]. An absent or empty token leaves the current
        ' RptType, AppRptType and AppMode values untouched.
        sCommand = Command()
        sTag = ReadCommandParameter(sCommand, "RptType")
        If sTag <> "" Then
            ' RptType and AppRptType always receive the same value here.
            RptType = sTag
            AppRptType = sTag
        End If
        sTag = ReadCommandParameter(sCommand, "AppMode")
        If sTag <> "" Then
            ' Load later compares AppMode with 2, so a tag of "2" switches on report replay.
            AppMode = sTag
        End If
    End Sub
    ''' <summary>
    ''' Returns the trimmed text between "[Name=" and the next "]", or an empty string when the key
    ''' is absent. The key match ignores case but the value keeps its own case, and only the first
    ''' occurrence of a key is read. Example: with "[AppMode=2] [RptType=Cube]" and sSearch
    ''' "RptType", the search finds "[RPTTYPE=", cuts to "Cube]" and returns "Cube". If no closing
    ''' bracket follows, the rest of the command line is taken as the value.
    ''' </summary>
    Private Function ReadCommandParameter(ByVal sCommand As String, ByVal sSearch As String) As String
        Dim iPosition As Integer
        Dim sResult As String = ""

        sSearch = UCase("[" & sSearch & "=")
        With sCommand
            iPosition = InStr(UCase(sCommand), sSearch)
            If iPosition > 0 Then
                ' InStr is 1-based, so adding the key length points at the first character of the
                ' value.
                iPosition = iPosition + Len(sSearch)
                sCommand = Mid(sCommand, iPosition, Len(sCommand) - iPosition + 1)
                iPosition = InStr(sCommand, "]")
                If iPosition > 0 Then
                    sCommand = Strings.Left(sCommand, iPosition - 1)
                End If
                ' An "App.Path" token is replaced by Application.StartupPath plus the text
                ' after it; any text before the token is dropped, so "[Path=App.Path\r.xml]" gives
                ' StartupPath & "\r.xml".
                iPosition = InStr(UCase(sCommand), UCase("App.Path"))
                If iPosition > 0 Then
                    iPosition = iPosition + Len("App.Path")
                    sCommand = Application.StartupPath & Mid(sCommand, iPosition, Len(sCommand) - iPosition + 1)
                End If
                sResult = Trim(sCommand)
            End If
        End With

        Return sResult
    End Function
#End Region
    ''' <summary>
    ''' Nothing runs here unless AppMode is 2. The replay loops run after Open_Report,
    ''' SetStyleConditions, ShowStyleInfo and Set_FormulaColumn, and read dsRpt's "RptColumn" table
    ''' and the combo lists as they stand once those calls return.
    ''' </summary>
    Private Sub FrmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If AppMode = 2 Then
            Open_Report()
            SetStyleConditions()
            ShowStyleInfo()
            Set_FormulaColumn()
        End If

        If AppMode = 2 Then
            cboFieldMultipalTotal.Properties.Items.Clear()
            Dim rowField As PivotGridField
            ' Each row-area column not marked MultipleTotal becomes a combo item whose value is a
            ' new PivotGridField for that column. Each Select call re-runs the filter, so the
            ' table must not change inside the loop. SelectedIndex is reset to 0 on every pass,
            ' which leaves the first item chosen; with no matching rows the combo stays empty.
            For i = 0 To dsRpt.Tables("RptColumn").Select("PivotArea= 1 and MultipleTotal= false").Length - 1
                rowField = New PivotGridField
                rowField.Caption = dsRpt.Tables("RptColumn").Select("PivotArea= 1 and MultipleTotal= false")(i).Item("Colcaption")
                rowField.FieldName = dsRpt.Tables("RptColumn").Select("PivotArea= 1 and MultipleTotal= false")(i).Item("FieldName")
                rowField.Name = "field" + dsRpt.Tables("RptColumn").Select("PivotArea= 1 and MultipleTotal= false")(i).Item("FieldName")
                ' Int32.Parse fails when the stored PivotAreaIndex is empty or not a number, which
                ' stops the whole Load replay.
                rowField.AreaIndex = int32.Parse(dsRpt.Tables("RptColumn").Select("PivotArea= 1 and MultipleTotal= false")(i).Item("PivotAreaIndex"))
                rowField.Area = PivotArea.RowArea
                rowField.Tag = dsRpt.Tables("RptColumn").Select("PivotArea= 1 and MultipleTotal= false")(i).Item("ColumnType")
                cboFieldMultipalTotal.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(rowField.Caption.ToString, rowField, -1))
                cboFieldMultipalTotal.SelectedIndex = 0
            Next
            ' For each data-area column with a stored summary type, cboField is stepped item by
            ' item until its text equals the column caption. That item stays selected,
            ' cboSummaryType is set from the stored name, and btnSubmit_Click applies the pair.
            ' Exit For ends only the cboField scan, so the next stored column starts again from
            ' item 0.
            For j = 0 To dsRpt.Tables("RptColumn").Select("PivotArea = 4 and SummaryType <> '-1' ").Length - 1
                For jj = 0 To cboField.Properties.Items.Count - 1
                    cboField.SelectedIndex = jj
                    If cboField.Properties.Items(jj).ToString = dsRpt.Tables("RptColumn").Select("PivotArea  = 4 and SummaryType <> '-1' ")(j).Item("Colcaption").ToString Then
                        ' The mapping assumes cboSummaryType lists Count, Sum, Min, Max, Average,
                        ' StdDev, StdDevp, Var, Varp and Default at indexes 0 to 9. An unknown
                        ' name keeps the previous index, and the submit still runs.
                        If dsRpt.Tables("RptColumn").Select("PivotArea  = 4 and SummaryType <> '-1' ")(j).Item("SummaryType").ToString = "Count" Then
                            cboSummaryType.SelectedIndex = 0
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea  = 4 and SummaryType <> '-1' ")(j).Item("SummaryType").ToString = "Sum" Then
                            cboSummaryType.SelectedIndex = 1
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea  = 4 and SummaryType <> '-1' ")(j).Item("SummaryType").ToString = "Min" Then
                            cboSummaryType.SelectedIndex = 2
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea  = 4 and SummaryType <> '-1' ")(j).Item("SummaryType").ToString = "Max" Then
                            cboSummaryType.SelectedIndex = 3
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea  = 4 and SummaryType <> '-1' ")(j).Item("SummaryType").ToString = "Average" Then
                            cboSummaryType.SelectedIndex = 4
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea  = 4 and SummaryType <> '-1' ")(j).Item("SummaryType").ToString = "StdDev" Then
                            cboSummaryType.SelectedIndex = 5
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea  = 4 and SummaryType <> '-1' ")(j).Item("SummaryType").ToString = "StdDevp" Then
                            cboSummaryType.SelectedIndex = 6
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea  = 4 and SummaryType <> '-1' ")(j).Item("SummaryType").ToString = "Var" Then
                            cboSummaryType.SelectedIndex = 7
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea  = 4 and SummaryType <> '-1' ")(j).Item("SummaryType").ToString = "Varp" Then
                            cboSummaryType.SelectedIndex = 8
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea  = 4 and SummaryType <> '-1' ")(j).Item("SummaryType").ToString = "Default" Then
                            cboSummaryType.SelectedIndex = 9
                        End If
                        btnSubmit_Click(btnSubmit, New System.EventArgs)
                        Exit For
                    End If
                Next
            Next
            ' Each column with a stored variation gets a fresh data-area field. Before it is
            ' added, the first existing non-default field whose FieldName or Name equals the new
            ' FieldName is removed, so replaying does not stack duplicate variation fields.
            For j = 0 To dsRpt.Tables("RptColumn").Select("PivotArea = 4 and SummaryVariation <> '0' ").Length - 1
                Dim p As PivotGridField = New PivotGridField
                p.Caption = dsRpt.Tables("RptColumn").Select("PivotArea = 4 and SummaryVariation <> '0' ")(j).Item("Colcaption")
                p.FieldName = dsRpt.Tables("RptColumn").Select("PivotArea = 4 and SummaryVariation <> '0' ")(j).Item("FieldName")
                p.Name = "field" + dsRpt.Tables("RptColumn").Select("PivotArea = 4 and SummaryVariation <> '0' ")(j).Item("FieldName")
                p.AreaIndex = Int32.Parse(dsRpt.Tables("RptColumn").Select("PivotArea = 4 and SummaryVariation <> '0' ")(j).Item("PivotAreaIndex"))
                p.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea
                p.Tag = dsRpt.Tables("RptColumn").Select("PivotArea = 4 and SummaryVariation <> '0' ")(j).Item("ColumnType")
                ' RemoveAt is always followed by Exit For, so the loop never indexes past the
                ' shortened collection.
                For i = 0 To PivotGridControl1.Fields.Count - 1
                    If PivotGridControl1.Fields(i).SummaryDisplayType <> DevExpress.Data.PivotGrid.PivotSummaryDisplayType.Default Then
                        If PivotGridControl1.Fields(i).FieldName = p.FieldName Then
                            PivotGridControl1.Fields.RemoveAt(i)
                            Exit For
                        ElseIf PivotGridControl1.Fields(i).Name = p.FieldName Then
                            PivotGridControl1.Fields.RemoveAt(i)
                            Exit For
                        End If
                    End If
                Next
                p.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(1, Byte))
                p.Appearance.Header.Options.UseFont = True
                p.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea
                p.Tag = "N"
                p.AreaIndex = Int32.Parse(dsRpt.Tables("RptColumn").Select("PivotArea = 4 and SummaryVariation <> '0' ")(j).Item("PivotAreaIndex"))
                If dsRpt.Tables("RptColumn").Select("PivotArea = 4 and SummaryVariation <> '0' ")(j).Item("SummaryVariation") = 1 Then
                End If
                p.FieldName = p.FieldName
                p.Name = p.Name
                ' The caption is cut at its first "(" to drop an earlier suffix. Example:
                ' "Amount(Sum)" with SummaryVariation 2 gives sCaption "Amount", and the enum name
                ' formatted below makes the caption "(Amount)PercentVariation Variation".
                Dim index As Integer = p.Caption.IndexOf("(")
                Dim sCaption As String
                If index < 0 Then
                    sCaption = p.Caption
                Else
                    sCaption = Strings.Left(p.Caption, index)
                End If
                ' Stored code 1 means absolute variation and 2 means percent variation. Any other
                ' code leaves Default, and the test below then skips adding the field.
                If dsRpt.Tables("RptColumn").Select("PivotArea = 4 and SummaryVariation <> '0' ")(j).Item("SummaryVariation") = 0 Then
                    p.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.Default
                ElseIf dsRpt.Tables("RptColumn").Select("PivotArea = 4 and SummaryVariation <> '0' ")(j).Item("SummaryVariation") = 1 Then
                    p.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.AbsoluteVariation
                ElseIf dsRpt.Tables("RptColumn").Select("PivotArea = 4 and SummaryVariation <> '0' ")(j).Item("SummaryVariation") = 2 Then
                    p.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentVariation
                End If

                p.Caption = "(" & sCaption & ")" + String.Format("{0} Variation", p.SummaryDisplayType)

                If p.SummaryDisplayType <> DevExpress.Data.PivotGrid.PivotSummaryDisplayType.Default Then
                    PivotGridControl1.Fields.Add(p)
                End If
            Next

            ' Column-area date fields with stored interval grouping are replayed; stored names
            ' must match exactly.
            For j = 0 To dsRpt.Tables("RptColumn").Select("PivotArea = 2 and IntervalGrouping <> '0' ").Length - 1
                ' Every matching cboDateField item triggers btnIntervalGrouping_Click, with no
                ' early exit. cboDateField's own selection is not changed by this loop.
                For cboitem = 0 To cboDateField.Properties.Items.Count - 1
                    If cboDateField.Properties.Items(cboitem).ToString = dsRpt.Tables("RptColumn").Select("PivotArea = 2 and IntervalGrouping <> '0' ")(j).Item("Colcaption").ToString Then
                        ' Interval names map to cboGroupinterval indexes 0 to 8 in this order:
                        ' Date, DateDay, DateDayOfWeek, DateDayOfYear, DateWeekOfMonth,
                        ' DateWeekOfYear, DateMonth, DateQuarter, DateYear. An unknown name keeps
                        ' the previous index.
                        If dsRpt.Tables("RptColumn").Select("PivotArea = 2 and IntervalGrouping <> '0' ")(j).Item("IntervalGrouping").ToString = "Date" Then
                            cboGroupinterval.SelectedIndex = 0
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea = 2 and IntervalGrouping <> '0' ")(j).Item("IntervalGrouping").ToString = "DateDay" Then
                            cboGroupinterval.SelectedIndex = 1
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea = 2 and IntervalGrouping <> '0' ")(j).Item("IntervalGrouping").ToString = "DateDayOfWeek" Then
                            cboGroupinterval.SelectedIndex = 2
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea = 2 and IntervalGrouping <> '0' ")(j).Item("IntervalGrouping").ToString = "DateDayOfYear" Then
                            cboGroupinterval.SelectedIndex = 3
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea = 2 and IntervalGrouping <> '0' ")(j).Item("IntervalGrouping").ToString = "DateWeekOfMonth" Then
                            cboGroupinterval.SelectedIndex = 4
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea = 2 and IntervalGrouping <> '0' ")(j).Item("IntervalGrouping").ToString = "DateWeekOfYear" Then
                            cboGroupinterval.SelectedIndex = 5
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea = 2 and IntervalGrouping <> '0' ")(j).Item("IntervalGrouping").ToString = "DateMonth" Then
                            cboGroupinterval.SelectedIndex = 6
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea = 2 and IntervalGrouping <> '0' ")(j).Item("IntervalGrouping").ToString = "DateQuarter" Then
                            cboGroupinterval.SelectedIndex = 7
                        ElseIf dsRpt.Tables("RptColumn").Select("PivotArea = 2 and IntervalGrouping <> '0' ")(j).Item("IntervalGrouping").ToString = "DateYear" Then
                            cboGroupinterval.SelectedIndex = 8
                        End If
                        btnIntervalGrouping_Click(btnIntervalGrouping, New System.EventArgs)
                    End If
                Next
            Next
            ' For row-area columns with a stored sort-by-summary target, every cboFieldSortFor
            ' item is selected in turn. On a caption match, cboFieldSortBy is stepped until its
            ' text equals the stored target, and btnSortbySummary_Click runs with both items
            ' selected. The outer scan never stops early, so cboFieldSortFor ends on its last
            ' item.
            For j = 0 To dsRpt.Tables("RptColumn").Select("PivotArea = 1 and Sort_By_Summary <> '' ").Length - 1
                For cboitem = 0 To cboFieldSortFor.Properties.Items.Count - 1
                    cboFieldSortFor.SelectedIndex = cboitem
                    If cboFieldSortFor.Properties.Items(cboitem).ToString = dsRpt.Tables("RptColumn").Select("PivotArea = 1 and Sort_By_Summary <> '' ")(j).Item("Colcaption").ToString Then
                        For cboit = 0 To cboFieldSortBy.Properties.Items.Count - 1
                            cboFieldSortBy.SelectedIndex = cboit
                            If cboFieldSortBy.Properties.Items(cboit).ToString = dsRpt.Tables("RptColumn").Select("PivotArea = 1 and Sort_By_Summary <> '' ")(j).Item("Sort_By_Summary").ToString Then
                                btnSortbySummary_Click(btnSortbySummary, New System.EventArgs)
                                Exit For
                            End If
                        Next
                    End If
                Next
            Next
        End If
    End Sub
#Region "PivotGrid"
    Private Sub InitDemo()

    End Sub

#End Region
    ''' <summary>
    ''' Scans every bar item and keeps in ii the last one whose Description equals the bar manager's
    ''' current paint style name, or Nothing when none matches.
    ''' </summary>
    Private Sub Ips_Init()

        Dim ii As BarItem = Nothing
        For i As Integer = 0 To BarManager1.Items.Count - 1
            If BarManager1.Items(i).Description = BarManager1.GetController().PaintStyleName Then ii = BarManager1.Items(i)
        Next

    End Sub

End Class
