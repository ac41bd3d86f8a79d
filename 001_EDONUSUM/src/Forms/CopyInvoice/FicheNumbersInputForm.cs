/*
 * Dialog with three text boxes, each limited to 17 characters, whose text callers read through the
 * three read-only properties. The constructor builds the controls first and only then runs Init.
 * Init fills the e-invoice and e-archive boxes with the fiche number of the last such invoice
 * added and leaves the paper-invoice box empty.
 */
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace E_DONUSUM.Forms.CopyInvoice
{
    public class FicheNumbersInputForm : XtraForm
    {
        #region Properties
        public string FaturaNumarasiEFatura => teFaturaNumarasiEFatura.Text;
        public string FaturaNumarasiEArsiv => teFaturaNumarasiEArsiv.Text;
        public string FaturaNumarasiKagit => teFaturaNumarasiKagit.Text;
        #endregion

        #region Fields
        private System.Windows.Forms.Label label1;
        private TextEdit teFaturaNumarasiEFatura;
        private System.Windows.Forms.Label label2;
        private TextEdit teFaturaNumarasiEArsiv;
        private System.Windows.Forms.Label label3;
        private TextEdit teFaturaNumarasiKagit;
        private SimpleButton btnOk;
        private SimpleButton btnCancel;
        private System.ComponentModel.IContainer components = null;
        #endregion

        public FicheNumbersInputForm()
        {
            InitializeComponent();

            Init();
        }

        #region Methods
        /// <summary>
        /// Program.PeriodContext must be set before this form is built, because it is used without
        /// a null check. When no last invoice is found, its box stays empty.
        /// </summary>
        private void Init()
        {
            // Fiş numaralarını otomatik doldur
            teFaturaNumarasiEFatura.Text = Program.PeriodContext.INVOICE.SonEklenenEFaturayiAl()?.FICHENO ?? string.Empty;
            teFaturaNumarasiEArsiv.Text = Program.PeriodContext.INVOICE.SonEklenenEArsiviAl()?.FICHENO ?? string.Empty;
            teFaturaNumarasiKagit.Text = string.Empty;
        }
        #endregion

        #region Others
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FicheNumbersInputForm));
            this.label1 = new System.Windows.Forms.Label();
            this.teFaturaNumarasiEFatura = new DevExpress.XtraEditors.TextEdit();
            this.label2 = new System.Windows.Forms.Label();
            this.teFaturaNumarasiEArsiv = new DevExpress.XtraEditors.TextEdit();
            this.label3 = new System.Windows.Forms.Label();
            this.teFaturaNumarasiKagit = new DevExpress.XtraEditors.TextEdit();
            this.btnOk = new DevExpress.XtraEditors.SimpleButton();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            ((System.ComponentModel.ISupportInitialize)(this.teFaturaNumarasiEFatura.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.teFaturaNumarasiEArsiv.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.teFaturaNumarasiKagit.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(30, 15);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(53, 13);
            this.label1.TabIndex = 0;
            this.label1.Text = "E-Fatura:";
            // 
            // teFaturaNumarasiEFatura
            // 
            this.teFaturaNumarasiEFatura.Location = new System.Drawing.Point(106, 12);
            this.teFaturaNumarasiEFatura.Name = "teFaturaNumarasiEFatura";
            this.teFaturaNumarasiEFatura.Properties.MaxLength = 17;
            this.teFaturaNumarasiEFatura.Size = new System.Drawing.Size(144, 20);
            this.teFaturaNumarasiEFatura.TabIndex = 1;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(30, 41);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(45, 13);
            this.label2.TabIndex = 2;
            this.label2.Text = "E-Arşiv:";
            // 
            // teFaturaNumarasiEArsiv
            // 
            this.teFaturaNumarasiEArsiv.Location = new System.Drawing.Point(106, 38);
            this.teFaturaNumarasiEArsiv.Name = "teFaturaNumarasiEArsiv";
            this.teFaturaNumarasiEArsiv.Properties.MaxLength = 17;
            this.teFaturaNumarasiEArsiv.Size = new System.Drawing.Size(144, 20);
            this.teFaturaNumarasiEArsiv.TabIndex = 3;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(30, 67);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(70, 13);
            this.label3.TabIndex = 4;
            this.label3.Text = "Kağıt Fatura:";
            // 
            // teFaturaNumarasiKagit
            // 
            this.teFaturaNumarasiKagit.Location = new System.Drawing.Point(106, 64);
            this.teFaturaNumarasiKagit.Name = "teFaturaNumarasiKagit";
            this.teFaturaNumarasiKagit.Properties.MaxLength = 17;
            this.teFaturaNumarasiKagit.Size = new System.Drawing.Size(144, 20);
            this.teFaturaNumarasiKagit.TabIndex = 5;
            // 
            // btnOk
            // 
            this.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOk.Location = new System.Drawing.Point(64, 102);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(75, 27);
            this.btnOk.TabIndex = 6;
            this.btnOk.Text = "Tamam";
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.Location = new System.Drawing.Point(145, 102);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(75, 27);
            this.btnCancel.TabIndex = 7;
            this.btnCancel.Text = "Kapat";
            // 
            // FicheNumbersInputForm
            // 
            this.AcceptButton = this.btnOk;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(284, 141);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOk);
            this.Controls.Add(this.teFaturaNumarasiKagit);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.teFaturaNumarasiEArsiv);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.teFaturaNumarasiEFatura);
            this.Controls.Add(this.label1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FicheNumbersInputForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Fiş Numaraları";
            ((System.ComponentModel.ISupportInitialize)(this.teFaturaNumarasiEFatura.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.teFaturaNumarasiEArsiv.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.teFaturaNumarasiKagit.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion
    }
}
