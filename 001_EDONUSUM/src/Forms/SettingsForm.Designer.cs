namespace E_DONUSUM.Forms
{
    partial class SettingsForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SettingsForm));
            this.xtraTabControl1 = new DevExpress.XtraTab.XtraTabControl();
            this.xtraTabPageFisSablonlari = new DevExpress.XtraTab.XtraTabPage();
            this.pgcFisSablonlari = new DevExpress.XtraVerticalGrid.PropertyGridControl();
            this.xtraTabPageParameters = new DevExpress.XtraTab.XtraTabPage();
            this.cbVarsayilanModul = new DevExpress.XtraEditors.ImageComboBoxEdit();
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.ceFaturaKopyalamaSadeceHizmetSatirlari = new DevExpress.XtraEditors.CheckEdit();
            this.CariFişSablonları = new DevExpress.XtraTab.XtraTabPage();
            this.pgcCariFisSablonlari = new DevExpress.XtraVerticalGrid.PropertyGridControl();
            this.btnOk = new DevExpress.XtraEditors.SimpleButton();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            ((System.ComponentModel.ISupportInitialize)(this.xtraTabControl1)).BeginInit();
            this.xtraTabControl1.SuspendLayout();
            this.xtraTabPageFisSablonlari.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pgcFisSablonlari)).BeginInit();
            this.xtraTabPageParameters.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cbVarsayilanModul.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ceFaturaKopyalamaSadeceHizmetSatirlari.Properties)).BeginInit();
            this.CariFişSablonları.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pgcCariFisSablonlari)).BeginInit();
            this.SuspendLayout();
            // 
            // xtraTabControl1
            // 
            this.xtraTabControl1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.xtraTabControl1.Location = new System.Drawing.Point(4, 4);
            this.xtraTabControl1.Name = "xtraTabControl1";
            this.xtraTabControl1.SelectedTabPage = this.xtraTabPageFisSablonlari;
            this.xtraTabControl1.Size = new System.Drawing.Size(477, 352);
            this.xtraTabControl1.TabIndex = 0;
            this.xtraTabControl1.TabPages.AddRange(new DevExpress.XtraTab.XtraTabPage[] {
            this.xtraTabPageFisSablonlari,
            this.xtraTabPageParameters,
            this.CariFişSablonları});
            // 
            // xtraTabPageFisSablonlari
            // 
            this.xtraTabPageFisSablonlari.Controls.Add(this.pgcFisSablonlari);
            this.xtraTabPageFisSablonlari.Name = "xtraTabPageFisSablonlari";
            this.xtraTabPageFisSablonlari.Size = new System.Drawing.Size(471, 324);
            this.xtraTabPageFisSablonlari.Text = "Fiş Şablonları";
            // 
            // pgcFisSablonlari
            // 
            this.pgcFisSablonlari.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pgcFisSablonlari.Location = new System.Drawing.Point(0, 0);
            this.pgcFisSablonlari.Name = "pgcFisSablonlari";
            this.pgcFisSablonlari.Size = new System.Drawing.Size(471, 324);
            this.pgcFisSablonlari.TabIndex = 0;
            // 
            // xtraTabPageParameters
            // 
            this.xtraTabPageParameters.Controls.Add(this.cbVarsayilanModul);
            this.xtraTabPageParameters.Controls.Add(this.labelControl1);
            this.xtraTabPageParameters.Controls.Add(this.ceFaturaKopyalamaSadeceHizmetSatirlari);
            this.xtraTabPageParameters.Name = "xtraTabPageParameters";
            this.xtraTabPageParameters.Size = new System.Drawing.Size(471, 324);
            this.xtraTabPageParameters.Text = "Parametreler";
            // 
            // cbVarsayilanModul
            // 
            this.cbVarsayilanModul.Location = new System.Drawing.Point(108, 18);
            this.cbVarsayilanModul.Name = "cbVarsayilanModul";
            this.cbVarsayilanModul.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbVarsayilanModul.Size = new System.Drawing.Size(192, 20);
            this.cbVarsayilanModul.TabIndex = 4;
            // 
            // labelControl1
            // 
            this.labelControl1.Location = new System.Drawing.Point(18, 21);
            this.labelControl1.Name = "labelControl1";
            this.labelControl1.Size = new System.Drawing.Size(84, 13);
            this.labelControl1.TabIndex = 3;
            this.labelControl1.Text = "Varsayılan Modül:";
            // 
            // ceFaturaKopyalamaSadeceHizmetSatirlari
            // 
            this.ceFaturaKopyalamaSadeceHizmetSatirlari.Location = new System.Drawing.Point(18, 62);
            this.ceFaturaKopyalamaSadeceHizmetSatirlari.Name = "ceFaturaKopyalamaSadeceHizmetSatirlari";
            this.ceFaturaKopyalamaSadeceHizmetSatirlari.Properties.Caption = "[Fatura Kopayalama] Sadece hizmet satırlarını kopyala";
            this.ceFaturaKopyalamaSadeceHizmetSatirlari.Size = new System.Drawing.Size(422, 19);
            this.ceFaturaKopyalamaSadeceHizmetSatirlari.TabIndex = 2;
            // 
            // CariFişSablonları
            // 
            this.CariFişSablonları.Controls.Add(this.pgcCariFisSablonlari);
            this.CariFişSablonları.Name = "CariFişSablonları";
            this.CariFişSablonları.Size = new System.Drawing.Size(471, 324);
            this.CariFişSablonları.Text = "Cari Fiş Şablonları";
            // 
            // pgcCariFisSablonlari
            // 
            this.pgcCariFisSablonlari.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pgcCariFisSablonlari.Location = new System.Drawing.Point(0, 0);
            this.pgcCariFisSablonlari.Name = "pgcCariFisSablonlari";
            this.pgcCariFisSablonlari.Size = new System.Drawing.Size(471, 324);
            this.pgcCariFisSablonlari.TabIndex = 1;
            // 
            // btnOk
            // 
            this.btnOk.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnOk.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnOk.ImageOptions.Image")));
            this.btnOk.Location = new System.Drawing.Point(305, 375);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(90, 27);
            this.btnOk.TabIndex = 1;
            this.btnOk.Text = "Kaydet";
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnCancel.ImageOptions.Image")));
            this.btnCancel.Location = new System.Drawing.Point(401, 375);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(75, 27);
            this.btnCancel.TabIndex = 1;
            this.btnCancel.Text = "Kapat";
            // 
            // SettingsForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(484, 411);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOk);
            this.Controls.Add(this.xtraTabControl1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "SettingsForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Ayarlar";
            ((System.ComponentModel.ISupportInitialize)(this.xtraTabControl1)).EndInit();
            this.xtraTabControl1.ResumeLayout(false);
            this.xtraTabPageFisSablonlari.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pgcFisSablonlari)).EndInit();
            this.xtraTabPageParameters.ResumeLayout(false);
            this.xtraTabPageParameters.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cbVarsayilanModul.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ceFaturaKopyalamaSadeceHizmetSatirlari.Properties)).EndInit();
            this.CariFişSablonları.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pgcCariFisSablonlari)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion

        private DevExpress.XtraTab.XtraTabControl xtraTabControl1;
        private DevExpress.XtraTab.XtraTabPage xtraTabPageFisSablonlari;
        private DevExpress.XtraEditors.SimpleButton btnOk;
        private DevExpress.XtraEditors.SimpleButton btnCancel;
        private DevExpress.XtraVerticalGrid.PropertyGridControl pgcFisSablonlari;
        private DevExpress.XtraTab.XtraTabPage xtraTabPageParameters;
        private DevExpress.XtraEditors.CheckEdit ceFaturaKopyalamaSadeceHizmetSatirlari;
        private DevExpress.XtraEditors.LabelControl labelControl1;
        private DevExpress.XtraEditors.ImageComboBoxEdit cbVarsayilanModul;
        private DevExpress.XtraTab.XtraTabPage CariFişSablonları;
        private DevExpress.XtraVerticalGrid.PropertyGridControl pgcCariFisSablonlari;
    }
}
