namespace E_DONUSUM.Modules.Delta.Forms
{
    partial class FormDeltaAdresSevkiyet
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

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormDeltaAdresSevkiyet));
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl3 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl4 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl5 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl6 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl7 = new DevExpress.XtraEditors.LabelControl();
            this.teKodu = new DevExpress.XtraEditors.TextEdit();
            this.teAciklamsi = new DevExpress.XtraEditors.TextEdit();
            this.teUnvan = new DevExpress.XtraEditors.TextEdit();
            this.teAdres = new DevExpress.XtraEditors.TextEdit();
            this.teIlce = new DevExpress.XtraEditors.TextEdit();
            this.tePostKodu = new DevExpress.XtraEditors.TextEdit();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.btnOk = new DevExpress.XtraEditors.SimpleButton();
            ((System.ComponentModel.ISupportInitialize)(this.teKodu.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.teAciklamsi.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.teUnvan.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.teAdres.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.teIlce.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.tePostKodu.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // labelControl1
            // 
            this.labelControl1.Appearance.Font = new System.Drawing.Font("Tahoma", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(162)));
            this.labelControl1.Appearance.Options.UseFont = true;
            this.labelControl1.Location = new System.Drawing.Point(148, 42);
            this.labelControl1.Name = "labelControl1";
            this.labelControl1.Size = new System.Drawing.Size(98, 18);
            this.labelControl1.TabIndex = 0;
            this.labelControl1.Text = "Sevkiyet Adersi";
            // 
            // labelControl2
            // 
            this.labelControl2.Location = new System.Drawing.Point(53, 99);
            this.labelControl2.Name = "labelControl2";
            this.labelControl2.Size = new System.Drawing.Size(34, 13);
            this.labelControl2.TabIndex = 1;
            this.labelControl2.Text = "Kodu : ";
            // 
            // labelControl3
            // 
            this.labelControl3.Location = new System.Drawing.Point(39, 130);
            this.labelControl3.Name = "labelControl3";
            this.labelControl3.Size = new System.Drawing.Size(48, 13);
            this.labelControl3.TabIndex = 2;
            this.labelControl3.Text = "Açıklama :";
            // 
            // labelControl4
            // 
            this.labelControl4.Location = new System.Drawing.Point(52, 194);
            this.labelControl4.Name = "labelControl4";
            this.labelControl4.Size = new System.Drawing.Size(35, 13);
            this.labelControl4.TabIndex = 3;
            this.labelControl4.Text = "Aders :";
            // 
            // labelControl5
            // 
            this.labelControl5.Location = new System.Drawing.Point(49, 161);
            this.labelControl5.Name = "labelControl5";
            this.labelControl5.Size = new System.Drawing.Size(38, 13);
            this.labelControl5.TabIndex = 4;
            this.labelControl5.Text = "Unvan :";
            // 
            // labelControl6
            // 
            this.labelControl6.Location = new System.Drawing.Point(63, 230);
            this.labelControl6.Name = "labelControl6";
            this.labelControl6.Size = new System.Drawing.Size(24, 13);
            this.labelControl6.TabIndex = 5;
            this.labelControl6.Text = "İlçe :";
            // 
            // labelControl7
            // 
            this.labelControl7.Location = new System.Drawing.Point(26, 264);
            this.labelControl7.Name = "labelControl7";
            this.labelControl7.Size = new System.Drawing.Size(61, 13);
            this.labelControl7.TabIndex = 6;
            this.labelControl7.Text = "Posta Kodu :";
            // 
            // teKodu
            // 
            this.teKodu.Location = new System.Drawing.Point(93, 96);
            this.teKodu.Name = "teKodu";
            this.teKodu.Properties.ReadOnly = true;
            this.teKodu.Size = new System.Drawing.Size(113, 20);
            this.teKodu.TabIndex = 7;
            // 
            // teAciklamsi
            // 
            this.teAciklamsi.Location = new System.Drawing.Point(93, 127);
            this.teAciklamsi.Name = "teAciklamsi";
            this.teAciklamsi.Size = new System.Drawing.Size(261, 20);
            this.teAciklamsi.TabIndex = 8;
            // 
            // teUnvan
            // 
            this.teUnvan.Location = new System.Drawing.Point(93, 161);
            this.teUnvan.Name = "teUnvan";
            this.teUnvan.Properties.ReadOnly = true;
            this.teUnvan.Size = new System.Drawing.Size(261, 20);
            this.teUnvan.TabIndex = 9;
            // 
            // teAdres
            // 
            this.teAdres.EditValue = ".";
            this.teAdres.Location = new System.Drawing.Point(93, 191);
            this.teAdres.Name = "teAdres";
            this.teAdres.Size = new System.Drawing.Size(261, 20);
            this.teAdres.TabIndex = 10;
            // 
            // teIlce
            // 
            this.teIlce.Location = new System.Drawing.Point(93, 227);
            this.teIlce.Name = "teIlce";
            this.teIlce.Size = new System.Drawing.Size(113, 20);
            this.teIlce.TabIndex = 11;
            // 
            // tePostKodu
            // 
            this.tePostKodu.EditValue = "37100";
            this.tePostKodu.Location = new System.Drawing.Point(93, 261);
            this.tePostKodu.Name = "tePostKodu";
            this.tePostKodu.Size = new System.Drawing.Size(113, 20);
            this.tePostKodu.TabIndex = 12;
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnCancel.ImageOptions.Image")));
            this.btnCancel.Location = new System.Drawing.Point(201, 332);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(85, 30);
            this.btnCancel.TabIndex = 35;
            this.btnCancel.Text = "Kapat";
            // 
            // btnOk
            // 
            this.btnOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
            this.btnOk.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnOk.ImageOptions.Image")));
            this.btnOk.Location = new System.Drawing.Point(110, 332);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(85, 30);
            this.btnOk.TabIndex = 34;
            this.btnOk.Text = "Kaydet";
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // FormDeltaAdresSevkiyet
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(380, 385);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOk);
            this.Controls.Add(this.tePostKodu);
            this.Controls.Add(this.teIlce);
            this.Controls.Add(this.teAdres);
            this.Controls.Add(this.teUnvan);
            this.Controls.Add(this.teAciklamsi);
            this.Controls.Add(this.teKodu);
            this.Controls.Add(this.labelControl7);
            this.Controls.Add(this.labelControl6);
            this.Controls.Add(this.labelControl5);
            this.Controls.Add(this.labelControl4);
            this.Controls.Add(this.labelControl3);
            this.Controls.Add(this.labelControl2);
            this.Controls.Add(this.labelControl1);
            this.Name = "FormDeltaAdresSevkiyet";
            this.Text = "FormDeltaAdresSevkiyet";
            ((System.ComponentModel.ISupportInitialize)(this.teKodu.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.teAciklamsi.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.teUnvan.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.teAdres.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.teIlce.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.tePostKodu.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private DevExpress.XtraEditors.LabelControl labelControl1;
        private DevExpress.XtraEditors.LabelControl labelControl2;
        private DevExpress.XtraEditors.LabelControl labelControl3;
        private DevExpress.XtraEditors.LabelControl labelControl4;
        private DevExpress.XtraEditors.LabelControl labelControl5;
        private DevExpress.XtraEditors.LabelControl labelControl6;
        private DevExpress.XtraEditors.LabelControl labelControl7;
        private DevExpress.XtraEditors.SimpleButton btnCancel;
        private DevExpress.XtraEditors.SimpleButton btnOk;
        public DevExpress.XtraEditors.TextEdit teKodu;
        public DevExpress.XtraEditors.TextEdit teAciklamsi;
        public DevExpress.XtraEditors.TextEdit teUnvan;
        public DevExpress.XtraEditors.TextEdit teAdres;
        public DevExpress.XtraEditors.TextEdit teIlce;
        public DevExpress.XtraEditors.TextEdit tePostKodu;
    }
}
