/*
 * Collects the dispatch list's date range and its two "hide processed" check boxes into one
 * options object that the dialog hands back to its caller.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using E_DONUSUM.Modules.Sunset.Models;

namespace E_DONUSUM.Modules.Sunset.Forms
{
    /// <summary>
    /// Modal filter dialog. The caller reads FilterModel after an OK result.
    /// </summary>
    public partial class FormSunsetDispatchListFilter : XtraForm
    {
        /// <summary>
        /// Filled only in btnOk_Click, so after a cancel its properties keep whatever the options
        /// type starts with.
        /// </summary>
        public readonly SunsetDispatchListOptions FilterModel = new SunsetDispatchListOptions();

        public FormSunsetDispatchListFilter()
        {
            InitializeComponent();
            deStartDate.EditValue = DateTime.Now.Date;
            deEndDate.EditValue = DateTime.Now.Date;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            // The "as" cast gives a null bound, not an exception, when the editor is cleared or
            // holds a non-date value.
            FilterModel.StartDate = deStartDate.EditValue as DateTime?;
            FilterModel.EndDate = deEndDate.EditValue as DateTime?;
            FilterModel.IslenenIrsalityeGosterme = ceIslenenleriGosterme.Checked;
            FilterModel.IslenenCariGosterme = cbIslenenCariGosterme.Checked;
            DialogResult = DialogResult.OK;
        }
    }
}
