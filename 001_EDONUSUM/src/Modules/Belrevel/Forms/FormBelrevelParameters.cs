/*
 * Edits the Belrevel module's stored settings: Init copies each BelrevelParameters value into its
 * control, and btnOk_Click copies the controls back. The firm and period combos are linked:
 * picking a firm reloads that firm's periods through cbFirm_SelectedIndexChanged. Saving also
 * rewrites the operator-name file. It then switches the program to the chosen firm and period
 * around the settings write, and switches back to the firm and period captured in Init.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using E_DONUSUM.Data;
using E_DONUSUM.Helpers;
using E_DONUSUM.Models;
using E_DONUSUM.Modules.Belrevel.Data;
using Logo.Models;

namespace E_DONUSUM.Modules.Belrevel.Forms
{
    /// <summary>
    /// Settings dialog for the Belrevel module; the chosen firm and period are saved without changing
    /// the firm and period the running program works on.
    /// </summary>
    public class FormBelrevelParameters : XtraForm
    {
        /// <summary>
        /// Operator names are kept one per line in a file beside the executable. LoadOperators
        /// reads this file and SaveOperators rewrites it whole.
        /// </summary>
        private readonly static string s_operatorsFileName = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "belrevel_operators.solretor");

        /// <summary>
        /// Saved firm number waiting to be preselected. LoadFirms sets it to 0 once it has been
        /// matched, so later reloads fall back to the default choice.
        /// </summary>
        private int _firmNo;
        /// <summary>
        /// Saved period number waiting to be preselected. LoadPeriods sets it to 0 once matched;
        /// Init sets it again before its second LoadPeriods call.
        /// </summary>
        private int _periodNo;
        /// <summary>
        /// The program's firm and period when the dialog opened; btnOk_Click restores them after
        /// saving.
        /// </summary>
        public int CurrentFirmNumber { get; private set; }
        public int CurrentPeriodNumber { get; private set; }

        System.Data.SqlClient.SqlConnection Connection = new System.Data.SqlClient.SqlConnection();

        private System.ComponentModel.IContainer components = null;

        public FormBelrevelParameters()
        {
            InitializeComponent();
            Init();
        }

        void Init()
        {
            LoadOperators();

            CurrentFirmNumber = LogoDbSettings.FirmNumber;
            CurrentPeriodNumber = LogoDbSettings.PeriodNumber;
            _firmNo = BelrevelParameters.FirmNumber;
            _periodNo = BelrevelParameters.PeriodNumber;

            cbCariEslestirme.Properties.AddEnum<BelrevelCariHesapEslestirmeAlani>();
            cbMalzemeEslestirme.Properties.AddEnum<BelrevelMalzemeEslestirmeAlani>();

            // The stored enum value is used as the item index, so value 1 selects the second item
            // added by AddEnum.
            cbCariEslestirme.SelectedIndex = (int)BelrevelParameters.CariHesapEslestirmeAlani;
            cbMalzemeEslestirme.SelectedIndex = (int)BelrevelParameters.MalzemeEslestirmeAlani;

            teTasiyiciKodu.Text = BelrevelParameters.TasiyiciKodu;
            teFirmaVergiNo.Text = BelrevelParameters.FirmaVergiNo;
            cbOperator.Text = BelrevelParameters.Operator;
            cbVeritabaniButonunuGizle.Checked = BelrevelParameters.VeritabaniButonGizle;
            cbParametrelerButonunuGizle.Checked = BelrevelParameters.ParametreButonGizle;
            cbLogoNoButonunuGizle.Checked = BelrevelParameters.LogoFisNoButonGizle;

            cboxCariAktarma.Checked = BelrevelParameters.CariAktarmi;

            teIrsaliyeIsYeri.Text = BelrevelParameters.IrsaliyeIsYeri;
            teIrsaliyeAmber.Text = BelrevelParameters.IrsaliyeAmber;
            teCariIsYeri.Text = BelrevelParameters.CariIsYeri;
            teCariAmber.Text = BelrevelParameters.CariAmber;

            // Firms must load first: LoadPeriods reads the selected firm and returns early with an
            // empty list when there is none. Selecting the firm already loaded its periods and
            // cleared the saved period, so the saved period is set again for this load.
            LoadFirms();
            _periodNo = BelrevelParameters.PeriodNumber;
            LoadPeriods();
        }

        /// <summary>
        /// Both combos must have a selection when this runs, because a null firm or period makes
        /// reading NR throw. The operator file is written before the parameters are assigned.
        /// </summary>
        void btnOk_Click(object sender, EventArgs e)
        {
            SaveOperators();

            BelrevelParameters.CariHesapEslestirmeAlani = (BelrevelCariHesapEslestirmeAlani)((ImageComboBoxItem)cbCariEslestirme.SelectedItem).Value;
            BelrevelParameters.MalzemeEslestirmeAlani = (BelrevelMalzemeEslestirmeAlani)((ImageComboBoxItem)cbMalzemeEslestirme.SelectedItem).Value;
            BelrevelParameters.TasiyiciKodu = teTasiyiciKodu.Text;
            BelrevelParameters.FirmaVergiNo = teFirmaVergiNo.Text;
            BelrevelParameters.Operator = cbOperator.Text;
            BelrevelParameters.VeritabaniButonGizle = cbVeritabaniButonunuGizle.Checked;
            BelrevelParameters.ParametreButonGizle = cbParametrelerButonunuGizle.Checked;
            BelrevelParameters.LogoFisNoButonGizle = cbLogoNoButonunuGizle.Checked;
            BelrevelParameters.CariAktarmi = cboxCariAktarma.Checked;

            BelrevelParameters.IrsaliyeIsYeri = teIrsaliyeIsYeri.Text;
            BelrevelParameters.IrsaliyeAmber = teIrsaliyeAmber.Text;
            BelrevelParameters.CariIsYeri = teCariIsYeri.Text;
            BelrevelParameters.CariAmber = teCariAmber.Text;

            var firm = (L_CAPIFIRM)cbFirm.SelectedItem;
            var period = (L_CAPIPERIOD)cbPeriod.SelectedItem;

            BelrevelParameters.FirmNumber = (int)firm.NR;
            BelrevelParameters.PeriodNumber = (int)period.NR;

            // The settings are read before the switch to the chosen firm and period and written
            // while that switch is in effect. The second call then puts the program back on its
            // own firm and period.
            var s = new SettingsService();
            var settings = s.Read();

            ProgramBilgileriniAyarla(BelrevelParameters.FirmNumber, BelrevelParameters.PeriodNumber);

            s.Write(settings);
            ProgramBilgileriniAyarla(CurrentFirmNumber, CurrentPeriodNumber);

            // Saving leaves the dialog open, because btnOk sets no DialogResult; only Kapat closes
            // it.
            this.ShowInfo("Parametreler kaydedildi", "Bilgi");
        }

        /// <summary>
        /// If the file is missing, the combo stays empty. Blank or whitespace-only lines are
        /// skipped.
        /// </summary>
        void LoadOperators()
        {
            cbOperator.Properties.Items.Clear();
            if (!File.Exists(s_operatorsFileName))
                return;

            var names = File.ReadAllLines(s_operatorsFileName);
            foreach (var name in names)
            {
                if (!String.IsNullOrWhiteSpace(name))
                {
                    cbOperator.Properties.Items.Add(name);
                }
            }
        }

        /// <summary>
        /// The typed name is added only when it is not already listed. For example, items A,B with
        /// text C write A,B,C, while text A writes A,B. Empty text writes a blank line, which
        /// LoadOperators skips on the next load.
        /// </summary>
        void SaveOperators()
        {
            var names = cbOperator.Properties.Items.Cast<String>().ToList();

            if (!names.Contains(cbOperator.Text))
                names.Add(cbOperator.Text);

            File.WriteAllLines(s_operatorsFileName, names.ToArray());
        }

        /// <summary>
        /// Changes program-wide state. It sets LogoDbSettings, then reloads the lists of firms and
        /// periods and picks the ones matching those numbers; First throws if either is missing.
        /// The period context is built from the new firm context, so the firm must be set first.
        /// </summary>
        void ProgramBilgileriniAyarla(int firmNumber, int periodNumber)
        {
            LogoDbSettings.FirmNumber = firmNumber;
            LogoDbSettings.PeriodNumber = periodNumber;

            var firms = Program.LogoContext.CAPIFIRM.Listele();
            var periods = Program.LogoContext.CAPIPERIOD.Listele();

            Program.CAPIFIRM = firms.First(x => x.NR == LogoDbSettings.FirmNumber);
            Program.CAPIPERIOD = periods.First(x => x.FIRMNR == LogoDbSettings.FirmNumber && x.NR == LogoDbSettings.PeriodNumber);

            Program.FirmContext = Program.LogoContext.GetFirmContext((int)Program.CAPIFIRM.NR);
            Program.PeriodContext = Program.FirmContext.GetPeriodContext((int)Program.CAPIPERIOD.NR);

            Program.FirmServiceContext = new Logo.Services.FirmServiceContext(Program.FirmContext);
            Program.PeriodServiceContext = new Logo.Services.PeriodServiceContext(Program.PeriodContext);
        }

        #region Cari Firma ve Donem Alanlari
        /// <summary>
        /// Selects the saved firm if it exists, and otherwise the first firm. Setting the selection
        /// raises SelectedIndexChanged, which runs LoadPeriods for that firm.
        /// </summary>
        void LoadFirms()
        {
            List<L_CAPIFIRM> firms = Program.LogoContext.CAPIFIRM.Listele();

            cbFirm.Properties.Items.Clear();
            cbFirm.Properties.Items.AddRange(firms);

            if (firms.Count > 0)
            {
                if (_firmNo > 0 && firms.Any(x => x.NR == _firmNo))
                {
                    cbFirm.SelectedItem = firms.First(x => x.NR == _firmNo);
                    _firmNo = 0;
                }
                else
                {
                    cbFirm.SelectedIndex = 0;
                }
            }
            else
            {
                cbFirm.Text = String.Empty;
            }
        }

        /// <summary>
        /// Selects the saved period if this firm has it, and otherwise the last period. For
        /// example, with three periods and no match, index 2 is selected. With no firm selected,
        /// the list is left empty.
        /// </summary>
        void LoadPeriods()
        {
            cbPeriod.Properties.Items.Clear();
            L_CAPIFIRM firm = (L_CAPIFIRM)cbFirm.SelectedItem;

            if (firm == null) return;

            var periods = Program.LogoContext.CAPIPERIOD.FirmaDonemleriniAl((int)firm.NR);
            cbPeriod.Properties.Items.AddRange(periods);

            if (periods.Count > 0)
            {
                if (_periodNo > 0 && periods.Any(x => x.NR == _periodNo))
                {
                    cbPeriod.SelectedItem = periods.First(x => x.NR == _periodNo);
                    _periodNo = 0;
                }
                else
                {
                    cbPeriod.SelectedIndex = periods.Count - 1;
                }
            }
            else
            {
                cbPeriod.Text = String.Empty;
            }
        }

        /// <summary>
        /// Wired in InitializeComponent, so every firm change, including the one made in LoadFirms,
        /// reloads the period list.
        /// </summary>
        private void cbFirm_SelectedIndexChanged(object sender, EventArgs e)
        {
            LoadPeriods();
        }

        #endregion

        #region Designer

        /// <summary>
        /// Standard designer cleanup: disposes the components container, if one was created, before
        /// the base form.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private LabelControl labelControl1;
        private LabelControl labelControl2;
        private ImageComboBoxEdit cbCariEslestirme;
        private ImageComboBoxEdit cbMalzemeEslestirme;
        private SimpleButton btnOk;
        private SimpleButton btnCancel;
        private CheckEdit cbVeritabaniButonunuGizle;
        private CheckEdit cbParametrelerButonunuGizle;
        private CheckEdit cbLogoNoButonunuGizle;
        private LabelControl labelControl3;
        private TextEdit teTasiyiciKodu;
        private LabelControl labelControl4;
        private TextEdit teFirmaVergiNo;
        private LabelControl labelControl5;
        private ComboBoxEdit cbOperator;
        private DevExpress.XtraEditors.GroupControl groupControl2;
        private DevExpress.XtraEditors.TextEdit teCariAmber;
        private LabelControl labelControl11;
        private DevExpress.XtraEditors.TextEdit teCariIsYeri;
        private LabelControl labelControl12;
        private DevExpress.XtraEditors.GroupControl groupControl1;
        private DevExpress.XtraEditors.TextEdit teIrsaliyeAmber;
        private LabelControl labelControl10;
        private DevExpress.XtraEditors.TextEdit teIrsaliyeIsYeri;
        private LabelControl labelControl9;
        public CheckEdit cboxCariAktarma;
        public ComboBoxEdit cbPeriod;
        public ComboBoxEdit cbFirm;
        private LabelControl labelControl8;
        private LabelControl labelControl7;

        /// <summary>
        /// Designer layout. btnCancel is both the form's CancelButton and returns
        /// DialogResult.Cancel, so Escape or Kapat closes without saving. The text fields are
        /// limited to 12 characters, and the four İş Yeri/Amber fields start at "0".
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormBelrevelParameters));
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.cbCariEslestirme = new DevExpress.XtraEditors.ImageComboBoxEdit();
            this.cbMalzemeEslestirme = new DevExpress.XtraEditors.ImageComboBoxEdit();
            this.btnOk = new DevExpress.XtraEditors.SimpleButton();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.cbVeritabaniButonunuGizle = new DevExpress.XtraEditors.CheckEdit();
            this.cbParametrelerButonunuGizle = new DevExpress.XtraEditors.CheckEdit();
            this.cbLogoNoButonunuGizle = new DevExpress.XtraEditors.CheckEdit();
            this.labelControl3 = new DevExpress.XtraEditors.LabelControl();
            this.teTasiyiciKodu = new DevExpress.XtraEditors.TextEdit();
            this.labelControl4 = new DevExpress.XtraEditors.LabelControl();
            this.teFirmaVergiNo = new DevExpress.XtraEditors.TextEdit();
            this.labelControl5 = new DevExpress.XtraEditors.LabelControl();
            this.cbOperator = new DevExpress.XtraEditors.ComboBoxEdit();
            this.groupControl2 = new DevExpress.XtraEditors.GroupControl();
            this.teCariAmber = new DevExpress.XtraEditors.TextEdit();
            this.labelControl11 = new DevExpress.XtraEditors.LabelControl();
            this.teCariIsYeri = new DevExpress.XtraEditors.TextEdit();
            this.labelControl12 = new DevExpress.XtraEditors.LabelControl();
            this.groupControl1 = new DevExpress.XtraEditors.GroupControl();
            this.teIrsaliyeAmber = new DevExpress.XtraEditors.TextEdit();
            this.labelControl10 = new DevExpress.XtraEditors.LabelControl();
            this.teIrsaliyeIsYeri = new DevExpress.XtraEditors.TextEdit();
            this.labelControl9 = new DevExpress.XtraEditors.LabelControl();
            this.cboxCariAktarma = new DevExpress.XtraEditors.CheckEdit();
            this.cbPeriod = new DevExpress.XtraEditors.ComboBoxEdit();
            this.cbFirm = new DevExpress.XtraEditors.ComboBoxEdit();
            this.labelControl8 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl7 = new DevExpress.XtraEditors.LabelControl();
            ((System.ComponentModel.ISupportInitialize)(this.cbCariEslestirme.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbMalzemeEslestirme.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbVeritabaniButonunuGizle.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbParametrelerButonunuGizle.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbLogoNoButonunuGizle.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.teTasiyiciKodu.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.teFirmaVergiNo.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbOperator.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupControl2)).BeginInit();
            this.groupControl2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.teCariAmber.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.teCariIsYeri.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupControl1)).BeginInit();
            this.groupControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.teIrsaliyeAmber.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.teIrsaliyeIsYeri.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboxCariAktarma.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPeriod.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbFirm.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // labelControl1
            // 
            this.labelControl1.Location = new System.Drawing.Point(29, 24);
            this.labelControl1.Name = "labelControl1";
            this.labelControl1.Size = new System.Drawing.Size(133, 13);
            this.labelControl1.TabIndex = 0;
            this.labelControl1.Text = "Cari Hesap Eşleştirme Alanı:";
            // 
            // labelControl2
            // 
            this.labelControl2.Location = new System.Drawing.Point(26, 50);
            this.labelControl2.Name = "labelControl2";
            this.labelControl2.Size = new System.Drawing.Size(136, 13);
            this.labelControl2.TabIndex = 2;
            this.labelControl2.Text = "Beton Kodu Eşleştirme Alanı:";
            // 
            // cbCariEslestirme
            // 
            this.cbCariEslestirme.Location = new System.Drawing.Point(168, 21);
            this.cbCariEslestirme.Name = "cbCariEslestirme";
            this.cbCariEslestirme.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbCariEslestirme.Size = new System.Drawing.Size(178, 20);
            this.cbCariEslestirme.TabIndex = 1;
            // 
            // cbMalzemeEslestirme
            // 
            this.cbMalzemeEslestirme.Location = new System.Drawing.Point(168, 47);
            this.cbMalzemeEslestirme.Name = "cbMalzemeEslestirme";
            this.cbMalzemeEslestirme.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbMalzemeEslestirme.Size = new System.Drawing.Size(178, 20);
            this.cbMalzemeEslestirme.TabIndex = 3;
            // 
            // btnOk
            // 
            this.btnOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
            this.btnOk.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnOk.ImageOptions.Image")));
            this.btnOk.Location = new System.Drawing.Point(102, 440);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(85, 30);
            this.btnOk.TabIndex = 13;
            this.btnOk.Text = "Kaydet";
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnCancel.ImageOptions.Image")));
            this.btnCancel.Location = new System.Drawing.Point(193, 440);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(85, 30);
            this.btnCancel.TabIndex = 14;
            this.btnCancel.Text = "Kapat";
            // 
            // cbVeritabaniButonunuGizle
            // 
            this.cbVeritabaniButonunuGizle.Location = new System.Drawing.Point(29, 287);
            this.cbVeritabaniButonunuGizle.Name = "cbVeritabaniButonunuGizle";
            this.cbVeritabaniButonunuGizle.Properties.Caption = "Veritabanı Ayar Butonunu Gizle";
            this.cbVeritabaniButonunuGizle.Size = new System.Drawing.Size(224, 19);
            this.cbVeritabaniButonunuGizle.TabIndex = 10;
            // 
            // cbParametrelerButonunuGizle
            // 
            this.cbParametrelerButonunuGizle.Location = new System.Drawing.Point(29, 312);
            this.cbParametrelerButonunuGizle.Name = "cbParametrelerButonunuGizle";
            this.cbParametrelerButonunuGizle.Properties.Caption = "Parametreler Butonunu Gizle";
            this.cbParametrelerButonunuGizle.Size = new System.Drawing.Size(224, 19);
            this.cbParametrelerButonunuGizle.TabIndex = 11;
            // 
            // cbLogoNoButonunuGizle
            // 
            this.cbLogoNoButonunuGizle.Location = new System.Drawing.Point(29, 337);
            this.cbLogoNoButonunuGizle.Name = "cbLogoNoButonunuGizle";
            this.cbLogoNoButonunuGizle.Properties.Caption = "Logo Fiş No Butonunu Gizle";
            this.cbLogoNoButonunuGizle.Size = new System.Drawing.Size(224, 19);
            this.cbLogoNoButonunuGizle.TabIndex = 12;
            // 
            // labelControl3
            // 
            this.labelControl3.Location = new System.Drawing.Point(97, 76);
            this.labelControl3.Name = "labelControl3";
            this.labelControl3.Size = new System.Drawing.Size(65, 13);
            this.labelControl3.TabIndex = 4;
            this.labelControl3.Text = "Taşıyıcı Kodu:";
            // 
            // teTasiyiciKodu
            // 
            this.teTasiyiciKodu.Location = new System.Drawing.Point(168, 73);
            this.teTasiyiciKodu.Name = "teTasiyiciKodu";
            this.teTasiyiciKodu.Properties.MaxLength = 12;
            this.teTasiyiciKodu.Size = new System.Drawing.Size(178, 20);
            this.teTasiyiciKodu.TabIndex = 5;
            // 
            // labelControl4
            // 
            this.labelControl4.Location = new System.Drawing.Point(89, 102);
            this.labelControl4.Name = "labelControl4";
            this.labelControl4.Size = new System.Drawing.Size(73, 13);
            this.labelControl4.TabIndex = 6;
            this.labelControl4.Text = "Firma Vergi No:";
            // 
            // teFirmaVergiNo
            // 
            this.teFirmaVergiNo.Location = new System.Drawing.Point(168, 99);
            this.teFirmaVergiNo.Name = "teFirmaVergiNo";
            this.teFirmaVergiNo.Properties.MaxLength = 12;
            this.teFirmaVergiNo.Size = new System.Drawing.Size(178, 20);
            this.teFirmaVergiNo.TabIndex = 7;
            // 
            // labelControl5
            // 
            this.labelControl5.Location = new System.Drawing.Point(114, 128);
            this.labelControl5.Name = "labelControl5";
            this.labelControl5.Size = new System.Drawing.Size(48, 13);
            this.labelControl5.TabIndex = 8;
            this.labelControl5.Text = "Operatör:";
            // 
            // cbOperator
            // 
            this.cbOperator.Location = new System.Drawing.Point(168, 125);
            this.cbOperator.Name = "cbOperator";
            this.cbOperator.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbOperator.Size = new System.Drawing.Size(178, 20);
            this.cbOperator.TabIndex = 9;
            // 
            // groupControl2
            // 
            this.groupControl2.Controls.Add(this.teCariAmber);
            this.groupControl2.Controls.Add(this.labelControl11);
            this.groupControl2.Controls.Add(this.teCariIsYeri);
            this.groupControl2.Controls.Add(this.labelControl12);
            this.groupControl2.Location = new System.Drawing.Point(193, 167);
            this.groupControl2.Name = "groupControl2";
            this.groupControl2.Size = new System.Drawing.Size(174, 84);
            this.groupControl2.TabIndex = 42;
            this.groupControl2.Text = "Cari Firması";
            // 
            // teCariAmber
            // 
            this.teCariAmber.EditValue = "0";
            this.teCariAmber.Location = new System.Drawing.Point(51, 49);
            this.teCariAmber.Name = "teCariAmber";
            this.teCariAmber.Properties.MaxLength = 12;
            this.teCariAmber.Size = new System.Drawing.Size(102, 20);
            this.teCariAmber.TabIndex = 30;
            // 
            // labelControl11
            // 
            this.labelControl11.Location = new System.Drawing.Point(8, 52);
            this.labelControl11.Name = "labelControl11";
            this.labelControl11.Size = new System.Drawing.Size(35, 13);
            this.labelControl11.TabIndex = 29;
            this.labelControl11.Text = "Amber:";
            // 
            // teCariIsYeri
            // 
            this.teCariIsYeri.EditValue = "0";
            this.teCariIsYeri.Location = new System.Drawing.Point(51, 23);
            this.teCariIsYeri.Name = "teCariIsYeri";
            this.teCariIsYeri.Properties.MaxLength = 12;
            this.teCariIsYeri.Size = new System.Drawing.Size(102, 20);
            this.teCariIsYeri.TabIndex = 28;
            // 
            // labelControl12
            // 
            this.labelControl12.Location = new System.Drawing.Point(8, 26);
            this.labelControl12.Name = "labelControl12";
            this.labelControl12.Size = new System.Drawing.Size(34, 13);
            this.labelControl12.TabIndex = 27;
            this.labelControl12.Text = "İş Yeri:";
            // 
            // groupControl1
            // 
            this.groupControl1.Controls.Add(this.teIrsaliyeAmber);
            this.groupControl1.Controls.Add(this.labelControl10);
            this.groupControl1.Controls.Add(this.teIrsaliyeIsYeri);
            this.groupControl1.Controls.Add(this.labelControl9);
            this.groupControl1.Location = new System.Drawing.Point(12, 167);
            this.groupControl1.Name = "groupControl1";
            this.groupControl1.Size = new System.Drawing.Size(174, 84);
            this.groupControl1.TabIndex = 41;
            this.groupControl1.Text = "İrsaliye Firması";
            // 
            // teIrsaliyeAmber
            // 
            this.teIrsaliyeAmber.EditValue = "0";
            this.teIrsaliyeAmber.Location = new System.Drawing.Point(51, 49);
            this.teIrsaliyeAmber.Name = "teIrsaliyeAmber";
            this.teIrsaliyeAmber.Properties.MaxLength = 12;
            this.teIrsaliyeAmber.Size = new System.Drawing.Size(102, 20);
            this.teIrsaliyeAmber.TabIndex = 30;
            // 
            // labelControl10
            // 
            this.labelControl10.Location = new System.Drawing.Point(8, 52);
            this.labelControl10.Name = "labelControl10";
            this.labelControl10.Size = new System.Drawing.Size(35, 13);
            this.labelControl10.TabIndex = 29;
            this.labelControl10.Text = "Amber:";
            // 
            // teIrsaliyeIsYeri
            // 
            this.teIrsaliyeIsYeri.EditValue = "0";
            this.teIrsaliyeIsYeri.Location = new System.Drawing.Point(51, 23);
            this.teIrsaliyeIsYeri.Name = "teIrsaliyeIsYeri";
            this.teIrsaliyeIsYeri.Properties.MaxLength = 12;
            this.teIrsaliyeIsYeri.Size = new System.Drawing.Size(102, 20);
            this.teIrsaliyeIsYeri.TabIndex = 28;
            // 
            // labelControl9
            // 
            this.labelControl9.Location = new System.Drawing.Point(8, 26);
            this.labelControl9.Name = "labelControl9";
            this.labelControl9.Size = new System.Drawing.Size(34, 13);
            this.labelControl9.TabIndex = 27;
            this.labelControl9.Text = "İş Yeri:";
            // 
            // cboxCariAktarma
            // 
            this.cboxCariAktarma.Location = new System.Drawing.Point(29, 264);
            this.cboxCariAktarma.Name = "cboxCariAktarma";
            this.cboxCariAktarma.Properties.Caption = "Cari";
            this.cboxCariAktarma.Size = new System.Drawing.Size(75, 19);
            this.cboxCariAktarma.TabIndex = 43;
            // 
            // cbPeriod
            // 
            this.cbPeriod.Location = new System.Drawing.Point(77, 397);
            this.cbPeriod.Name = "cbPeriod";
            this.cbPeriod.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbPeriod.Size = new System.Drawing.Size(269, 20);
            this.cbPeriod.TabIndex = 47;
            // 
            // cbFirm
            // 
            this.cbFirm.Location = new System.Drawing.Point(77, 371);
            this.cbFirm.Name = "cbFirm";
            this.cbFirm.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbFirm.Size = new System.Drawing.Size(269, 20);
            this.cbFirm.TabIndex = 46;
            this.cbFirm.SelectedIndexChanged += new System.EventHandler(this.cbFirm_SelectedIndexChanged);
            // 
            // labelControl8
            // 
            this.labelControl8.Location = new System.Drawing.Point(33, 405);
            this.labelControl8.Name = "labelControl8";
            this.labelControl8.Size = new System.Drawing.Size(37, 13);
            this.labelControl8.TabIndex = 45;
            this.labelControl8.Text = "Dönem:";
            // 
            // labelControl7
            // 
            this.labelControl7.Location = new System.Drawing.Point(18, 379);
            this.labelControl7.Name = "labelControl7";
            this.labelControl7.Size = new System.Drawing.Size(52, 13);
            this.labelControl7.TabIndex = 44;
            this.labelControl7.Text = "Cari Firma:";
            // 
            // FormBelrevelParameters
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(379, 483);
            this.Controls.Add(this.cbPeriod);
            this.Controls.Add(this.cbFirm);
            this.Controls.Add(this.labelControl8);
            this.Controls.Add(this.labelControl7);
            this.Controls.Add(this.cboxCariAktarma);
            this.Controls.Add(this.groupControl2);
            this.Controls.Add(this.groupControl1);
            this.Controls.Add(this.cbOperator);
            this.Controls.Add(this.teFirmaVergiNo);
            this.Controls.Add(this.teTasiyiciKodu);
            this.Controls.Add(this.cbLogoNoButonunuGizle);
            this.Controls.Add(this.cbParametrelerButonunuGizle);
            this.Controls.Add(this.cbVeritabaniButonunuGizle);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOk);
            this.Controls.Add(this.cbMalzemeEslestirme);
            this.Controls.Add(this.cbCariEslestirme);
            this.Controls.Add(this.labelControl5);
            this.Controls.Add(this.labelControl4);
            this.Controls.Add(this.labelControl3);
            this.Controls.Add(this.labelControl2);
            this.Controls.Add(this.labelControl1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FormBelrevelParameters";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Parametreler";
            ((System.ComponentModel.ISupportInitialize)(this.cbCariEslestirme.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbMalzemeEslestirme.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbVeritabaniButonunuGizle.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbParametrelerButonunuGizle.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbLogoNoButonunuGizle.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.teTasiyiciKodu.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.teFirmaVergiNo.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbOperator.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupControl2)).EndInit();
            this.groupControl2.ResumeLayout(false);
            this.groupControl2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.teCariAmber.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.teCariIsYeri.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupControl1)).EndInit();
            this.groupControl1.ResumeLayout(false);
            this.groupControl1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.teIrsaliyeAmber.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.teIrsaliyeIsYeri.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboxCariAktarma.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPeriod.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbFirm.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion
    }
}
