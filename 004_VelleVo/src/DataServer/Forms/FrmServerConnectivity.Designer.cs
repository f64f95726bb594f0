namespace DataServer.Forms
{
    partial class FrmServerConnectivity
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.simpleButton1 = new DevExpress.XtraEditors.SimpleButton();
            this.btnExisting_Conn = new DevExpress.XtraEditors.SimpleButton();
            this.defaultLookAndFeel1 = new DevExpress.LookAndFeel.DefaultLookAndFeel(this.components);
            this.SuspendLayout();
            // 
            // simpleButton1
            // 
            this.simpleButton1.Location = new System.Drawing.Point(49, 29);
            this.simpleButton1.Name = "simpleButton1";
            this.simpleButton1.Size = new System.Drawing.Size(178, 23);
            this.simpleButton1.TabIndex = 0;
            this.simpleButton1.Text = "New Connection";
            this.simpleButton1.Click += new System.EventHandler(this.simpleButton1_Click);
            // 
            // btnExisting_Conn
            // 
            this.btnExisting_Conn.Location = new System.Drawing.Point(49, 82);
            this.btnExisting_Conn.Name = "btnExisting_Conn";
            this.btnExisting_Conn.Size = new System.Drawing.Size(178, 23);
            this.btnExisting_Conn.TabIndex = 1;
            this.btnExisting_Conn.Text = "Existing Connection";
            this.btnExisting_Conn.Click += new System.EventHandler(this.btnExisting_Conn_Click);
            // 
            // defaultLookAndFeel1
            // 
            this.defaultLookAndFeel1.LookAndFeel.SkinName = "VS2010";
            // 
            // FrmServerConnectivity
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(284, 262);
            this.Controls.Add(this.btnExisting_Conn);
            this.Controls.Add(this.simpleButton1);
            this.LookAndFeel.SkinName = "VS2010";
            this.Name = "FrmServerConnectivity";
            this.ShowIcon = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Server Connection";
            this.Load += new System.EventHandler(this.FrmServerConnectivity_Load);
            this.ResumeLayout(false);
        }

        private DevExpress.XtraEditors.SimpleButton simpleButton1;
        private DevExpress.XtraEditors.SimpleButton btnExisting_Conn;
        private DevExpress.LookAndFeel.DefaultLookAndFeel defaultLookAndFeel1;
    }
}
