/*
 * Dialog whose public text editors hold address fields; clicking the save button sets DialogResult
 * to OK so the caller can read them.
 */
using DevExpress.XtraEditors;
using System;
using System.Windows.Forms;

namespace E_DONUSUM.Modules.Delta.Forms
{
    public partial class FormDeltaAdresSevkiyet : XtraForm
    {
        public FormDeltaAdresSevkiyet()
        {
            InitializeComponent();
        }

        private void btnOk_Click(object sender, EventArgs e)
        {

            this.DialogResult = DialogResult.OK;
        }
    }
}
