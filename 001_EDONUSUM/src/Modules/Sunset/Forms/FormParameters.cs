/*
 * Edits the Sunset integration parameters. On construction it copies the stored SunsetParameters
 * values into the controls and fills the firm list, and the OK button copies the values back.
 * Choosing a firm refills the period list through the SelectedIndexChanged handler, and the saved
 * firm and period numbers preselect entries only on the first load. Saving briefly points the
 * program's global Logo contexts at the chosen firm and period around the settings write. It then
 * restores the firm and period that were active when the form opened.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Logo;
using E_DONUSUM.Data;
using E_DONUSUM.Modules.Sunset.Data;
using Logo.Models;
using Logo.Services;

namespace E_DONUSUM.Modules.Sunset.Forms
{
    public partial class FormParameters : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// Firm and period that were active in LogoDbSettings when the form opened; btnOk_Click
        /// switches the program contexts back to these after saving.
        /// </summary>
        public int CurrentFirmNumber { get; private set; }
        public int CurrentPeriodNumber { get; private set; }

        /// <summary>
        /// Saved Sunset firm and period, used once to preselect combo entries and then reset to 0,
        /// so later firm changes fall back to the default choices.
        /// </summary>
        int _firmNo;
        int _periodNo;

        public FormParameters()
        {
            InitializeComponent();

            Init();
        }

        void Init()
        {
            CurrentFirmNumber = LogoDbSettings.FirmNumber;
            CurrentPeriodNumber = LogoDbSettings.PeriodNumber;
            _firmNo = SunsetParameters.FirmNumber;
            _periodNo = SunsetParameters.PeriodNumber;

            cbCariEslestirmeSunset.Properties.AddEnum<SunsetCariHesapEslestirmeAlaniSunset>();
            cbCariEslestirmeLogo.Properties.AddEnum<SunsetCariHesapEslestirmeAlaniLogo>();
            cbMalzemeEslestirmeSunset.Properties.AddEnum<SunsetMalzemeEslestirmeAlaniSunset>();
            cbMalzemeEslestirmeLogo.Properties.AddEnum<SunsetMalzemeEslestirmeAlaniLogo>();

            // Each enum's integer value is used as its item position, so AddEnum must add the
            // items in enum value order starting at 0.
            cbCariEslestirmeSunset.SelectedIndex = (int)SunsetParameters.CariHesapEslestirmeAlaniSunset;
            cbCariEslestirmeLogo.SelectedIndex = (int)SunsetParameters.CariHesapEslestirmeAlaniLogo;
            cbMalzemeEslestirmeSunset.SelectedIndex = (int)SunsetParameters.MalzemeEslestirmeAlaniSunset;
            cbMalzemeEslestirmeLogo.SelectedIndex = (int)SunsetParameters.MalzemeEslestirmeAlaniLogo;

            teTasiyiciKodu.Text = SunsetParameters.TasiyiciKodu;
            teFirmaVergiNo.Text = SunsetParameters.FirmaVergiNo;
            cbVeritabaniButonunuGizle.Checked = SunsetParameters.VeritabaniButonGizle;
            cbParametrelerButonunuGizle.Checked = SunsetParameters.ParametreButonGizle;
            cbLogoNoButonunuGizle.Checked = SunsetParameters.LogoFisNoButonGizle;
            cboxCariAktarma.Checked = SunsetParameters.CariAktarmi;
            teIrsaliyeIsYeri.Text = SunsetParameters.IrsaliyeIsYeri;
            teIrsaliyeAmber.Text = SunsetParameters.IrsaliyeAmber;
            teCariIsYeri.Text = SunsetParameters.CariIsYeri;
            teCariAmber.Text = SunsetParameters.CariAmber;

            // Filling the firm combo sets its selection, which raises cbFirm_SelectedIndexChanged
            // and loads the periods, so _periodNo must already be set at this point.
            LoadFirms();
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            SunsetParameters.CariHesapEslestirmeAlaniSunset = (SunsetCariHesapEslestirmeAlaniSunset)((DevExpress.XtraEditors.Controls.ImageComboBoxItem)cbCariEslestirmeSunset.SelectedItem).Value;
            SunsetParameters.CariHesapEslestirmeAlaniLogo = (SunsetCariHesapEslestirmeAlaniLogo)((DevExpress.XtraEditors.Controls.ImageComboBoxItem)cbCariEslestirmeLogo.SelectedItem).Value;
            SunsetParameters.MalzemeEslestirmeAlaniSunset = (SunsetMalzemeEslestirmeAlaniSunset)((DevExpress.XtraEditors.Controls.ImageComboBoxItem)cbMalzemeEslestirmeSunset.SelectedItem).Value;
            SunsetParameters.MalzemeEslestirmeAlaniLogo = (SunsetMalzemeEslestirmeAlaniLogo)((DevExpress.XtraEditors.Controls.ImageComboBoxItem)cbMalzemeEslestirmeLogo.SelectedItem).Value;

            SunsetParameters.TasiyiciKodu = teTasiyiciKodu.Text;
            SunsetParameters.FirmaVergiNo = teFirmaVergiNo.Text;
            SunsetParameters.VeritabaniButonGizle = cbVeritabaniButonunuGizle.Checked;
            SunsetParameters.ParametreButonGizle = cbParametrelerButonunuGizle.Checked;
            SunsetParameters.LogoFisNoButonGizle = cbLogoNoButonunuGizle.Checked;
            SunsetParameters.CariAktarmi = cboxCariAktarma.Checked;
            SunsetParameters.IrsaliyeIsYeri = teIrsaliyeIsYeri.Text;
            SunsetParameters.IrsaliyeAmber = teIrsaliyeAmber.Text;
            SunsetParameters.CariIsYeri = teCariIsYeri.Text;
            SunsetParameters.CariAmber = teCariAmber.Text;

            // A firm and a period must both be selected; if either SelectedItem is null, the NR
            // reads below throw.
            var corFirm = (L_CAPIFIRM)cbFirm.SelectedItem;
            var corPeriod = (L_CAPIPERIOD)cbPeriod.SelectedItem;

            SunsetParameters.FirmNumber = corFirm.NR;
            SunsetParameters.PeriodNumber = corPeriod.NR;

            var service = new SettingsService();

            // Settings are read before the contexts are switched and are written while the
            // contexts point at the chosen Sunset firm and period.
            var settings = service.Read();

            ProgramBilgileriniAyarla(SunsetParameters.FirmNumber, SunsetParameters.PeriodNumber);

            service.Write(settings);

            // Restores the global contexts to the firm and period captured in Init, so the rest of
            // the program keeps working on them.
            ProgramBilgileriniAyarla(CurrentFirmNumber, CurrentPeriodNumber);

            this.ShowInfo("Parametreler kaydedildi", "Bilgi");
        }

        private void ProgramBilgileriniAyarla(int firmNumber, int periodNumber)
        {
            LogoDbSettings.FirmNumber = firmNumber;
            LogoDbSettings.PeriodNumber = periodNumber;


            // First throws InvalidOperationException when no firm, or no period of that firm,
            // matches the numbers, and LogoDbSettings has already been changed by then.
            List<L_CAPIFIRM> liFirms = Program.LogoContext.CAPIFIRM.Listele();
            List<L_CAPIPERIOD> liPeriods = Program.LogoContext.CAPIPERIOD.Listele();

            Program.CAPIFIRM = liFirms.First(x => x.NR == LogoDbSettings.FirmNumber);
            Program.CAPIPERIOD = liPeriods.First(x => x.FIRMNR == LogoDbSettings.FirmNumber && x.NR == LogoDbSettings.PeriodNumber);

            // The period context comes from the new firm context, so the firm must be resolved
            // first; the service contexts wrap both and replace the previous ones on Program.
            Program.FirmContext = Program.LogoContext.GetFirmContext(Program.CAPIFIRM.NR);
            Program.PeriodContext = Program.FirmContext.GetPeriodContext(Program.CAPIPERIOD.NR);

            Program.FirmServiceContext = new FirmServiceContext(Program.FirmContext);
            Program.PeriodServiceContext = new PeriodServiceContext(Program.PeriodContext);
        }

        void LoadFirms()
        {
            var liFirm = Program.LogoContext.CAPIFIRM.Listele();

            cbFirm.Properties.Items.Clear();
            cbFirm.Properties.Items.AddRange(liFirm);

            if (liFirm.Count > 0)
            {
                // With _firmNo 3 and firms 1, 3, 5, firm 3 is selected; with _firmNo 7 or 0, the
                // first firm is selected.
                if (_firmNo > 0 && liFirm.Any(x => x.NR == _firmNo))
                {
                    cbFirm.SelectedItem = liFirm.First(x => x.NR == _firmNo);
                    _firmNo = 0;
                    return;
                }

                cbFirm.SelectedIndex = 0;
                return;
            }

            // When there are no firms, the combo has no selection and its text is cleared, so
            // LoadPeriods later finds no firm.
            cbFirm.Text = string.Empty;
        }

        void LoadPeriods()
        {
            cbPeriod.Properties.Items.Clear();

            L_CAPIFIRM corFirm = (L_CAPIFIRM)cbFirm.SelectedItem;

            // With no firm selected, the period list stays empty.
            if (corFirm == null)
                return;

            var liPeriod = Program.LogoContext.CAPIPERIOD.FirmaDonemleriniAl(corFirm.NR);

            cbPeriod.Properties.Items.AddRange(liPeriod);

            if (liPeriod.Count > 0)
            {
                if (_periodNo > 0 && liPeriod.Any(x => x.NR == _periodNo))
                {
                    cbPeriod.SelectedItem = liPeriod.First(x => x.NR == _periodNo);
                    _periodNo = 0;
                    return;
                }

                // Without a matching saved period, the last period in the returned list is
                // selected; for example, three periods give index 2.
                cbPeriod.SelectedIndex = liPeriod.Count - 1;
                return;
            }

            cbPeriod.Text = string.Empty;
        }

        private void cbFirm_SelectedIndexChanged(object sender, EventArgs e)
        {
            LoadPeriods();
        }
    }
}
