/*
 * Resizable window whose memo fills the form to show a block of error text, which the caller sets
 * with SetErrorsText before showing it.
 */
using DevExpress.XtraEditors;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace E_DONUSUM.Forms
{
    public class ErrorForm : XtraForm
    {
        private MemoEdit meErrors;
        private IContainer components = null;

        public ErrorForm()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Replaces any earlier text instead of appending to it.
        /// </summary>
        public void SetErrorsText(string text)
        {
            meErrors.Text = text;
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
            ComponentResourceManager resources = new ComponentResourceManager(typeof(ErrorForm));
            meErrors = new MemoEdit();
            ((ISupportInitialize)meErrors.Properties).BeginInit();
            SuspendLayout();
            // 
            // meErrors
            // 
            meErrors.Dock = DockStyle.Fill;
            meErrors.Location = new Point(0, 0);
            meErrors.Name = "meErrors";
            meErrors.Size = new Size(684, 561);
            meErrors.TabIndex = 0;
            // 
            // ErrorForm
            // 
            AutoScaleDimensions = new SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(684, 561);
            Controls.Add(meErrors);
            Icon = (Icon)resources.GetObject("$this.Icon");
            MinimizeBox = false;
            MinimumSize = new Size(500, 400);
            Name = "ErrorForm";
            StartPosition = FormStartPosition.CenterScreen;
            Text = "Hatalar";
            ((ISupportInitialize)meErrors.Properties).EndInit();
            ResumeLayout(false);
        }
    }
}
