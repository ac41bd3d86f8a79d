namespace E_DONUSUM.Modules.Delta.Forms
{
    partial class FormDeltaParameters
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormDeltaParameters));
            this.teFirmaVergiNo = new DevExpress.XtraEditors.TextEdit();
            this.teTasiyiciKodu = new DevExpress.XtraEditors.TextEdit();
            this.cbLogoNoButonunuGizle = new DevExpress.XtraEditors.CheckEdit();
            this.cbParametrelerButonunuGizle = new DevExpress.XtraEditors.CheckEdit();
            this.cbVeritabaniButonunuGizle = new DevExpress.XtraEditors.CheckEdit();
            this.cbMalzemeEslestirmeDelta = new DevExpress.XtraEditors.ImageComboBoxEdit();
            this.cbMalzemeEslestirmeLogo = new DevExpress.XtraEditors.ImageComboBoxEdit();
            this.cbCariEslestirmeDelta = new DevExpress.XtraEditors.ImageComboBoxEdit();
            this.cbCariEslestirmeLogo = new DevExpress.XtraEditors.ImageComboBoxEdit();
            this.labelControl6 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl4 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl3 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl5 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.btnOk = new DevExpress.XtraEditors.SimpleButton();
            this.labelControl7 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl8 = new DevExpress.XtraEditors.LabelControl();
            this.cbFirm = new DevExpress.XtraEditors.ComboBoxEdit();
            this.cbPeriod = new DevExpress.XtraEditors.ComboBoxEdit();
            this.cboxCariAktarma = new DevExpress.XtraEditors.CheckEdit();
            this.groupControl1 = new DevExpress.XtraEditors.GroupControl();
            this.teIrsaliyeAmber = new DevExpress.XtraEditors.TextEdit();
            this.labelControl10 = new DevExpress.XtraEditors.LabelControl();
            this.teIrsaliyeIsYeri = new DevExpress.XtraEditors.TextEdit();
            this.labelControl9 = new DevExpress.XtraEditors.LabelControl();
            this.groupControl2 = new DevExpress.XtraEditors.GroupControl();
            this.teCariAmber = new DevExpress.XtraEditors.TextEdit();
            this.labelControl11 = new DevExpress.XtraEditors.LabelControl();
            this.teCariIsYeri = new DevExpress.XtraEditors.TextEdit();
            this.labelControl12 = new DevExpress.XtraEditors.LabelControl();
            ((System.ComponentModel.ISupportInitialize)(this.teFirmaVergiNo.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.teTasiyiciKodu.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbLogoNoButonunuGizle.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbParametrelerButonunuGizle.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbVeritabaniButonunuGizle.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbMalzemeEslestirmeDelta.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbMalzemeEslestirmeLogo.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbCariEslestirmeDelta.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbCariEslestirmeLogo.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbFirm.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPeriod.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboxCariAktarma.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupControl1)).BeginInit();
            this.groupControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.teIrsaliyeAmber.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.teIrsaliyeIsYeri.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupControl2)).BeginInit();
            this.groupControl2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.teCariAmber.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.teCariIsYeri.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // teFirmaVergiNo
            // 
            this.teFirmaVergiNo.Location = new System.Drawing.Point(200, 147);
            this.teFirmaVergiNo.Name = "teFirmaVergiNo";
            this.teFirmaVergiNo.Properties.MaxLength = 12;
            this.teFirmaVergiNo.Size = new System.Drawing.Size(162, 20);
            this.teFirmaVergiNo.TabIndex = 28;
            // 
            // teTasiyiciKodu
            // 
            this.teTasiyiciKodu.Location = new System.Drawing.Point(200, 121);
            this.teTasiyiciKodu.Name = "teTasiyiciKodu";
            this.teTasiyiciKodu.Properties.MaxLength = 12;
            this.teTasiyiciKodu.Size = new System.Drawing.Size(162, 20);
            this.teTasiyiciKodu.TabIndex = 26;
            // 
            // cbLogoNoButonunuGizle
            // 
            this.cbLogoNoButonunuGizle.Location = new System.Drawing.Point(27, 329);
            this.cbLogoNoButonunuGizle.Name = "cbLogoNoButonunuGizle";
            this.cbLogoNoButonunuGizle.Properties.Caption = "Logo Fiş No Butonunu Gizle";
            this.cbLogoNoButonunuGizle.Size = new System.Drawing.Size(224, 19);
            this.cbLogoNoButonunuGizle.TabIndex = 31;
            // 
            // cbParametrelerButonunuGizle
            // 
            this.cbParametrelerButonunuGizle.Location = new System.Drawing.Point(27, 304);
            this.cbParametrelerButonunuGizle.Name = "cbParametrelerButonunuGizle";
            this.cbParametrelerButonunuGizle.Properties.Caption = "Parametreler Butonunu Gizle";
            this.cbParametrelerButonunuGizle.Size = new System.Drawing.Size(224, 19);
            this.cbParametrelerButonunuGizle.TabIndex = 30;
            // 
            // cbVeritabaniButonunuGizle
            // 
            this.cbVeritabaniButonunuGizle.Location = new System.Drawing.Point(27, 350);
            this.cbVeritabaniButonunuGizle.Name = "cbVeritabaniButonunuGizle";
            this.cbVeritabaniButonunuGizle.Properties.Caption = "Veritabanı Ayar Butonunu Gizle";
            this.cbVeritabaniButonunuGizle.Size = new System.Drawing.Size(224, 19);
            this.cbVeritabaniButonunuGizle.TabIndex = 29;
            // 
            // cbMalzemeEslestirmeDelta
            // 
            this.cbMalzemeEslestirmeDelta.Location = new System.Drawing.Point(200, 69);
            this.cbMalzemeEslestirmeDelta.Name = "cbMalzemeEslestirmeDelta";
            this.cbMalzemeEslestirmeDelta.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbMalzemeEslestirmeDelta.Size = new System.Drawing.Size(162, 20);
            this.cbMalzemeEslestirmeDelta.TabIndex = 22;
            // 
            // cbMalzemeEslestirmeLogo
            // 
            this.cbMalzemeEslestirmeLogo.Location = new System.Drawing.Point(200, 95);
            this.cbMalzemeEslestirmeLogo.Name = "cbMalzemeEslestirmeLogo";
            this.cbMalzemeEslestirmeLogo.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbMalzemeEslestirmeLogo.Size = new System.Drawing.Size(162, 20);
            this.cbMalzemeEslestirmeLogo.TabIndex = 24;
            // 
            // cbCariEslestirmeDelta
            // 
            this.cbCariEslestirmeDelta.Location = new System.Drawing.Point(200, 17);
            this.cbCariEslestirmeDelta.Name = "cbCariEslestirmeDelta";
            this.cbCariEslestirmeDelta.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbCariEslestirmeDelta.Size = new System.Drawing.Size(162, 20);
            this.cbCariEslestirmeDelta.TabIndex = 18;
            // 
            // cbCariEslestirmeLogo
            // 
            this.cbCariEslestirmeLogo.Location = new System.Drawing.Point(200, 43);
            this.cbCariEslestirmeLogo.Name = "cbCariEslestirmeLogo";
            this.cbCariEslestirmeLogo.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbCariEslestirmeLogo.Size = new System.Drawing.Size(162, 20);
            this.cbCariEslestirmeLogo.TabIndex = 20;
            // 
            // labelControl6
            // 
            this.labelControl6.Location = new System.Drawing.Point(121, 150);
            this.labelControl6.Name = "labelControl6";
            this.labelControl6.Size = new System.Drawing.Size(73, 13);
            this.labelControl6.TabIndex = 27;
            this.labelControl6.Text = "Firma Vergi No:";
            // 
            // labelControl4
            // 
            this.labelControl4.Location = new System.Drawing.Point(41, 72);
            this.labelControl4.Name = "labelControl4";
            this.labelControl4.Size = new System.Drawing.Size(145, 13);
            this.labelControl4.TabIndex = 21;
            this.labelControl4.Text = "Beton Eşleştirme Alanı (Delta):";
            // 
            // labelControl3
            // 
            this.labelControl3.Location = new System.Drawing.Point(129, 124);
            this.labelControl3.Name = "labelControl3";
            this.labelControl3.Size = new System.Drawing.Size(65, 13);
            this.labelControl3.TabIndex = 25;
            this.labelControl3.Text = "Taşıyıcı Kodu:";
            // 
            // labelControl5
            // 
            this.labelControl5.Location = new System.Drawing.Point(17, 20);
            this.labelControl5.Name = "labelControl5";
            this.labelControl5.Size = new System.Drawing.Size(169, 13);
            this.labelControl5.TabIndex = 17;
            this.labelControl5.Text = "Cari Hesap Eşleştirme Alanı (Delta):";
            // 
            // labelControl2
            // 
            this.labelControl2.Location = new System.Drawing.Point(51, 98);
            this.labelControl2.Name = "labelControl2";
            this.labelControl2.Size = new System.Drawing.Size(143, 13);
            this.labelControl2.TabIndex = 23;
            this.labelControl2.Text = "Beton Eşleştirme Alanı (Logo):";
            // 
            // labelControl1
            // 
            this.labelControl1.Location = new System.Drawing.Point(27, 46);
            this.labelControl1.Name = "labelControl1";
            this.labelControl1.Size = new System.Drawing.Size(167, 13);
            this.labelControl1.TabIndex = 19;
            this.labelControl1.Text = "Cari Hesap Eşleştirme Alanı (Logo):";
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnCancel.ImageOptions.Image")));
            this.btnCancel.Location = new System.Drawing.Point(200, 441);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(85, 30);
            this.btnCancel.TabIndex = 33;
            this.btnCancel.Text = "Kapat";
            // 
            // btnOk
            // 
            this.btnOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
            this.btnOk.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnOk.ImageOptions.Image")));
            this.btnOk.Location = new System.Drawing.Point(109, 441);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(85, 30);
            this.btnOk.TabIndex = 32;
            this.btnOk.Text = "Kaydet";
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // labelControl7
            // 
            this.labelControl7.Location = new System.Drawing.Point(34, 387);
            this.labelControl7.Name = "labelControl7";
            this.labelControl7.Size = new System.Drawing.Size(52, 13);
            this.labelControl7.TabIndex = 34;
            this.labelControl7.Text = "Cari Firma:";
            // 
            // labelControl8
            // 
            this.labelControl8.Location = new System.Drawing.Point(49, 413);
            this.labelControl8.Name = "labelControl8";
            this.labelControl8.Size = new System.Drawing.Size(37, 13);
            this.labelControl8.TabIndex = 35;
            this.labelControl8.Text = "Dönem:";
            // 
            // cbFirm
            // 
            this.cbFirm.Location = new System.Drawing.Point(93, 379);
            this.cbFirm.Name = "cbFirm";
            this.cbFirm.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbFirm.Size = new System.Drawing.Size(269, 20);
            this.cbFirm.TabIndex = 36;
            this.cbFirm.SelectedIndexChanged += new System.EventHandler(this.cbFirm_SelectedIndexChanged);
            // 
            // cbPeriod
            // 
            this.cbPeriod.Location = new System.Drawing.Point(93, 405);
            this.cbPeriod.Name = "cbPeriod";
            this.cbPeriod.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbPeriod.Size = new System.Drawing.Size(269, 20);
            this.cbPeriod.TabIndex = 37;
            // 
            // cboxCariAktarma
            // 
            this.cboxCariAktarma.Location = new System.Drawing.Point(27, 279);
            this.cboxCariAktarma.Name = "cboxCariAktarma";
            this.cboxCariAktarma.Properties.Caption = "Cari";
            this.cboxCariAktarma.Size = new System.Drawing.Size(75, 19);
            this.cboxCariAktarma.TabIndex = 38;
            // 
            // groupControl1
            // 
            this.groupControl1.Controls.Add(this.teIrsaliyeAmber);
            this.groupControl1.Controls.Add(this.labelControl10);
            this.groupControl1.Controls.Add(this.teIrsaliyeIsYeri);
            this.groupControl1.Controls.Add(this.labelControl9);
            this.groupControl1.Location = new System.Drawing.Point(12, 187);
            this.groupControl1.Name = "groupControl1";
            this.groupControl1.Size = new System.Drawing.Size(174, 84);
            this.groupControl1.TabIndex = 39;
            this.groupControl1.Text = "İrsaliye Firması";
            // 
            // teIrsaliyeAmber
            // 
            this.teIrsaliyeAmber.EditValue = "0";
            this.teIrsaliyeAmber.Location = new System.Drawing.Point(51, 49);
            this.teIrsaliyeAmber.Name = "teIrsaliyeAmber";
            this.teIrsaliyeAmber.Properties.MaxLength = 12;
            this.teIrsaliyeAmber.Size = new System.Drawing.Size(102, 20);
            this.teIrsaliyeAmber.TabIndex = 30;
            // 
            // labelControl10
            // 
            this.labelControl10.Location = new System.Drawing.Point(8, 52);
            this.labelControl10.Name = "labelControl10";
            this.labelControl10.Size = new System.Drawing.Size(35, 13);
            this.labelControl10.TabIndex = 29;
            this.labelControl10.Text = "Amber:";
            // 
            // teIrsaliyeIsYeri
            // 
            this.teIrsaliyeIsYeri.EditValue = "0";
            this.teIrsaliyeIsYeri.Location = new System.Drawing.Point(51, 23);
            this.teIrsaliyeIsYeri.Name = "teIrsaliyeIsYeri";
            this.teIrsaliyeIsYeri.Properties.MaxLength = 12;
            this.teIrsaliyeIsYeri.Size = new System.Drawing.Size(102, 20);
            this.teIrsaliyeIsYeri.TabIndex = 28;
            // 
            // labelControl9
            // 
            this.labelControl9.Location = new System.Drawing.Point(8, 26);
            this.labelControl9.Name = "labelControl9";
            this.labelControl9.Size = new System.Drawing.Size(34, 13);
            this.labelControl9.TabIndex = 27;
            this.labelControl9.Text = "İş Yeri:";
            // 
            // groupControl2
            // 
            this.groupControl2.Controls.Add(this.teCariAmber);
            this.groupControl2.Controls.Add(this.labelControl11);
            this.groupControl2.Controls.Add(this.teCariIsYeri);
            this.groupControl2.Controls.Add(this.labelControl12);
            this.groupControl2.Location = new System.Drawing.Point(193, 187);
            this.groupControl2.Name = "groupControl2";
            this.groupControl2.Size = new System.Drawing.Size(174, 84);
            this.groupControl2.TabIndex = 40;
            this.groupControl2.Text = "Cari Firması";
            // 
            // teCariAmber
            // 
            this.teCariAmber.EditValue = "0";
            this.teCariAmber.Location = new System.Drawing.Point(51, 49);
            this.teCariAmber.Name = "teCariAmber";
            this.teCariAmber.Properties.MaxLength = 12;
            this.teCariAmber.Size = new System.Drawing.Size(102, 20);
            this.teCariAmber.TabIndex = 30;
            // 
            // labelControl11
            // 
            this.labelControl11.Location = new System.Drawing.Point(8, 52);
            this.labelControl11.Name = "labelControl11";
            this.labelControl11.Size = new System.Drawing.Size(35, 13);
            this.labelControl11.TabIndex = 29;
            this.labelControl11.Text = "Amber:";
            // 
            // teCariIsYeri
            // 
            this.teCariIsYeri.EditValue = "0";
            this.teCariIsYeri.Location = new System.Drawing.Point(51, 23);
            this.teCariIsYeri.Name = "teCariIsYeri";
            this.teCariIsYeri.Properties.MaxLength = 12;
            this.teCariIsYeri.Size = new System.Drawing.Size(102, 20);
            this.teCariIsYeri.TabIndex = 28;
            // 
            // labelControl12
            // 
            this.labelControl12.Location = new System.Drawing.Point(8, 26);
            this.labelControl12.Name = "labelControl12";
            this.labelControl12.Size = new System.Drawing.Size(34, 13);
            this.labelControl12.TabIndex = 27;
            this.labelControl12.Text = "İş Yeri:";
            // 
            // FormDeltaParameters
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(379, 483);
            this.Controls.Add(this.groupControl2);
            this.Controls.Add(this.groupControl1);
            this.Controls.Add(this.cboxCariAktarma);
            this.Controls.Add(this.cbPeriod);
            this.Controls.Add(this.cbFirm);
            this.Controls.Add(this.labelControl8);
            this.Controls.Add(this.labelControl7);
            this.Controls.Add(this.teFirmaVergiNo);
            this.Controls.Add(this.teTasiyiciKodu);
            this.Controls.Add(this.cbLogoNoButonunuGizle);
            this.Controls.Add(this.cbParametrelerButonunuGizle);
            this.Controls.Add(this.cbVeritabaniButonunuGizle);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOk);
            this.Controls.Add(this.cbMalzemeEslestirmeDelta);
            this.Controls.Add(this.cbMalzemeEslestirmeLogo);
            this.Controls.Add(this.cbCariEslestirmeDelta);
            this.Controls.Add(this.cbCariEslestirmeLogo);
            this.Controls.Add(this.labelControl6);
            this.Controls.Add(this.labelControl4);
            this.Controls.Add(this.labelControl3);
            this.Controls.Add(this.labelControl5);
            this.Controls.Add(this.labelControl2);
            this.Controls.Add(this.labelControl1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "FormDeltaParameters";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Parametreler";
            this.Load += new System.EventHandler(this.FormDeltaParameters_Load);
            ((System.ComponentModel.ISupportInitialize)(this.teFirmaVergiNo.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.teTasiyiciKodu.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbLogoNoButonunuGizle.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbParametrelerButonunuGizle.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbVeritabaniButonunuGizle.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbMalzemeEslestirmeDelta.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbMalzemeEslestirmeLogo.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbCariEslestirmeDelta.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbCariEslestirmeLogo.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbFirm.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPeriod.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboxCariAktarma.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupControl1)).EndInit();
            this.groupControl1.ResumeLayout(false);
            this.groupControl1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.teIrsaliyeAmber.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.teIrsaliyeIsYeri.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupControl2)).EndInit();
            this.groupControl2.ResumeLayout(false);
            this.groupControl2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.teCariAmber.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.teCariIsYeri.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private DevExpress.XtraEditors.TextEdit teFirmaVergiNo;
        private DevExpress.XtraEditors.TextEdit teTasiyiciKodu;
        private DevExpress.XtraEditors.CheckEdit cbLogoNoButonunuGizle;
        private DevExpress.XtraEditors.CheckEdit cbParametrelerButonunuGizle;
        private DevExpress.XtraEditors.CheckEdit cbVeritabaniButonunuGizle;
        private DevExpress.XtraEditors.SimpleButton btnCancel;
        private DevExpress.XtraEditors.SimpleButton btnOk;
        private DevExpress.XtraEditors.ImageComboBoxEdit cbMalzemeEslestirmeDelta;
        private DevExpress.XtraEditors.ImageComboBoxEdit cbMalzemeEslestirmeLogo;
        private DevExpress.XtraEditors.ImageComboBoxEdit cbCariEslestirmeDelta;
        private DevExpress.XtraEditors.ImageComboBoxEdit cbCariEslestirmeLogo;
        private DevExpress.XtraEditors.LabelControl labelControl6;
        private DevExpress.XtraEditors.LabelControl labelControl4;
        private DevExpress.XtraEditors.LabelControl labelControl3;
        private DevExpress.XtraEditors.LabelControl labelControl5;
        private DevExpress.XtraEditors.LabelControl labelControl2;
        private DevExpress.XtraEditors.LabelControl labelControl1;
        private DevExpress.XtraEditors.LabelControl labelControl7;
        private DevExpress.XtraEditors.LabelControl labelControl8;
        public DevExpress.XtraEditors.ComboBoxEdit cbFirm;
        public DevExpress.XtraEditors.ComboBoxEdit cbPeriod;
        public DevExpress.XtraEditors.CheckEdit cboxCariAktarma;
        private DevExpress.XtraEditors.GroupControl groupControl1;
        private DevExpress.XtraEditors.TextEdit teIrsaliyeAmber;
        private DevExpress.XtraEditors.LabelControl labelControl10;
        private DevExpress.XtraEditors.TextEdit teIrsaliyeIsYeri;
        private DevExpress.XtraEditors.LabelControl labelControl9;
        private DevExpress.XtraEditors.GroupControl groupControl2;
        private DevExpress.XtraEditors.TextEdit teCariAmber;
        private DevExpress.XtraEditors.LabelControl labelControl11;
        private DevExpress.XtraEditors.TextEdit teCariIsYeri;
        private DevExpress.XtraEditors.LabelControl labelControl12;
    }
}
