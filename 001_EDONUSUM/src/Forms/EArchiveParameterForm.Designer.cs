namespace E_DONUSUM.Forms
{
    partial class EArchiveParameterForm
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

        #region Component Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(EArchiveParameterForm));
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.btnOk = new DevExpress.XtraEditors.SimpleButton();
            this.teFisBaslangicNo = new DevExpress.XtraEditors.TextEdit();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl3 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.ceIrsaliyeYerineGecer = new DevExpress.XtraEditors.CheckEdit();
            this.rgGonderimSekli = new DevExpress.XtraEditors.RadioGroup();
            this.ceFisBaslangicNo = new DevExpress.XtraEditors.CheckEdit();
            ((System.ComponentModel.ISupportInitialize)(this.teFisBaslangicNo.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ceIrsaliyeYerineGecer.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgGonderimSekli.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ceFisBaslangicNo.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnCancel.ImageOptions.Image")));
            this.btnCancel.Location = new System.Drawing.Point(162, 147);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(85, 27);
            this.btnCancel.TabIndex = 12;
            this.btnCancel.Text = "Kapat";
            // 
            // btnOk
            // 
            this.btnOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
            this.btnOk.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnOk.ImageOptions.Image")));
            this.btnOk.Location = new System.Drawing.Point(71, 147);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(85, 27);
            this.btnOk.TabIndex = 13;
            this.btnOk.Text = "Tamam";
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // teFisBaslangicNo
            // 
            this.teFisBaslangicNo.Location = new System.Drawing.Point(141, 74);
            this.teFisBaslangicNo.Name = "teFisBaslangicNo";
            this.teFisBaslangicNo.Size = new System.Drawing.Size(120, 20);
            this.teFisBaslangicNo.TabIndex = 11;
            // 
            // labelControl2
            // 
            this.labelControl2.Location = new System.Drawing.Point(18, 32);
            this.labelControl2.Name = "labelControl2";
            this.labelControl2.Size = new System.Drawing.Size(73, 13);
            this.labelControl2.TabIndex = 8;
            this.labelControl2.Text = "Gönderim Şekli:";
            // 
            // labelControl3
            // 
            this.labelControl3.Location = new System.Drawing.Point(18, 103);
            this.labelControl3.Name = "labelControl3";
            this.labelControl3.Size = new System.Drawing.Size(103, 13);
            this.labelControl3.TabIndex = 9;
            this.labelControl3.Text = "İrsaliye Yerine Geçer:";
            // 
            // labelControl1
            // 
            this.labelControl1.Location = new System.Drawing.Point(18, 77);
            this.labelControl1.Name = "labelControl1";
            this.labelControl1.Size = new System.Drawing.Size(80, 13);
            this.labelControl1.TabIndex = 10;
            this.labelControl1.Text = "Fiş Başlangıç No:";
            // 
            // ceIrsaliyeYerineGecer
            // 
            this.ceIrsaliyeYerineGecer.Location = new System.Drawing.Point(141, 100);
            this.ceIrsaliyeYerineGecer.Name = "ceIrsaliyeYerineGecer";
            this.ceIrsaliyeYerineGecer.Properties.Caption = "";
            this.ceIrsaliyeYerineGecer.Size = new System.Drawing.Size(146, 19);
            this.ceIrsaliyeYerineGecer.TabIndex = 6;
            // 
            // rgGonderimSekli
            // 
            this.rgGonderimSekli.EditValue = ((short)(1));
            this.rgGonderimSekli.Location = new System.Drawing.Point(141, 12);
            this.rgGonderimSekli.Name = "rgGonderimSekli";
            this.rgGonderimSekli.Size = new System.Drawing.Size(146, 56);
            this.rgGonderimSekli.TabIndex = 7;
            // 
            // ceFisBaslangicNo
            // 
            this.ceFisBaslangicNo.EditValue = true;
            this.ceFisBaslangicNo.Location = new System.Drawing.Point(267, 74);
            this.ceFisBaslangicNo.Name = "ceFisBaslangicNo";
            this.ceFisBaslangicNo.Properties.Caption = "";
            this.ceFisBaslangicNo.Size = new System.Drawing.Size(20, 19);
            this.ceFisBaslangicNo.TabIndex = 6;
            this.ceFisBaslangicNo.CheckedChanged += new System.EventHandler(this.ceFisBaslangicNo_CheckedChanged);
            // 
            // EArchiveParameterForm
            // 
            this.AcceptButton = this.btnOk;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(304, 186);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOk);
            this.Controls.Add(this.teFisBaslangicNo);
            this.Controls.Add(this.labelControl2);
            this.Controls.Add(this.labelControl3);
            this.Controls.Add(this.labelControl1);
            this.Controls.Add(this.ceFisBaslangicNo);
            this.Controls.Add(this.ceIrsaliyeYerineGecer);
            this.Controls.Add(this.rgGonderimSekli);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "EArchiveParameterForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "E-Arşiv Parametreleri";
            ((System.ComponentModel.ISupportInitialize)(this.teFisBaslangicNo.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ceIrsaliyeYerineGecer.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgGonderimSekli.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ceFisBaslangicNo.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private DevExpress.XtraEditors.SimpleButton btnCancel;
        private DevExpress.XtraEditors.SimpleButton btnOk;
        private DevExpress.XtraEditors.TextEdit teFisBaslangicNo;
        private DevExpress.XtraEditors.LabelControl labelControl2;
        private DevExpress.XtraEditors.LabelControl labelControl3;
        private DevExpress.XtraEditors.LabelControl labelControl1;
        private DevExpress.XtraEditors.CheckEdit ceIrsaliyeYerineGecer;
        private DevExpress.XtraEditors.RadioGroup rgGonderimSekli;
        private DevExpress.XtraEditors.CheckEdit ceFisBaslangicNo;
    }
}
