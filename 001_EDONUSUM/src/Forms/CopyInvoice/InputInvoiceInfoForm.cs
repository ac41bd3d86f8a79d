/*
 * Dialog that collects one description of up to 200 characters and returns it cut into fixed-size
 * pieces through GetSplittedText. OK and Cancel only set DialogResult, and the text box is read
 * only when GetSplittedText is called.
 */
using System;
using System.Windows.Forms;

namespace E_DONUSUM.Forms.CopyInvoice
{
    public class InputInvoiceInfoForm : DevExpress.XtraEditors.XtraForm
    {
        #region Fields
        private DevExpress.XtraEditors.LabelControl lblInvoiceInfo;
        private DevExpress.XtraEditors.LabelControl labelControl2;
        private DevExpress.XtraEditors.TextEdit teInvoiceInfo;
        private DevExpress.XtraEditors.SimpleButton btnCancel;
        private DevExpress.XtraEditors.SimpleButton btnOk;
        private System.ComponentModel.IContainer components = null;
        #endregion

        #region Ctor
        public InputInvoiceInfoForm()
        {
            InitializeComponent();
        }
        #endregion

        #region Methods
        /// <summary>
        /// Cuts the text into part pieces of length characters each. A piece running past the end
        /// is shortened, pieces starting past the end are empty, and text beyond part times length
        /// is dropped. Example: "ABCDEFG" with part 3 and length 3 gives ABC, DEF and G. A part or
        /// length of zero or less throws ArgumentOutOfRangeException.
        /// </summary>
        public string[] GetSplittedText(int part, int length)
        {
            if (part <= 0) throw new ArgumentOutOfRangeException(nameof(part));
            if (length <= 0) throw new ArgumentOutOfRangeException(nameof(length));

            var result = new string[part];

            for (int i = 0; i < result.Length; i++)
            {
                var start = i * length;
                var end = start + length;

                if (teInvoiceInfo.Text.Length > start && teInvoiceInfo.Text.Length > end)
                {
                    result[i] = teInvoiceInfo.Text.Substring(start, length);
                }
                else if (teInvoiceInfo.Text.Length > start)
                {
                    result[i] = teInvoiceInfo.Text.Substring(start);
                }
                else
                {
                    result[i] = string.Empty;
                }
            }
            return result;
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(InputInvoiceInfoForm));
            this.lblInvoiceInfo = new DevExpress.XtraEditors.LabelControl();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.teInvoiceInfo = new DevExpress.XtraEditors.TextEdit();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.btnOk = new DevExpress.XtraEditors.SimpleButton();
            ((System.ComponentModel.ISupportInitialize)(this.teInvoiceInfo.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // lblInvoiceInfo
            // 
            this.lblInvoiceInfo.Location = new System.Drawing.Point(12, 17);
            this.lblInvoiceInfo.Name = "lblInvoiceInfo";
            this.lblInvoiceInfo.Size = new System.Drawing.Size(87, 13);
            this.lblInvoiceInfo.TabIndex = 0;
            this.lblInvoiceInfo.Text = "Fatura Açıklaması:";
            // 
            // labelControl2
            // 
            this.labelControl2.Appearance.ForeColor = System.Drawing.Color.Red;
            this.labelControl2.Appearance.Options.UseForeColor = true;
            this.labelControl2.Location = new System.Drawing.Point(12, 76);
            this.labelControl2.Name = "labelControl2";
            this.labelControl2.Size = new System.Drawing.Size(341, 13);
            this.labelControl2.TabIndex = 1;
            this.labelControl2.Text = "Dikkat: Bu işlem mevcut fatura açıklamalarının kaybolmasına neden olur.";
            // 
            // teInvoiceInfo
            // 
            this.teInvoiceInfo.Location = new System.Drawing.Point(12, 41);
            this.teInvoiceInfo.Name = "teInvoiceInfo";
            this.teInvoiceInfo.Properties.MaxLength = 200;
            this.teInvoiceInfo.Size = new System.Drawing.Size(341, 20);
            this.teInvoiceInfo.TabIndex = 2;
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.Location = new System.Drawing.Point(187, 105);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(85, 27);
            this.btnCancel.TabIndex = 4;
            this.btnCancel.Text = "Kapat";
            // 
            // btnOk
            // 
            this.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOk.Location = new System.Drawing.Point(96, 105);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(85, 27);
            this.btnOk.TabIndex = 3;
            this.btnOk.Text = "Tamam";
            // 
            // InputInvoiceInfoForm
            // 
            this.AcceptButton = this.btnOk;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(366, 148);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOk);
            this.Controls.Add(this.teInvoiceInfo);
            this.Controls.Add(this.labelControl2);
            this.Controls.Add(this.lblInvoiceInfo);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "InputInvoiceInfoForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Fatura Açıklaması Gir";
            ((System.ComponentModel.ISupportInitialize)(this.teInvoiceInfo.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion
    }
}
