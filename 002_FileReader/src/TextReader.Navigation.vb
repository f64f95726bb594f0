' Drives the opening steps of a multi-panel import wizard on a skinned form. Loading sets up the
' panels and shows the first panel of the delimiter navigation list. Outside application mode 0,
' it also asks for an XML settings file whose file-details rows fill the file list. The Back
' button undoes what the current panel put into the preview grid, then steps to the previous node.
' Cancel closes the form with a Cancel result, and read-only properties hand the generated table,
' selected file names and loaded settings to the caller.
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports Maia.TextEditor
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Design

Imports DevExpress.XtraEditors.TextEdit
Imports DevExpress.XtraEditors.ButtonEdit
Imports DevExpress.XtraEditors.BaseListBoxControl
Imports DevExpress.XtraEditors.DataNavigator
Imports DevExpress.XtraEditors.TrackBar
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.PopupControl
Imports System.IO
Imports System.ComponentModel


Partial Public Class TextReader
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Ordered panels for the delimited path; the Load handler starts the wizard on its first node.
    ''' </summary>
    Private navListforDelimiter As LinkedList(Of DevExpress.XtraEditors.PanelControl) = New LinkedList(Of DevExpress.XtraEditors.PanelControl)()
    ''' <summary>
    ''' Second ordered panel list, kept apart from the delimiter list; Load never starts from it.
    ''' </summary>
    Private navListforFixed As LinkedList(Of DevExpress.XtraEditors.PanelControl) = New LinkedList(Of DevExpress.XtraEditors.PanelControl)()
    Dim CurrentColumn As Integer = -1
    Private fileNames As String = ""
    Dim index As Integer = 0
    Dim ind As Integer = 0
    ''' <summary>
    ''' Settings read from XML. Load replaces it with a fresh DataSet each time, and Ddetails
    ''' exposes it.
    ''' </summary>
    Private ds_details As New DataSet
    Dim opnFile_name As String = ""
    Private int_count As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    Public ReadOnly Property GeneratedTable() As DataTable
        Get
            Return mGeneratedTable
        End Get
    End Property
    ''' <summary>
    ''' Returns an empty string unless fileNames has been assigned.
    ''' </summary>
    Public ReadOnly Property SelectedFiles() As String
        Get
            Return fileNames
        End Get
    End Property
    Public ReadOnly Property Ddetails() As DataSet
        Get
            Return ds_details
        End Get
    End Property

    Private Sub TextReader_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub TextReader_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            DevExpress.Skins.SkinManager.EnableFormSkins()
            DevExpress.UserSkins.BonusSkins.Register()
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle("VS2010")
            InitializeList()
            InitializePanel()
            SetTextEditor()
            SetPanels(navListforDelimiter.First)
            ' Makes the column-name text box a child of the preview grid, so it is positioned and
            ' drawn within the grid.
            dgv_DataPreview.Controls.Add(txt_ColumnName)

            ' Finish starts disabled; Back from the last panel disables it again.
            btn_Finish.Enabled = False
            If ClsConstant.AppMode = 0 Then
                ds_details = New DataSet
            Else

                ds_details = New DataSet
                opn = New OpenFileDialog()
                opn.Filter = "XML Files(*.XML)|*.xml"

                opn.ShowDialog()
                opnFile_name = opn.FileName.ToString
                ' If the dialog is cancelled, FileName is empty and nothing is read. The DataSet
                ' then has no tables, so the "not proper" message is shown.
                If opnFile_name <> "" Then
                    ds_details.ReadXml(opnFile_name)
                End If
                If ds_details.Tables.Count <> 0 Then
                    If ds_details.Tables.Contains("FileDetails") = True Then
                        For ind As Integer = 0 To ds_details.Tables("fileDetails").Rows.Count - 1

                            ' The source path is taken from the third column of the file details
                            ' table in the loaded settings.
                            ClsConstant.FilePath = Convert.ToString(ds_details.Tables("FileDetails").Rows(ind).Item(2))
                            ' Paths that exist go to the file list; missing ones are collected in
                            ' the warning label instead.
                            If My.Computer.FileSystem.FileExists(ClsConstant.FilePath) = True Then
                                lst_Files.Items.Add(ClsConstant.FilePath)
                            Else
                                LabelControl7.Visible = True
                                ' While the label still holds its designer text, this is the first
                                ' missing file, so the text is replaced. Each later missing path
                                ' is appended on a new line.
                                If LabelControl7.Text = "LabelControl7" Then
                                    LabelControl7.Text = "File(s) Not found = " & Convert.ToString(ClsConstant.FilePath) & " ; "
                                Else
                                    LabelControl7.Text = LabelControl7.Text.ToString() & System.Environment.NewLine & Convert.ToString(ClsConstant.FilePath) & " ; "
                                End If
                            End If
                        Next
                    End If

                    ' The count and current selection are shown only when at least one listed path
                    ' exists on disk.
                    If lst_Files.ItemCount <> 0 Then
                        lbl_Count.Visible = True
                        lbl_SelectedFile.Visible = True
                        lbl_Count.Text = "No of Files Selected : " & lst_Files.ItemCount
                        lbl_SelectedFile.Text = "Selected File : " & lst_Files.SelectedItem.ToString
                    End If
                Else
                    MsgBox("Selected XML file is not proper.")
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Try
            ' Setting DialogResult before closing lets the code that opened the form see Cancel.
            DialogResult = DialogResult.Cancel
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Back_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Back.Click
        Try
            ep.Clear()
            ' Branches on the panel being left and undoes what that panel showed before moving
            ' back.
            Select Case navListNode.Value.Name
                Case pnlTwo.Name
                    dgv_DataPreview.Visible = False
                    grp_Datapreview.Visible = False
                Case pnlThreeA.Name
                    dgv_DataPreview.Visible = False
                    ' Clearing the columns, rows and data source empties the preview, so no stale
                    ' data remains when this step is entered again.
                    dgv_DataPreview.ColumnCount = 0
                    dgv_DataPreview.RowCount = 0
                    dgv_DataPreview.DataSource = Nothing

                Case pnlThreeB.Name
                    dgv_DataPreview.Visible = False
                    dgv_DataPreview.ColumnCount = 0
                    dgv_DataPreview.RowCount = 0
                    dgv_DataPreview.DataSource = Nothing
                Case pnlfour.Name
                    ' Leaving the last panel turns Finish off, matching its state on every earlier
                    ' panel.
                    btn_Finish.Enabled = False
            End Select
            SetPanels(navListNode.Previous)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Text Reader", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
