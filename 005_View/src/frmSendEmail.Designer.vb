<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSendEmail
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSendEmail))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.txt_subject = New DevExpress.XtraEditors.TextEdit()
        Me.txt_bcc = New DevExpress.XtraEditors.TextEdit()
        Me.txt_CC = New DevExpress.XtraEditors.TextEdit()
        Me.txt_To = New DevExpress.XtraEditors.TextEdit()
        Me.btn_Cancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Send = New DevExpress.XtraEditors.SimpleButton()
        Me.lbl_AttachmentFileName = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_Attach = New DevExpress.XtraEditors.LabelControl()
        Me.me_draft = New DevExpress.XtraEditors.MemoEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.ep = New DevExpress.XtraEditors.DXErrorProvider.DXErrorProvider(Me.components)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.txt_subject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_bcc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_CC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_To.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.me_draft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.txt_subject)
        Me.PanelControl1.Controls.Add(Me.txt_bcc)
        Me.PanelControl1.Controls.Add(Me.txt_CC)
        Me.PanelControl1.Controls.Add(Me.txt_To)
        Me.PanelControl1.Controls.Add(Me.btn_Cancel)
        Me.PanelControl1.Controls.Add(Me.btn_Send)
        Me.PanelControl1.Controls.Add(Me.lbl_AttachmentFileName)
        Me.PanelControl1.Controls.Add(Me.lbl_Attach)
        Me.PanelControl1.Controls.Add(Me.me_draft)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(521, 400)
        Me.PanelControl1.TabIndex = 1
        '
        'txt_subject
        '
        Me.txt_subject.Location = New System.Drawing.Point(79, 84)
        Me.txt_subject.Name = "txt_subject"
        Me.txt_subject.Size = New System.Drawing.Size(411, 20)
        Me.txt_subject.TabIndex = 12
        '
        'txt_bcc
        '
        Me.txt_bcc.Location = New System.Drawing.Point(79, 59)
        Me.txt_bcc.Name = "txt_bcc"
        Me.txt_bcc.Size = New System.Drawing.Size(411, 20)
        Me.txt_bcc.TabIndex = 11
        '
        'txt_CC
        '
        Me.txt_CC.Location = New System.Drawing.Point(79, 34)
        Me.txt_CC.Name = "txt_CC"
        Me.txt_CC.Size = New System.Drawing.Size(411, 20)
        Me.txt_CC.TabIndex = 10
        '
        'txt_To
        '
        Me.txt_To.Location = New System.Drawing.Point(79, 9)
        Me.txt_To.Name = "txt_To"
        Me.txt_To.Size = New System.Drawing.Size(411, 20)
        Me.txt_To.TabIndex = 9
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(434, 368)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 8
        Me.btn_Cancel.Text = "Cancel"
        '
        'btn_Send
        '
        Me.btn_Send.Location = New System.Drawing.Point(353, 368)
        Me.btn_Send.Name = "btn_Send"
        Me.btn_Send.Size = New System.Drawing.Size(75, 23)
        Me.btn_Send.TabIndex = 7
        Me.btn_Send.Text = "Send"
        '
        'lbl_AttachmentFileName
        '
        Me.lbl_AttachmentFileName.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_AttachmentFileName.Location = New System.Drawing.Point(101, 342)
        Me.lbl_AttachmentFileName.Name = "lbl_AttachmentFileName"
        Me.lbl_AttachmentFileName.Size = New System.Drawing.Size(78, 13)
        Me.lbl_AttachmentFileName.TabIndex = 6
        Me.lbl_AttachmentFileName.Text = "LabelControl6"
        Me.lbl_AttachmentFileName.Visible = False
        '
        'lbl_Attach
        '
        Me.lbl_Attach.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.lbl_Attach.Location = New System.Drawing.Point(13, 342)
        Me.lbl_Attach.Name = "lbl_Attach"
        Me.lbl_Attach.Size = New System.Drawing.Size(68, 13)
        Me.lbl_Attach.TabIndex = 5
        Me.lbl_Attach.Text = "Attachment"
        Me.lbl_Attach.Visible = False
        '
        'me_draft
        '
        Me.me_draft.Location = New System.Drawing.Point(13, 112)
        Me.me_draft.Name = "me_draft"
        Me.me_draft.Size = New System.Drawing.Size(502, 215)
        Me.me_draft.TabIndex = 4
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.LabelControl4.Location = New System.Drawing.Point(13, 88)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl4.TabIndex = 3
        Me.LabelControl4.Text = "Subject "
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.LabelControl3.Location = New System.Drawing.Point(13, 63)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(19, 13)
        Me.LabelControl3.TabIndex = 2
        Me.LabelControl3.Text = "Bcc"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.LabelControl2.Location = New System.Drawing.Point(13, 36)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(13, 13)
        Me.LabelControl2.TabIndex = 1
        Me.LabelControl2.Text = "Cc"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.LabelControl1.Location = New System.Drawing.Point(13, 13)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(17, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "To "
        '
        'ep
        '
        Me.ep.ContainerControl = Me
        '
        'frmSendEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(521, 400)
        Me.Controls.Add(Me.PanelControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSendEmail"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Send Email . . . ."
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.txt_subject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_bcc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_CC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_To.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.me_draft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txt_subject As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txt_bcc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txt_CC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txt_To As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btn_Cancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Send As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lbl_AttachmentFileName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbl_Attach As DevExpress.XtraEditors.LabelControl
    Friend WithEvents me_draft As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ep As DevExpress.XtraEditors.DXErrorProvider.DXErrorProvider
End Class
