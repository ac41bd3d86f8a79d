/*
 * Shows a dialog where the user picks the e-invoice profile, the "İrsaliye Yerine Geçer" flag and,
 * optionally, a starting fiche number. On open, Init suggests a start number from the last added
 * invoice and restores the saved choices. On OK the input is checked only when numbering is on,
 * the choices are saved to the user settings and the dialog closes with OK. Callers then read the
 * result through FaturaTuruDegerAl, IrsaliyeYerineGecerDegerAl, FisNoAtansinMi and
 * FisBaslangicNoDegerAl.
 */
using DevExpress.XtraEditors;
using Logo.Core.Text;
using Logo.Models;
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace E_DONUSUM.Forms
{
    public class EInvoiceParameterForm : XtraForm
    {
        /// <summary>
        /// Used both as the text box MaxLength and as the exact length required on OK, so the
        /// trimmed value must be exactly 16 characters.
        /// </summary>
        private const int FICHE_NO_LENGTH = 16;

        private SimpleButton btnCancel;
        private SimpleButton btnOk;
        private TextEdit teFisBaslangicNo;
        private LabelControl labelControl2;
        private LabelControl labelControl3;
        private LabelControl labelControl1;
        private CheckEdit ceIrsaliyeYerineGecer;
        private RadioGroup rgEFaturaSenaryo;
        private CheckEdit ceFisBaslangicNo;
        private IContainer components = null;

        public EInvoiceParameterForm()
        {
            InitializeComponent();
            Init();
        }

        private void Init()
        {
            // Order matters: the saved EFaturaTur is an index into this list, so 0 means
            // TEMELFATURA and 1 means TICARIFATURA, and FaturaTuruDegerAl reads the Value at that
            // index.
            rgEFaturaSenaryo.Properties.Items.Add(new DevExpress.XtraEditors.Controls.RadioGroupItem(INVOICE_PROFILEID.TEMELFATURA, "Temel Fatura"));
            rgEFaturaSenaryo.Properties.Items.Add(new DevExpress.XtraEditors.Controls.RadioGroupItem(INVOICE_PROFILEID.TICARIFATURA, "Ticari Fatura"));

            teFisBaslangicNo.Properties.MaxLength = FICHE_NO_LENGTH;

            // With no previous invoice the text box stays empty; otherwise it shows that invoice's
            // FICHENO passed through IncrementText.
            LG_FFF_PP_INVOICE invoice = Program.PeriodContext.INVOICE.SonEklenenEFaturayiAl();

            if (invoice != null)
            {
                TextHelper textHelper = new TextHelper();
                teFisBaslangicNo.Text = textHelper.IncrementText(invoice.FICHENO);
            }

            // Runs after the items are added so the saved index points at an existing item;
            // restoring Checked to false raises CheckedChanged, which disables the text box.
            rgEFaturaSenaryo.SelectedIndex = Properties.Settings.Default.EFaturaTur;
            ceFisBaslangicNo.Checked = Properties.Settings.Default.EFaturaFisNoAta;
            ceIrsaliyeYerineGecer.Checked = Properties.Settings.Default.EFaturaIrsaliyeYerineGecer;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            // Each failed check shows an error and returns, leaving the dialog open and nothing
            // saved.
            if (ceFisBaslangicNo.Checked)
            {
                if (string.IsNullOrWhiteSpace(teFisBaslangicNo.Text))
                {
                    this.ShowError("Fiş başangıç numarası gereklidir", "Hata");
                    return;
                }

                // Uses the trimmed text, so leading or trailing spaces do not count toward the 16
                // characters.
                if (FisBaslangicNoDegerAl().Length != FICHE_NO_LENGTH)
                {
                    this.ShowError(string.Format("Fiş başlangıç numarası {0} karakter olmalıdır", FICHE_NO_LENGTH), "Hata");
                    return;
                }

                if (!Program.PeriodContext.INVOICE.EFaturaNumarasiKontrolEt(teFisBaslangicNo.Text))
                {
                    this.ShowError("E-Fatura numarası doğru formatta olmalıdır", "Hata");
                    return;
                }

                // Answering no also returns without saving or closing.
                if (!this.AskQuestion("Fiş numarası etkilenen faturaların fatura tarihi şuanki tarihe güncellenecektir!" + Environment.NewLine + "Devam etmek istiyor musunuz?", "Dikkat"))
                {
                    return;
                }
            }

            Properties.Settings.Default.EFaturaTur = rgEFaturaSenaryo.SelectedIndex;
            Properties.Settings.Default.EFaturaFisNoAta = ceFisBaslangicNo.Checked;
            Properties.Settings.Default.EFaturaIrsaliyeYerineGecer = ceIrsaliyeYerineGecer.Checked;
            Properties.Settings.Default.Save();

            // Setting DialogResult closes the modal dialog; btnCancel carries DialogResult.Cancel,
            // so closing with it skips the save above.
            DialogResult = DialogResult.OK;
        }

        public INVOICE_PROFILEID FaturaTuruDegerAl()
        {
            // Assumes an item is selected, because a SelectedIndex of -1 cannot index Items.
            return (INVOICE_PROFILEID)rgEFaturaSenaryo.Properties.Items[rgEFaturaSenaryo.SelectedIndex].Value;
        }

        public short IrsaliyeYerineGecerDegerAl()
        {
            // Gives the flag as a short 1 or 0 rather than a bool.
            return ceIrsaliyeYerineGecer.Checked ? (short)1 : (short)0;
        }

        public bool FisNoAtansinMi()
        {
            return ceFisBaslangicNo.Checked;
        }

        public string FisBaslangicNoDegerAl()
        {
            return teFisBaslangicNo.Text.Trim();
        }

        private void ceFisBaslangicNo_CheckedChanged(object sender, EventArgs e)
        {
            // Keeps the number box editable only while numbering is switched on.
            teFisBaslangicNo.Enabled = ceFisBaslangicNo.Checked;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(EInvoiceParameterForm));
            btnCancel = new SimpleButton();
            btnOk = new SimpleButton();
            teFisBaslangicNo = new TextEdit();
            labelControl2 = new LabelControl();
            labelControl3 = new LabelControl();
            labelControl1 = new LabelControl();
            ceIrsaliyeYerineGecer = new CheckEdit();
            rgEFaturaSenaryo = new RadioGroup();
            ceFisBaslangicNo = new CheckEdit();
            ((ISupportInitialize)teFisBaslangicNo.Properties).BeginInit();
            ((ISupportInitialize)ceIrsaliyeYerineGecer.Properties).BeginInit();
            ((ISupportInitialize)rgEFaturaSenaryo.Properties).BeginInit();
            ((ISupportInitialize)ceFisBaslangicNo.Properties).BeginInit();
            SuspendLayout();
            // 
            // btnCancel
            // 
            btnCancel.Anchor = AnchorStyles.Bottom;
            btnCancel.DialogResult = DialogResult.Cancel;
            btnCancel.ImageOptions.Image = (Image)resources.GetObject("btnCancel.ImageOptions.Image");
            btnCancel.Location = new Point(162, 147);
            btnCancel.Name = "btnCancel";
            btnCancel.Size = new Size(85, 27);
            btnCancel.TabIndex = 12;
            btnCancel.Text = "Kapat";
            // 
            // btnOk
            // 
            btnOk.Anchor = AnchorStyles.Bottom;
            btnOk.ImageOptions.Image = (Image)resources.GetObject("btnOk.ImageOptions.Image");
            btnOk.Location = new Point(71, 147);
            btnOk.Name = "btnOk";
            btnOk.Size = new Size(85, 27);
            btnOk.TabIndex = 13;
            btnOk.Text = "Tamam";
            btnOk.Click += new EventHandler(btnOk_Click);
            // 
            // teFisBaslangicNo
            // 
            teFisBaslangicNo.Location = new Point(141, 74);
            teFisBaslangicNo.Name = "teFisBaslangicNo";
            teFisBaslangicNo.Size = new Size(120, 20);
            teFisBaslangicNo.TabIndex = 11;
            // 
            // labelControl2
            // 
            labelControl2.Location = new Point(18, 32);
            labelControl2.Name = "labelControl2";
            labelControl2.Size = new Size(89, 13);
            labelControl2.TabIndex = 8;
            labelControl2.Text = "E-Fatura Senaryo:";
            // 
            // labelControl3
            // 
            labelControl3.Location = new Point(18, 103);
            labelControl3.Name = "labelControl3";
            labelControl3.Size = new Size(103, 13);
            labelControl3.TabIndex = 9;
            labelControl3.Text = "İrsaliye Yerine Geçer:";
            // 
            // labelControl1
            // 
            labelControl1.Location = new Point(18, 77);
            labelControl1.Name = "labelControl1";
            labelControl1.Size = new Size(80, 13);
            labelControl1.TabIndex = 10;
            labelControl1.Text = "Fiş Başlangıç No:";
            // 
            // ceIrsaliyeYerineGecer
            // 
            ceIrsaliyeYerineGecer.Location = new Point(141, 100);
            ceIrsaliyeYerineGecer.Name = "ceIrsaliyeYerineGecer";
            ceIrsaliyeYerineGecer.Properties.Caption = "";
            ceIrsaliyeYerineGecer.Size = new Size(146, 19);
            ceIrsaliyeYerineGecer.TabIndex = 6;
            // 
            // rgEFaturaSenaryo
            // 
            rgEFaturaSenaryo.EditValue = (short)1;
            rgEFaturaSenaryo.Location = new Point(141, 12);
            rgEFaturaSenaryo.Name = "rgEFaturaSenaryo";
            rgEFaturaSenaryo.Size = new Size(146, 56);
            rgEFaturaSenaryo.TabIndex = 7;
            // 
            // ceFisBaslangicNo
            // 
            ceFisBaslangicNo.EditValue = true;
            ceFisBaslangicNo.Location = new Point(267, 74);
            ceFisBaslangicNo.Name = "ceFisBaslangicNo";
            ceFisBaslangicNo.Properties.Caption = "";
            ceFisBaslangicNo.Size = new Size(20, 19);
            ceFisBaslangicNo.TabIndex = 6;
            ceFisBaslangicNo.CheckedChanged += new EventHandler(ceFisBaslangicNo_CheckedChanged);
            // 
            // EInvoiceParameterForm
            // 
            AcceptButton = btnOk;
            AutoScaleDimensions = new SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            CancelButton = btnCancel;
            ClientSize = new Size(304, 186);
            Controls.Add(btnCancel);
            Controls.Add(btnOk);
            Controls.Add(teFisBaslangicNo);
            Controls.Add(labelControl2);
            Controls.Add(labelControl3);
            Controls.Add(labelControl1);
            Controls.Add(ceFisBaslangicNo);
            Controls.Add(ceIrsaliyeYerineGecer);
            Controls.Add(rgEFaturaSenaryo);
            FormBorderStyle = FormBorderStyle.FixedSingle;
            Icon = (Icon)resources.GetObject("$this.Icon");
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "EInvoiceParameterForm";
            StartPosition = FormStartPosition.CenterParent;
            Text = "E-Fatura Parametreleri";
            ((ISupportInitialize)teFisBaslangicNo.Properties).EndInit();
            ((ISupportInitialize)ceIrsaliyeYerineGecer.Properties).EndInit();
            ((ISupportInitialize)rgEFaturaSenaryo.Properties).EndInit();
            ((ISupportInitialize)ceFisBaslangicNo.Properties).EndInit();
            ResumeLayout(false);
            PerformLayout();
        }
    }
}
