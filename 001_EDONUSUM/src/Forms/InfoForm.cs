/*
 * Dialog that shows informational text in a memo that grows with the window, with a Kapat button
 * that closes it with DialogResult.Cancel.
 */
using DevExpress.XtraEditors;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace E_DONUSUM.Forms
{
    public class InfoForm : XtraForm
    {
        private MemoEdit meInfo;
        private SimpleButton btnCancel;
        private IContainer components = null;

        public InfoForm()
        {
            InitializeComponent();
        }

        public void SetInformation(string information)
        {
            // A null argument keeps whatever text is already shown.
            if (information is null)
                return;

            meInfo.Text = information;
            // Puts the caret at the start with no selection, so the text is not shown highlighted.
            meInfo.Select(0, 0);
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
            ComponentResourceManager resources = new ComponentResourceManager(typeof(InfoForm));
            meInfo = new MemoEdit();
            btnCancel = new SimpleButton();
            ((ISupportInitialize)meInfo.Properties).BeginInit();
            SuspendLayout();
            // 
            // meInfo
            // 
            meInfo.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            meInfo.Location = new Point(12, 12);
            meInfo.Name = "meInfo";
            meInfo.Size = new Size(360, 304);
            meInfo.TabIndex = 0;
            // 
            // btnCancel
            // 
            btnCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            btnCancel.DialogResult = DialogResult.Cancel;
            btnCancel.ImageOptions.Image = (Image)resources.GetObject("simpleButton1.ImageOptions.Image");
            btnCancel.Location = new Point(282, 325);
            btnCancel.Name = "btnCancel";
            btnCancel.Size = new Size(90, 27);
            btnCancel.TabIndex = 1;
            btnCancel.Text = "Kapat";
            // 
            // InfoForm
            // 
            AutoScaleDimensions = new SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(384, 361);
            Controls.Add(btnCancel);
            Controls.Add(meInfo);
            Icon = (Icon)resources.GetObject("$this.Icon");
            MaximizeBox = false;
            MinimumSize = new Size(400, 400);
            Name = "InfoForm";
            StartPosition = FormStartPosition.CenterParent;
            Text = "Bilgi";
            ((ISupportInitialize)meInfo.Properties).EndInit();
            ResumeLayout(false);
        }
    }
}
