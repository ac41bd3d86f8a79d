/*
 * Edits the Delta parameters. On construction it copies the stored DeltaParameters values into the
 * designer controls and fills the firm and period lists from Program.LogoContext, and the save
 * button copies the values back. The saved firm and period numbers wait in _firmNo and _periodNo
 * until the first matching selection uses them. Saving also points the program-wide Logo settings
 * and contexts at the chosen firm and period while the settings are written. It then returns them
 * to the firm and period that were active when the form was built.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Logo;
using E_DONUSUM.Data;
using E_DONUSUM.Modules.Delta.Data;
using Logo.Models;
using Logo.Services;

namespace E_DONUSUM.Modules.Delta.Forms
{
    public partial class FormDeltaParameters : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// Firm and period active in LogoDbSettings when the form was built; btnOk_Click uses them
        /// to put the program back after saving.
        /// </summary>
        public int CurrentFirmNumber { get; private set; }
        public int CurrentPeriodNumber { get; private set; }

        private System.Data.SqlClient.SqlConnection Connection
            = new System.Data.SqlClient.SqlConnection();

        /// <summary>
        /// Saved firm and period numbers waiting to be selected; LoadFirms and LoadPeriods reset
        /// each to 0 once it has been selected, so later reloads fall back to the default choice.
        /// </summary>
        int _firmNo;
        int _periodNo;

        public FormDeltaParameters()
        {
            // InitializeComponent must run before Init, since Init writes into the designer
            // controls.
            InitializeComponent();

            Init();
        }

        void Init()
        {
            CurrentFirmNumber = LogoDbSettings.FirmNumber;
            CurrentPeriodNumber = LogoDbSettings.PeriodNumber;
            _firmNo = DeltaParameters.FirmNumber;
            _periodNo = DeltaParameters.PeriodNumber;

            cbCariEslestirmeDelta.Properties.AddEnum<DeltaCariHesapEslestirmeAlaniDelta>();
            cbCariEslestirmeLogo.Properties.AddEnum<DeltaCariHesapEslestirmeAlaniLogo>();
            cbMalzemeEslestirmeDelta.Properties.AddEnum<DeltaMalzemeEslestirmeAlaniDelta>();
            cbMalzemeEslestirmeLogo.Properties.AddEnum<DeltaMalzemeEslestirmeAlaniLogo>();

            // The stored enum value is used directly as the list position, so this relies on each
            // enum's values matching the order of its items, starting at 0.
            cbCariEslestirmeDelta.SelectedIndex = (int)DeltaParameters.CariHesapEslestirmeAlaniDelta;
            cbCariEslestirmeLogo.SelectedIndex = (int)DeltaParameters.CariHesapEslestirmeAlaniLogo;
            cbMalzemeEslestirmeDelta.SelectedIndex = (int)DeltaParameters.MalzemeEslestirmeAlaniDelta;
            cbMalzemeEslestirmeLogo.SelectedIndex = (int)DeltaParameters.MalzemeEslestirmeAlaniLogo;

            teTasiyiciKodu.Text = DeltaParameters.TasiyiciKodu;
            teFirmaVergiNo.Text = DeltaParameters.FirmaVergiNo;
            cbVeritabaniButonunuGizle.Checked = DeltaParameters.VeritabaniButonGizle;
            cbParametrelerButonunuGizle.Checked = DeltaParameters.ParametreButonGizle;
            cbLogoNoButonunuGizle.Checked = DeltaParameters.LogoFisNoButonGizle;
            cboxCariAktarma.Checked = DeltaParameters.CariAktarmi;
            teIrsaliyeIsYeri.Text = DeltaParameters.IrsaliyeIsYeri;
            teIrsaliyeAmber.Text = DeltaParameters.IrsaliyeAmber;
            teCariIsYeri.Text = DeltaParameters.CariIsYeri;
            teCariAmber.Text = DeltaParameters.CariAmber;

            // Firms must load first: LoadPeriods reads the selected firm, and selecting a firm
            // also raises SelectedIndexChanged, which reloads periods and clears the saved
            // period, so the saved period is set again for this load.
            LoadFirms();
            _periodNo = DeltaParameters.PeriodNumber;
            LoadPeriods();
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            // Each setting is read from the selected item's Value, which holds the enum member,
            // rather than from the index.
            DeltaParameters.CariHesapEslestirmeAlaniDelta = (DeltaCariHesapEslestirmeAlaniDelta)((DevExpress.XtraEditors.Controls.ImageComboBoxItem)cbCariEslestirmeDelta.SelectedItem).Value;
            DeltaParameters.CariHesapEslestirmeAlaniLogo = (DeltaCariHesapEslestirmeAlaniLogo)((DevExpress.XtraEditors.Controls.ImageComboBoxItem)cbCariEslestirmeLogo.SelectedItem).Value;
            DeltaParameters.MalzemeEslestirmeAlaniDelta = (DeltaMalzemeEslestirmeAlaniDelta)((DevExpress.XtraEditors.Controls.ImageComboBoxItem)cbMalzemeEslestirmeDelta.SelectedItem).Value;
            DeltaParameters.MalzemeEslestirmeAlaniLogo = (DeltaMalzemeEslestirmeAlaniLogo)((DevExpress.XtraEditors.Controls.ImageComboBoxItem)cbMalzemeEslestirmeLogo.SelectedItem).Value;

            DeltaParameters.TasiyiciKodu = teTasiyiciKodu.Text;
            DeltaParameters.FirmaVergiNo = teFirmaVergiNo.Text;
            DeltaParameters.VeritabaniButonGizle = cbVeritabaniButonunuGizle.Checked;
            DeltaParameters.ParametreButonGizle = cbParametrelerButonunuGizle.Checked;
            DeltaParameters.LogoFisNoButonGizle = cbLogoNoButonunuGizle.Checked;
            DeltaParameters.CariAktarmi = cboxCariAktarma.Checked;
            DeltaParameters.IrsaliyeIsYeri = teIrsaliyeIsYeri.Text;
            DeltaParameters.IrsaliyeAmber = teIrsaliyeAmber.Text;
            DeltaParameters.CariIsYeri = teCariIsYeri.Text;
            DeltaParameters.CariAmber = teCariAmber.Text;

            // Both lists hold the Logo firm and period records themselves, so the selected items
            // cast straight back to them.
            var corFirm = (L_CAPIFIRM)cbFirm.SelectedItem;
            var corPeriod = (L_CAPIPERIOD)cbPeriod.SelectedItem;

            DeltaParameters.FirmNumber = corFirm.NR;
            DeltaParameters.PeriodNumber = corPeriod.NR;

            // Order matters: the settings are read, and the program is switched to the chosen firm
            // and period while Write runs. The second ProgramBilgileriniAyarla call then restores
            // the firm and period captured in Init, so the rest of the application keeps working
            // on them.
            var service = new SettingsService();

            var settings = service.Read();

            ProgramBilgileriniAyarla(DeltaParameters.FirmNumber, DeltaParameters.PeriodNumber);

            service.Write(settings);

            ProgramBilgileriniAyarla(CurrentFirmNumber, CurrentPeriodNumber);

            this.ShowInfo("Parametreler kaydedildi", "Bilgi");
        }

        /// <summary>
        /// Points LogoDbSettings and the shared Program firm, period and service contexts at the
        /// given numbers. First throws InvalidOperationException if no firm has that number or that
        /// firm has no period with that number. The period context is built from the firm context,
        /// so the firm context must be set before it.
        /// </summary>
        private void ProgramBilgileriniAyarla(int firmNumber, int periodNumber)
        {
            LogoDbSettings.FirmNumber = firmNumber;
            LogoDbSettings.PeriodNumber = periodNumber;


            List<L_CAPIFIRM> liFirms = Program.LogoContext.CAPIFIRM.Listele();
            List<L_CAPIPERIOD> liPeriods = Program.LogoContext.CAPIPERIOD.Listele();

            Program.CAPIFIRM = liFirms.First(x => x.NR == LogoDbSettings.FirmNumber);
            Program.CAPIPERIOD = liPeriods.First(x => x.FIRMNR == LogoDbSettings.FirmNumber && x.NR == LogoDbSettings.PeriodNumber);

            Program.FirmContext = Program.LogoContext.GetFirmContext(Program.CAPIFIRM.NR);
            Program.PeriodContext = Program.FirmContext.GetPeriodContext(Program.CAPIPERIOD.NR);

            Program.FirmServiceContext = new FirmServiceContext(Program.FirmContext);
            Program.PeriodServiceContext = new PeriodServiceContext(Program.PeriodContext);
        }

        private void FormDeltaParameters_Load(object sender, EventArgs e)
        {
            
        }

        void LoadFirms()
        {
            // The saved firm is chosen when it is in the list, otherwise the first firm; with no
            // firms the combo text is cleared.
            var liFirm = Program.LogoContext.CAPIFIRM.Listele();

            cbFirm.Properties.Items.Clear();
            cbFirm.Properties.Items.AddRange(liFirm);

            if (liFirm.Count > 0)
            {
                if (_firmNo > 0 && liFirm.Any(x => x.NR == _firmNo))
                {
                    cbFirm.SelectedItem = liFirm.First(x => x.NR == _firmNo);
                    _firmNo = 0;
                    return;
                }

                cbFirm.SelectedIndex = 0;
                return;
            }

            cbFirm.Text = string.Empty;
        }

        void LoadPeriods()
        {
            // Items are cleared before the null check, so with no firm selected the period list is
            // left empty.
            cbPeriod.Properties.Items.Clear();

            L_CAPIFIRM corFirm = (L_CAPIFIRM)cbFirm.SelectedItem;

            if (corFirm == null)
                return;

            var liPeriod = Program.LogoContext.CAPIPERIOD.FirmaDonemleriniAl(corFirm.NR);

            cbPeriod.Properties.Items.AddRange(liPeriod);

            // A saved period that belongs to this firm wins; otherwise the last period is chosen.
            // Example: periods 1, 2, 3 with a saved number of 5, or 0 after it was used, select
            // index 2, which is period 3.
            if (liPeriod.Count > 0)
            {
                if (_periodNo > 0 && liPeriod.Any(x => x.NR == _periodNo))
                {
                    cbPeriod.SelectedItem = liPeriod.First(x => x.NR == _periodNo);
                    _periodNo = 0;
                    return;
                }

                cbPeriod.SelectedIndex = liPeriod.Count - 1;
                return;
            }

            cbPeriod.Text = string.Empty;
        }

        /// <summary>
        /// Each firm change rebuilds the period list; once the saved period has been used,
        /// _periodNo is 0 and the new firm's last period gets selected.
        /// </summary>
        private void cbFirm_SelectedIndexChanged(object sender, EventArgs e)
        {
            LoadPeriods();
        }
    }
}
