<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServerConnection
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btn_NewConnection = New System.Windows.Forms.Button()
        Me.btn_ExistConnection = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btn_NewConnection
        '
        Me.btn_NewConnection.Location = New System.Drawing.Point(37, 50)
        Me.btn_NewConnection.Name = "btn_NewConnection"
        Me.btn_NewConnection.Size = New System.Drawing.Size(199, 23)
        Me.btn_NewConnection.TabIndex = 0
        Me.btn_NewConnection.Text = "New Connection"
        Me.btn_NewConnection.UseVisualStyleBackColor = True
        '
        'btn_ExistConnection
        '
        Me.btn_ExistConnection.Location = New System.Drawing.Point(37, 90)
        Me.btn_ExistConnection.Name = "btn_ExistConnection"
        Me.btn_ExistConnection.Size = New System.Drawing.Size(199, 23)
        Me.btn_ExistConnection.TabIndex = 1
        Me.btn_ExistConnection.Text = "Existing Connection"
        Me.btn_ExistConnection.UseVisualStyleBackColor = True
        '
        'frmServerConnection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Controls.Add(Me.btn_ExistConnection)
        Me.Controls.Add(Me.btn_NewConnection)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmServerConnection"
        Me.Text = "Server Connection"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_NewConnection As System.Windows.Forms.Button
    Friend WithEvents btn_ExistConnection As System.Windows.Forms.Button
End Class
