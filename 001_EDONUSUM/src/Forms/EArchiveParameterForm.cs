/*
 * Collects e-archive sending parameters: the send mode, whether fiche numbers are assigned from a
 * starting number, and the waybill-replacement flag. Init fills the radio group, proposes the
 * number after the last added e-archive invoice, and restores the previous choices from user
 * settings. btnOk_Click validates the number only when assignment is checked, asks for
 * confirmation, saves the settings and sets DialogResult to OK. Callers read the choices through
 * the public getters once the dialog returns.
 */
using E_DONUSUM.Extensions;

namespace E_DONUSUM.Forms
{
    public partial class EArchiveParameterForm : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// Used both as the text box MaxLength and as the exact length demanded on OK.
        /// </summary>
        private const int FICHE_NO_LENGTH = 16;

        public EArchiveParameterForm()
        {
            this.InitializeComponent();
            Init();
        }

        private void Init()
        {
            // Item order fixes the index saved in EArsivTur and read back by GonderimSekliDegerAl,
            // so reordering these items changes the meaning of stored settings.
            this.rgGonderimSekli.Properties.Items.Add(new DevExpress.XtraEditors.Controls.RadioGroupItem(Logo.Models.EARCHIVEDET_SENDMOD.Kagit, "Kağıt"));
            this.rgGonderimSekli.Properties.Items.Add(new DevExpress.XtraEditors.Controls.RadioGroupItem(Logo.Models.EARCHIVEDET_SENDMOD.Elektronik, "Elektronik"));

            this.teFisBaslangicNo.Properties.MaxLength = FICHE_NO_LENGTH;

            // When no e-archive invoice exists yet, the box stays empty and the user must type a
            // number if assignment stays enabled.
            Logo.Models.LG_FFF_PP_INVOICE sonEklenenFatura = Program.PeriodContext.INVOICE.SonEklenenEArsiviAl();
            if (sonEklenenFatura != null)
            {
                Logo.Core.Text.TextHelper th = new Logo.Core.Text.TextHelper();
                this.teFisBaslangicNo.Text = th.IncrementText(sonEklenenFatura.FICHENO);
            }

            this.rgGonderimSekli.SelectedIndex = Properties.Settings.Default.EArsivTur;
            // Assigning Checked raises CheckedChanged only when the value differs from the
            // designer default of true, so a saved false disables the text box here.
            this.ceFisBaslangicNo.Checked = Properties.Settings.Default.EArsivFisNoAta;
            this.ceIrsaliyeYerineGecer.Checked = Properties.Settings.Default.EArsivIrsaliyeYerineGecer;
        }

        private void btnOk_Click(object sender, System.EventArgs e)
        {
            // With assignment unchecked, every number check is skipped and the settings are saved
            // directly.
            if (this.ceFisBaslangicNo.Checked)
            {
                if (string.IsNullOrWhiteSpace(this.teFisBaslangicNo.Text))
                {
                    this.ShowError("Fiş başangıç numarası gereklidir", "Hata");
                    return;
                }

                // Length is measured after trimming. For example, 15 characters plus a trailing
                // space gives 15 and is rejected.
                if (this.FisBaslangicNoDegerAl().Length != FICHE_NO_LENGTH)
                {
                    this.ShowError(string.Format("Fiş başlangıç numarası {0} karakter olmalıdır", FICHE_NO_LENGTH), "Hata");
                    return;
                }

                if (Program.PeriodContext.INVOICE.EFaturaNumarasiKontrolEt(this.teFisBaslangicNo.Text) == false)
                {
                    this.ShowError("E-Fatura numarası doğru formatta olmalıdır", "Hata");
                    return;
                }

                // Answering no returns without saving, and the dialog stays open.
                if (this.AskQuestion("Fiş numarası etkilenen faturaların fatura tarihi şuanki tarihe güncellenecektir!" + System.Environment.NewLine + "Devam etmek istiyor musunuz?", "Dikkat") == false)
                {
                    return;
                }
            }

            Properties.Settings.Default.EArsivTur = this.rgGonderimSekli.SelectedIndex;
            Properties.Settings.Default.EArsivFisNoAta = this.ceFisBaslangicNo.Checked;
            Properties.Settings.Default.EArsivIrsaliyeYerineGecer = this.ceIrsaliyeYerineGecer.Checked;
            Properties.Settings.Default.Save();

            // btnOk has no DialogResult of its own, so only this assignment closes the dialog, and
            // only after every check has passed.
            this.DialogResult = System.Windows.Forms.DialogResult.OK;
        }

        public Logo.Models.EARCHIVEDET_SENDMOD GonderimSekliDegerAl()
        {
            // Reads the enum stored on the selected item, relying on the item order built in Init;
            // a SelectedIndex of -1 would make the indexer throw.
            return (Logo.Models.EARCHIVEDET_SENDMOD)this.rgGonderimSekli.Properties.Items[this.rgGonderimSekli.SelectedIndex].Value;
        }

        public short IrsaliyeYerineGecerDegerAl()
        {
            // The flag is returned as 1 or 0 rather than as a bool.
            return this.ceIrsaliyeYerineGecer.Checked ? (short)1 : (short)0;
        }

        public bool FisNoAtansinMi()
        {
            return this.ceFisBaslangicNo.Checked;
        }

        public string FisBaslangicNoDegerAl()
        {
            return this.teFisBaslangicNo.Text.Trim();
        }

        private void ceFisBaslangicNo_CheckedChanged(object sender, System.EventArgs e)
        {
            // Keeps the starting number editable only while assignment is enabled.
            this.teFisBaslangicNo.Enabled = this.ceFisBaslangicNo.Checked;
        }
    }
}
