' Sets up the report viewer form from the report definition held in dsRpt and the columns of
' MyGrid's view. loadForm runs only when AppRptType is non-empty. It calls TextViewer,
' DisableForViewer and SetStyleConditions, and in Appmode 2 it also applies interval grouping,
' column display formats and formula columns on the Viewer table. setGrid rebuilds the field
' pickers from the main view's columns, sorted by data type, and rebuilds the group-interval
' picker from ColumnGroupInterval. The remaining members work on grid views typed as Object, so
' their calls bind late, to build preview text and interval labels.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid

Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.XtraEditors

Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' The form caption comes from RptName in the first RptLevel row, trimmed; if that table has no
    ''' rows, Rows(0) throws and the Catch shows the message with the stack trace.
    ''' </summary>
    Private Sub setReportHeading()
        Try
            If dsRpt.Tables.Contains("RptLevel") Then
                Me.Text = Trim(dsRpt.Tables("RptLevel").Rows(0)("RptName"))

            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, 0, "setReportHeading")
        End Try

    End Sub
    ''' <summary>
    ''' Each picker's item value is the GridColumn itself, so a selected item hands back the column
    ''' rather than just its caption.
    ''' </summary>
    Sub setGrid(ByVal dtable As DataTable)

        ''REMOVE ALL EXISTING ITEMS FROM THE COMBOBOX
        cboDateField.Properties.Items.Clear()
        ' All pickers are cleared first, so repeated calls don't stack duplicate entries.
        cboAllFields.Properties.Items.Clear()
        cboStyleCondition.Properties.Items.Clear()
        cboDisplayFmtField.Properties.Items.Clear()
        cboNumberField.Properties.Items.Clear()
        cboStringField.Properties.Items.Clear()


        Dim objcol As DevExpress.XtraGrid.Columns.GridColumn

        ' The check goes by the view's runtime type name; both branches sort columns the same way
        ' and differ only in the cast to GridView or CardView.
        If Not MyGrid.MainView.GetType.Name = "CardView" Then

            For Each objcol In CType(MyGrid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns
                ' Numeric columns feed the style-condition, display-format and number pickers;
                ' DateTime columns feed the date and display-format pickers; strings feed the
                ' string picker; every column feeds the all-fields picker.
                If objcol.ColumnType.FullName = "System.Decimal" Or objcol.ColumnType.FullName = "System.Int" Or _
                objcol.ColumnType.FullName = "System.Int32" Or objcol.ColumnType.FullName = "System.Double" Or objcol.ColumnType.FullName = "System.Single" Or objcol.ColumnType.FullName = "System.Int64" Then
                    cboStyleCondition.Properties.Items.Add(New ImageComboBoxItem(objcol.ToString, objcol, -1))
                    cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(objcol.ToString, objcol, -1))
                    cboNumberField.Properties.Items.Add(New ImageComboBoxItem(objcol.ToString, objcol, -1))
                End If
                If objcol.ColumnType.FullName = "System.DateTime" Then
                    cboDateField.Properties.Items.Add(New ImageComboBoxItem(objcol.ToString, objcol, -1))
                    cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(objcol.ToString, objcol, -1))
                End If

                If objcol.ColumnType.FullName = "System.String" Then
                    cboStringField.Properties.Items.Add(New ImageComboBoxItem(objcol.ToString, objcol, -1))
                End If
                cboAllFields.Properties.Items.Add(New ImageComboBoxItem(objcol.ToString, objcol, -1))
            Next
        ElseIf MyGrid.MainView.GetType.Name = "CardView" Then
            For Each objcol In CType(MyGrid.MainView, DevExpress.XtraGrid.Views.Card.CardView).Columns
                If objcol.ColumnType.FullName = "System.Decimal" Or objcol.ColumnType.FullName = "System.Int" Or _
                objcol.ColumnType.FullName = "System.Int32" Or objcol.ColumnType.FullName = "System.Double" Or objcol.ColumnType.FullName = "System.Single" Or objcol.ColumnType.FullName = "System.Int64" Then
                    cboStyleCondition.Properties.Items.Add(New ImageComboBoxItem(objcol.ToString, objcol, -1))
                    cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(objcol.ToString, objcol, -1))
                    cboNumberField.Properties.Items.Add(New ImageComboBoxItem(objcol.ToString, objcol, -1))
                End If
                If objcol.ColumnType.FullName = "System.DateTime" Then
                    cboDateField.Properties.Items.Add(New ImageComboBoxItem(objcol.ToString, objcol, -1))
                    cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(objcol.ToString, objcol, -1))
                End If
                If objcol.ColumnType.FullName = "System.String" Then
                    cboStringField.Properties.Items.Add(New ImageComboBoxItem(objcol.ToString, objcol, -1))
                End If
                cboAllFields.Properties.Items.Add(New ImageComboBoxItem(objcol.ToString, objcol, -1))
            Next
        End If
        cboDateField.SelectedIndex = 0
        cboAllFields.SelectedIndex = 0

        ' The group-interval picker lists every ColumnGroupInterval value in enum order, with the
        ' enum value as item value, then a plain "Custom Interval" text entry last.
        Dim vals As Array = [Enum].GetValues(GetType(ColumnGroupInterval))

        If cboGroupinterval.Properties.Items.Count > 0 Then
            cboGroupinterval.Properties.Items.Clear()
        End If
        For Each ColInt As ColumnGroupInterval In vals

            If Not cboGroupinterval.Properties.Items.Contains(New ImageComboBoxItem(ColInt.ToString, ColInt, -1)) Then
                With cboGroupinterval.Properties
                    .Items.Add(New ImageComboBoxItem(ColInt.ToString, ColInt, -1))

                End With
            End If
        Next
        ' Added as a bare string after the loop, this entry always sits at the final index and
        ' carries no enum value.
        cboGroupinterval.Properties.Items.Add("Custom Interval")


        ' After these two assignments the selection rests on index 1, the enum's second value.
        cboGroupinterval.SelectedIndex = cboGroupinterval.Properties.Items.Count - 1
        cboGroupinterval.SelectedIndex = 1
    End Sub

    Public Sub loadForm()
        ' Convert.ToString turns Nothing into an empty string, so a Nothing or empty AppRptType
        ' both fall to the editing branch, which does nothing here.
        If Convert.ToString(AppRptType) <> "" Then

            Call TextViewer()
            Call DisableForViewer()

            If Appmode = 2 Then

                If Convert.ToString(AppRptType) <> "" Then
                    Try
                        If dsRpt.Tables.Contains("InterValGrouping") Then
                            If dsRpt.Tables("InterValGrouping").Rows.Count > 0 Then
                                SetIntervalGrouping()
                            End If
                        End If


                    Catch ex As Exception
                        MsgBox(ex.Message & ex.StackTrace, 0, "LoadForm")
                    End Try
                End If

            End If


            ''SET STYLE CONDITIONS
            Call SetStyleConditions()
            If Appmode = 2 Then
                If Convert.ToString(AppRptType) <> "" Then
                    Try
                        ' Only definition rows with a non-empty DisplayFormat are walked; the same
                        ' Select is re-run on each pass, and J indexes its result.
                        If dsRpt.Tables("ColumnDefination").Select("DisplayFormat <> ''").Length > 0 Then
                            Dim J As Integer
                            For J = 0 To (dsRpt.Tables("ColumnDefination").Select("DisplayFormat <> ''").Length - 1)
                                Dim ColType As String = ""
                                Dim drDef As DataRow = dsRpt.Tables("ColumnDefination").Select("DisplayFormat <> ''")(J)
                                ColType = Trim(drDef("ColType"))
                                ' ColumnByFieldName returns Nothing when the grid has no column
                                ' with this field name, and the next member access then throws
                                ' into the outer Catch, skipping the remaining rows.
                                Dim SelectedColumn As GridColumn = CType(MyGrid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns.ColumnByFieldName(Trim(drDef("ColName")))
                                If ColType = "System.DateTime" Then


                                    ' An existing format type is kept; only a column with
                                    ' FormatType.None gets DateTime or, for Decimal and Double,
                                    ' Numeric, so the format string below has something to apply
                                    ' to.
                                    If SelectedColumn.DisplayFormat.FormatType = FormatType.None Then
                                        SelectedColumn.DisplayFormat.FormatType = FormatType.DateTime
                                    End If


                                ElseIf ColType = "System.Decimal" Or ColType = "System.Double" Then
                                    If SelectedColumn.DisplayFormat.FormatType = FormatType.None Then
                                        SelectedColumn.DisplayFormat.FormatType = FormatType.Numeric

                                    End If

                                End If
                                ' The format string is read by position, index 6 of the definition
                                ' row, not by column name.
                                SelectedColumn.DisplayFormat.FormatString = drDef.ItemArray(6) ''Show selected Format
                            Next
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message & ex.StackTrace, 0, "LoadForm")
                    End Try
                End If
            End If


            ''ADD FORMULA COLUMNS to VIEWER DATATABLE
            If Appmode = 2 Then
                If Convert.ToString(AppRptType) <> "" Then
                    Try

                        ' Each definition row with IsFormula true becomes a computed DataColumn
                        ' whose value comes from the row's Expression, typed by resolving ColType
                        ' through Type.GetType.
                        If dsRpt.Tables("ColumnDefination").Select("IsFormula = True").Length > 0 Then
                            Dim ColCount As Integer = dsRpt.Tables("ColumnDefination").Select("IsFormula = True").Length
                            Dim J As Integer
                            For J = 0 To (dsRpt.Tables("ColumnDefination").Select("IsFormula = True").Length - 1)
                                If dsRpt.Tables.Contains("Viewer") Then
                                    Dim ColType As String = ""
                                    Dim drFormula As DataRow = dsRpt.Tables("ColumnDefination").Select("IsFormula = True")(J)
                                    ColType = Trim(drFormula("ColType"))
                                    Try
                                        ' The Contains check keeps a second load from adding the
                                        ' same formula column twice, which
                                        ' DataColumnCollection.Add would reject.
                                        If Not dsRpt.Tables("Viewer").Columns.Contains(Trim(drFormula("ColName"))) Then
                                            dsRpt.Tables("Viewer").Columns.Add(Trim(drFormula("ColName")), Type.GetType(ColType), Trim(drFormula("Expression")))
                                        End If
                                    Catch ex As Exception
                                        MsgBox(ex.Message & ex.StackTrace, 0, "LoadForm")
                                    End Try
                                    ' The grid must already hold a column with the formula's field
                                    ' name; its display text becomes the picker caption and the
                                    ' GridColumn the item value.
                                    Dim SelectedColumn As GridColumn = CType(MyGrid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns.ColumnByFieldName(Trim(drFormula("ColName")))
                                    ' When the Viewer table exists, a missing formula column is
                                    ' added to it and listed for picking, by its display text.
                                    cboFormulaList.Properties.Items.Add(New ImageComboBoxItem(SelectedColumn.ToString, SelectedColumn, -1))
                                Else
                                    Dim ColType As String = ""
                                    Dim drFormula As DataRow = dsRpt.Tables("ColumnDefination").Select("IsFormula = True")(J)
                                    ColType = Trim(drFormula("ColType"))
                                    ' A failure on one formula column is reported and the next one
                                    ' is still tried.
                                    Try
                                        If Not dsRpt.Tables("Viewer").Columns.Contains(Trim(drFormula("ColName"))) Then
                                            dsRpt.Tables("Viewer").Columns.Add(Trim(drFormula("ColName")), Type.GetType(ColType), Trim(drFormula("Expression")))
                                        End If

                                    Catch ex As Exception
                                        MsgBox(ex.Message & ex.StackTrace, 0, "LoadForm")
                                    End Try
                                End If
                            Next
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message & ex.StackTrace, 0, "LoadForm")
                    End Try
                End If
            End If

            '========= Kill all process executing with "ProgID" variable
            If Appmode = 2 Then

                ' When dsRpt has no Viewer table, every running process is scanned and the one
                ' whose Id equals ProgID is killed.
                If dsRpt.Tables.Contains("Viewer") Then
                Else

                    For Each p As Process In System.Diagnostics.Process.GetProcesses
                        If p.Id = ProgID Then p.Kill()
                    Next

                End If


            End If

        Else
            ''Editing Report
        End If

    End Sub

    ''' <summary>
    ''' Returned as Object, so callers such as the preview handler reach Columns and GetRowCellValue
    ''' through late binding.
    ''' </summary>
    Private ReadOnly Property CurrentView() As Object
        '  Get the focused view of MyGrid and assign it 
        '  to "CurrentView" Property
        Get
            Return MyGrid.FocusedView
        End Get
    End Property
    ''' <summary>
    ''' Views(0) is the grid's first view, as opposed to CurrentView, which follows whichever view
    ''' has focus.
    ''' </summary>
    Private ReadOnly Property MainView() As Object
        '  Get the MAIN VIEW  of MyGrid and assign it 
        '  to "MainView" Property
        Get
            Return MyGrid.Views(0)
        End Get
    End Property
    ''' <summary>
    ''' ColPreview pairs a caption at (i, 0) with a field name at (i, 1); fields are matched
    ''' case-insensitively, and each match adds a "caption: value" line, ending in a line break
    ''' except for the last pair.
    ''' </summary>
    Private Sub CurrentView_CalcPreviewText(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CalcPreviewTextEventArgs)

        Try

            Dim previewtText As String = ""
            Dim i As Short
            Dim a As Short
            For i = 0 To colPreCnt - 1
                For a = 0 To CurrentView.Columns.Count - 1
                    If UCase(CurrentView.Columns(a).FieldName) = UCase(ColPreview(i, 1)) Then
                        If i = colPreCnt - 1 Then
                            ' With pairs (Name, CUST) and (City, TOWN), a row holding Acme and
                            ' Paris gives "Name: Acme" and a line break, then "City: Paris" with
                            ' no trailing break.
                            previewtText = previewtText & ColPreview(i, 0) & ": " & CurrentView.GetRowCellValue(e.RowHandle, CurrentView.Columns(a)).ToString
                        Else

                            previewtText = previewtText & ColPreview(i, 0) & ": " & CurrentView.GetRowCellValue(e.RowHandle, CurrentView.Columns(a).FieldName) & vbCrLf
                        End If


                    End If
                Next

            Next
            ''SET THE PREVIEW TEXT
            e.PreviewText = previewtText

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, 0, "CurrentView_CalcPreviewText")
        End Try
    End Sub
    ''' <summary>
    ''' Handler for custom drawing of the group panel; the GroupPanelImage check has an empty body,
    ''' so no drawing is done here.
    ''' </summary>
    Private Sub CurrentView_CustomDrawGroupPanel(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs)
        ''Viewer EventS
        ''SHORTLIST DE CHAILD BUTTON
        If Not IsNothing(GroupPanelImage) = True Then
            ''THIS FUNCTIONLITY IS REMBVE -- QUERY
        End If
    End Sub
    ''' <summary>
    ''' The view is passed as Object and reached late-bound; BeginUpdate and EndUpdate bracket the
    ''' option change so the view redraws once.
    ''' </summary>
    Private Sub SetShowChildrenInGroupPanel(ByVal gridview As Object, ByVal show As Boolean)
        Try
            gridview.BeginUpdate()
            gridview.OptionsView.ShowChildrenInGroupPanel = show
            Dim i As Integer
            For i = 0 To frmMain.RelationCnt - 1
                ''THIS FUNCTIONLITY IS REMBVE -- QUERY
            Next
            gridview.EndUpdate()
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, 0, "SetShowChildrenInGroupPanel")
        End Try
    End Sub

    ''' <summary>
    ''' Values fall into buckets of width txtInterval.Text: with width 100, value 250 gives bucket 2
    ''' and the label "200 - 300" in currency format. Above bucket 100 the label is open-ended, so
    ''' value 1015 with width 10 gives "&gt;= 1010".
    ''' </summary>
    Private Function IntervalByValue(ByVal val As Object) As String
        ' CDbl throws on text that isn't a number, and nothing in this function catches it.
        Dim res As Double = Math.Floor(Convert.ToDouble(val) / CDbl(txtInterval.Text))
        Dim s As String = String.Format("{0:c} - {1:c} ", res * CDbl(txtInterval.Text), (res + 1) * CDbl(txtInterval.Text))
        If res > 100 Then s = String.Format(">= {0:c} ", res * CDbl(txtInterval.Text))
        Return s
    End Function

    ''' <summary>
    ''' Per-cell style handler with an empty body; it leaves the style the grid passes in unchanged.
    ''' </summary>
    Private Sub CurrentView_RowCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs)


    End Sub

    ''' <summary>
    ''' Custom summary handler with an empty body; it doesn't set a total value.
    ''' </summary>
    Private Sub customsummary(ByVal sender As Object, ByVal e As DevExpress.Data.CustomSummaryEventArgs)


    End Sub

End Class
