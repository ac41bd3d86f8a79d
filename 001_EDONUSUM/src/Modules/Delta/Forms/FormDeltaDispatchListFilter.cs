/*
 * Both dates start at today. The list button copies the two dates and the two check boxes into
 * FilterModel, then sets an OK result, which closes a modal dialog.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using E_DONUSUM.Modules.Delta.models;

namespace E_DONUSUM.Modules.Delta.Forms
{
    /// <summary>
    /// Modal filter dialog. The caller reads FilterModel after an OK result.
    /// </summary>
    public partial class FormDeltaDispatchListFilter : XtraForm
    {
        public readonly DeltaDispatchListOptions FilterModel = new DeltaDispatchListOptions();

        public FormDeltaDispatchListFilter()
        {
            InitializeComponent();
            deStartDate.EditValue = DateTime.Now.Date;
            deEndDate.EditValue = DateTime.Now.Date;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            // The as cast gives null when a date editor has been cleared, so StartDate or EndDate
            // can be null.
            FilterModel.StartDate = deStartDate.EditValue as DateTime?;
            FilterModel.EndDate = deEndDate.EditValue as DateTime?;
            FilterModel.IslenenIrsalityeGosterme = ceIslenenleriGosterme.Checked;
            FilterModel.IslenenCariGosterme = cbIslenenCariGosterme.Checked;
            DialogResult = DialogResult.OK;
        }
    }
}
