namespace E_DONUSUM.Modules.Sunset.Forms
{
    partial class FormSunsetSettings
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            gcSQLServer = new DevExpress.XtraEditors.GroupControl();
            btnLoadDatabases = new DevExpress.XtraEditors.SimpleButton();
            cbSunsetDatabase = new DevExpress.XtraEditors.ComboBoxEdit();
            tePassword = new DevExpress.XtraEditors.TextEdit();
            teUserID = new DevExpress.XtraEditors.TextEdit();
            teDataSource = new DevExpress.XtraEditors.TextEdit();
            labelControl4 = new DevExpress.XtraEditors.LabelControl();
            lblPassword = new DevExpress.XtraEditors.LabelControl();
            lblUserID = new DevExpress.XtraEditors.LabelControl();
            lblDataSource = new DevExpress.XtraEditors.LabelControl();
            btnCancel = new DevExpress.XtraEditors.SimpleButton();
            btnOk = new DevExpress.XtraEditors.SimpleButton();
            ((System.ComponentModel.ISupportInitialize)gcSQLServer).BeginInit();
            gcSQLServer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)cbSunsetDatabase.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)tePassword.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)teUserID.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)teDataSource.Properties).BeginInit();
            SuspendLayout();
            // 
            // gcSQLServer
            // 
            gcSQLServer.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            gcSQLServer.Controls.Add(btnLoadDatabases);
            gcSQLServer.Controls.Add(cbSunsetDatabase);
            gcSQLServer.Controls.Add(tePassword);
            gcSQLServer.Controls.Add(teUserID);
            gcSQLServer.Controls.Add(teDataSource);
            gcSQLServer.Controls.Add(labelControl4);
            gcSQLServer.Controls.Add(lblPassword);
            gcSQLServer.Controls.Add(lblUserID);
            gcSQLServer.Controls.Add(lblDataSource);
            gcSQLServer.Location = new System.Drawing.Point(12, 12);
            gcSQLServer.Name = "gcSQLServer";
            gcSQLServer.Size = new System.Drawing.Size(339, 157);
            gcSQLServer.TabIndex = 3;
            gcSQLServer.Text = "SQL Server";
            // 
            // btnLoadDatabases
            // 
            btnLoadDatabases.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            btnLoadDatabases.Location = new System.Drawing.Point(283, 113);
            btnLoadDatabases.Name = "btnLoadDatabases";
            btnLoadDatabases.Size = new System.Drawing.Size(39, 23);
            btnLoadDatabases.TabIndex = 8;
            btnLoadDatabases.ToolTip = "Veritabanlarını yükle";
            btnLoadDatabases.Click += btnLoadDatabases_Click;
            // 
            // cbSunsetDatabase
            // 
            cbSunsetDatabase.Location = new System.Drawing.Point(127, 115);
            cbSunsetDatabase.Name = "cbSunsetDatabase";
            cbSunsetDatabase.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo) });
            cbSunsetDatabase.Size = new System.Drawing.Size(150, 20);
            cbSunsetDatabase.TabIndex = 7;
            // 
            // tePassword
            // 
            tePassword.Location = new System.Drawing.Point(127, 89);
            tePassword.Name = "tePassword";
            tePassword.Properties.UseSystemPasswordChar = true;
            tePassword.Size = new System.Drawing.Size(150, 20);
            tePassword.TabIndex = 5;
            // 
            // teUserID
            // 
            teUserID.Location = new System.Drawing.Point(127, 63);
            teUserID.Name = "teUserID";
            teUserID.Size = new System.Drawing.Size(150, 20);
            teUserID.TabIndex = 3;
            // 
            // teDataSource
            // 
            teDataSource.Location = new System.Drawing.Point(127, 37);
            teDataSource.Name = "teDataSource";
            teDataSource.Size = new System.Drawing.Size(150, 20);
            teDataSource.TabIndex = 1;
            // 
            // labelControl4
            // 
            labelControl4.Location = new System.Drawing.Point(21, 118);
            labelControl4.Name = "labelControl4";
            labelControl4.Size = new System.Drawing.Size(80, 13);
            labelControl4.TabIndex = 6;
            labelControl4.Text = "Sunset Veritabanı:";
            // 
            // lblPassword
            // 
            lblPassword.Location = new System.Drawing.Point(21, 92);
            lblPassword.Name = "lblPassword";
            lblPassword.Size = new System.Drawing.Size(34, 13);
            lblPassword.TabIndex = 4;
            lblPassword.Text = "Parola:";
            // 
            // lblUserID
            // 
            lblUserID.Location = new System.Drawing.Point(21, 66);
            lblUserID.Name = "lblUserID";
            lblUserID.Size = new System.Drawing.Size(59, 13);
            lblUserID.TabIndex = 2;
            lblUserID.Text = "Kullanıcı Adı:";
            // 
            // lblDataSource
            // 
            lblDataSource.Location = new System.Drawing.Point(21, 40);
            lblDataSource.Name = "lblDataSource";
            lblDataSource.Size = new System.Drawing.Size(39, 13);
            lblDataSource.TabIndex = 0;
            lblDataSource.Text = "Sunucu:";
            // 
            // btnCancel
            // 
            btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            btnCancel.Location = new System.Drawing.Point(276, 184);
            btnCancel.Name = "btnCancel";
            btnCancel.Size = new System.Drawing.Size(75, 31);
            btnCancel.TabIndex = 5;
            btnCancel.Text = "Kapat";
            // 
            // btnOk
            // 
            btnOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            btnOk.Location = new System.Drawing.Point(195, 184);
            btnOk.Name = "btnOk";
            btnOk.Size = new System.Drawing.Size(75, 31);
            btnOk.TabIndex = 4;
            btnOk.Text = "Kaydet";
            btnOk.Click += btnOk_Click;
            // 
            // FormSunsetSettings
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(363, 227);
            Controls.Add(gcSQLServer);
            Controls.Add(btnCancel);
            Controls.Add(btnOk);
            Name = "FormSunsetSettings";
            StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            Text = "Ayarlar";
            ((System.ComponentModel.ISupportInitialize)gcSQLServer).EndInit();
            gcSQLServer.ResumeLayout(false);
            gcSQLServer.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)cbSunsetDatabase.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)tePassword.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)teUserID.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)teDataSource.Properties).EndInit();
            ResumeLayout(false);
        }

        #endregion

        private DevExpress.XtraEditors.GroupControl gcSQLServer;
        private DevExpress.XtraEditors.SimpleButton btnLoadDatabases;
        private DevExpress.XtraEditors.ComboBoxEdit cbSunsetDatabase;
        private DevExpress.XtraEditors.TextEdit tePassword;
        private DevExpress.XtraEditors.TextEdit teUserID;
        private DevExpress.XtraEditors.TextEdit teDataSource;
        private DevExpress.XtraEditors.LabelControl labelControl4;
        private DevExpress.XtraEditors.LabelControl lblPassword;
        private DevExpress.XtraEditors.LabelControl lblUserID;
        private DevExpress.XtraEditors.LabelControl lblDataSource;
        private DevExpress.XtraEditors.SimpleButton btnCancel;
        private DevExpress.XtraEditors.SimpleButton btnOk;
    }
}
