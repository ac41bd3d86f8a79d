/*
 * Lets the user choose, for the current firm, which numbering template is used for each
 * e-document, invoice and dispatch type, plus a default module and an invoice-copy option. Init
 * runs GetData first, because the editor setup reads the template lists and _settings that GetData
 * fills. It then gives every grid row a lookup editor of templates valid today and defaults any
 * unset row to the first of them. Both property grids edit the same FicheNumbers object, which
 * btnOk_Click writes back through SettingsService together with the module and checkbox values.
 */
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraVerticalGrid.Rows;
using E_DONUSUM.Data;
using E_DONUSUM.Models;
using E_DONUSUM.Models.Logo;
using Logo;
using Logo.Models;
using System;
using System.Collections.Generic;
using System.Linq;

namespace E_DONUSUM.Forms
{
    public partial class SettingsForm : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// Template lists for the current firm; the four Cari lists are filled by the same queries
        /// as the four above them and feed the Cari Fiş Şablonları tab.
        /// </summary>
        List<L_LDOCNUM> _eFaturaEArsivSablonlari;
        List<L_LDOCNUM> _eIrsaliyeSablonlari;
        List<L_LDOCNUM> _faturaSablonlari;
        List<L_LDOCNUM> _irsaliyeSablonlari;
        List<L_LDOCNUM> _eFaturaEArsivSablonlariCari;
        List<L_LDOCNUM> _eIrsaliyeSablonlariCari;
        List<L_LDOCNUM> _faturaSablonlariCari;
        List<L_LDOCNUM> _irsaliyeSablonlariCari;
        Models.Settings _settings;

        public SettingsForm()
        {
            InitializeComponent();
            Init();
        }

        void Init()
        {
            GetData();
            // Both grids get the same FicheNumbers instance, so a value picked in one tab also
            // shows in the other, and both are saved as one object.
            pgcFisSablonlari.SelectedObject = _settings.FicheNumbers;
            pgcCariFisSablonlari.SelectedObject = _settings.FicheNumbers;

            SetEditorsEFaturaEArsiv();
            // Rows[0] holds the e-document rows handled above; the children of Rows[1] and Rows[2]
            // must have field names that are member names of INVOICE_TRCODE and STFICHE_TRCODE
            // respectively, or Enum.Parse in SetEditors throws.
            SetEditors(typeof(INVOICE_TRCODE), _faturaSablonlariCari, pgcCariFisSablonlari.Rows[1].ChildRows.Cast<EditorRow>().ToList());
            SetEditors(typeof(STFICHE_TRCODE), _irsaliyeSablonlariCari, pgcCariFisSablonlari.Rows[2].ChildRows.Cast<EditorRow>().ToList());
            SetEditors(typeof(INVOICE_TRCODE), _faturaSablonlari, pgcFisSablonlari.Rows[1].ChildRows.Cast<EditorRow>().ToList());
            SetEditors(typeof(STFICHE_TRCODE), _irsaliyeSablonlari, pgcFisSablonlari.Rows[2].ChildRows.Cast<EditorRow>().ToList());
        }

        void GetData()
        {
            _eFaturaEArsivSablonlari = Program.LogoContext.LDOCNUM.EFaturaEArsivSablonlariniBul(Program.CAPIFIRM.NR);
            _eIrsaliyeSablonlari = Program.LogoContext.LDOCNUM.EIrsaliyeSablonBul(Program.CAPIFIRM.NR);
            _faturaSablonlari = Program.LogoContext.LDOCNUM.FaturaSablonlariniBul(Program.CAPIFIRM.NR);
            _irsaliyeSablonlari = Program.LogoContext.LDOCNUM.IrsaliyeSablonlariniBul(Program.CAPIFIRM.NR);

            _eFaturaEArsivSablonlariCari = Program.LogoContext.LDOCNUM.EFaturaEArsivSablonlariniBul(Program.CAPIFIRM.NR);
            _eIrsaliyeSablonlariCari = Program.LogoContext.LDOCNUM.EIrsaliyeSablonBul(Program.CAPIFIRM.NR);
            _faturaSablonlariCari = Program.LogoContext.LDOCNUM.FaturaSablonlariniBul(Program.CAPIFIRM.NR);
            _irsaliyeSablonlariCari = Program.LogoContext.LDOCNUM.IrsaliyeSablonlariniBul(Program.CAPIFIRM.NR);

            // Read must run before Init touches _settings.FicheNumbers, which would be null
            // otherwise.
            var settingsService = new SettingsService();

            _settings = settingsService.Read();

            cbVarsayilanModul.Properties.Items.Clear();
            cbVarsayilanModul.Properties.AddEnum<Modul>();
            var vm = settingsService.VarsayilanModul;
            // Selects the item whose enum value matches the saved module; if none matches, nothing
            // is selected, and btnOk_Click then saves Modul.Hicbiri.
            foreach (ImageComboBoxItem mo in cbVarsayilanModul.Properties.Items)
                if ((Modul)mo.Value == vm)
                    cbVarsayilanModul.SelectedItem = mo;
            ceFaturaKopyalamaSadeceHizmetSatirlari.Checked = settingsService.FaturaKopyalamaSadeceHizmetSatirlari;
        }

        void SetEditorsEFaturaEArsiv()
        {
            var today = DateTime.Now.Date;
            // DOCIDEN 1, 2 and 3 split the e-document templates into the lists for the EFatura,
            // EArsiv and EArsivInternet rows, keeping only those whose effective dates include
            // today, both ends inclusive; the e-Irsaliye list below is taken unfiltered.
            var comboBoxItems1 = _eFaturaEArsivSablonlari.Where(x => x.DOCIDEN == 1 && x.EFFSDATE <= today && today <= x.EFFEDATE).Select(x => new ComboBoxItem { LOGICALREF = x.LOGICALREF, NUMBER = x.LASTASGND }).ToList();
            var comboBoxItems2 = _eFaturaEArsivSablonlari.Where(x => x.DOCIDEN == 2 && x.EFFSDATE <= today && today <= x.EFFEDATE).Select(x => new ComboBoxItem { LOGICALREF = x.LOGICALREF, NUMBER = x.LASTASGND }).ToList();
            var comboBoxItems3 = _eFaturaEArsivSablonlari.Where(x => x.DOCIDEN == 3 && x.EFFSDATE <= today && today <= x.EFFEDATE).Select(x => new ComboBoxItem { LOGICALREF = x.LOGICALREF, NUMBER = x.LASTASGND }).ToList();
            var comboBoxItems11 = _eIrsaliyeSablonlari.Select(x => new ComboBoxItem { LOGICALREF = x.LOGICALREF, NUMBER = x.LASTASGND }).ToList();

            // A zero reference counts as unset and is defaulted to the first listed template; with
            // an empty list it stays 0.
            if (_settings.FicheNumbers.EFatura == 0)
                _settings.FicheNumbers.EFatura = comboBoxItems1.FirstOrDefault()?.LOGICALREF ?? 0;
            if (_settings.FicheNumbers.EArsiv == 0)
                _settings.FicheNumbers.EArsiv = comboBoxItems2.FirstOrDefault()?.LOGICALREF ?? 0;
            if (_settings.FicheNumbers.EArsivInternet == 0)
                _settings.FicheNumbers.EArsivInternet = comboBoxItems3.FirstOrDefault()?.LOGICALREF ?? 0;
            if (_settings.FicheNumbers.EIrsaliye == 0)
                _settings.FicheNumbers.EIrsaliye = comboBoxItems11.FirstOrDefault()?.LOGICALREF ?? 0;

            #region Fiş Şablonları Sekmesi

            // Each repository item is shared by the matching row in both grids, so both show the
            // same choices.
            RepositoryItemLookUpEdit comboBoxItems1RepositoryItem = NewEditor();
            comboBoxItems1RepositoryItem.DataSource = comboBoxItems1;
            // Rows are found by position, so ChildRows 0 to 3 must stay in the order EFatura,
            // EArsiv, EArsivInternet, EIrsaliye for the right list to reach each row.
            EditorRow rowEFatura = (EditorRow)pgcFisSablonlari.Rows[0].ChildRows[0];
            rowEFatura.Properties.RowEdit = comboBoxItems1RepositoryItem;

            EditorRow cariRowEFatura = (EditorRow)pgcCariFisSablonlari.Rows[0].ChildRows[0];
            cariRowEFatura.Properties.RowEdit = comboBoxItems1RepositoryItem;

            RepositoryItemLookUpEdit comboBoxItems2RepositoryItem = NewEditor();
            comboBoxItems2RepositoryItem.DataSource = comboBoxItems2;
            EditorRow rowEArsiv = (EditorRow)pgcFisSablonlari.Rows[0].ChildRows[1];
            rowEArsiv.Properties.RowEdit = comboBoxItems2RepositoryItem;

            EditorRow cariRowEArsiv = (EditorRow)pgcCariFisSablonlari.Rows[0].ChildRows[1];
            cariRowEArsiv.Properties.RowEdit = comboBoxItems2RepositoryItem;

            RepositoryItemLookUpEdit comboBoxItems3RepositoryItem = NewEditor();
            comboBoxItems3RepositoryItem.DataSource = comboBoxItems3;
            EditorRow rowEArsivInternet = (EditorRow)pgcFisSablonlari.Rows[0].ChildRows[2];
            rowEArsivInternet.Properties.RowEdit = comboBoxItems3RepositoryItem;

            EditorRow cariRowEArsivInternet = (EditorRow)pgcCariFisSablonlari.Rows[0].ChildRows[2];
            cariRowEArsivInternet.Properties.RowEdit = comboBoxItems3RepositoryItem;

            RepositoryItemLookUpEdit comboBoxItems11RepositoryItem = NewEditor();
            comboBoxItems11RepositoryItem.DataSource = comboBoxItems11;
            EditorRow rowEIrsaliye = (EditorRow)pgcFisSablonlari.Rows[0].ChildRows[3];
            rowEIrsaliye.Properties.RowEdit = comboBoxItems11RepositoryItem;

            EditorRow cariRowEIrsaliye = (EditorRow)pgcCariFisSablonlari.Rows[0].ChildRows[3];
            cariRowEIrsaliye.Properties.RowEdit = comboBoxItems11RepositoryItem;

            #endregion
        }

        /// <summary>
        /// For each row, the field name is parsed into the enum, and its value picks templates by
        /// DOCIDEN; for example, a field parsing to a member with value 8 lists only templates with
        /// DOCIDEN 8 that are effective today. Unboxing with (short) requires the enum's underlying
        /// type to be short, otherwise an InvalidCastException is raised.
        /// </summary>
        void SetEditors(Type enumType, List<L_LDOCNUM> nums, List<EditorRow> editorRows)
        {
            var today = DateTime.Now.Date;
            foreach (var item in editorRows)
            {
                var trcode = Enum.Parse(enumType, item.Properties.FieldName);

                var comboBoxItems = nums.Where(x => x.DOCIDEN == (short)trcode && x.EFFSDATE <= today && today <= x.EFFEDATE).Select(x => new ComboBoxItem { LOGICALREF = x.LOGICALREF, NUMBER = x.LASTASGND }).ToList();

                RepositoryItemLookUpEdit comboBoxItemsRepositoryItem = NewEditor();
                comboBoxItemsRepositoryItem.DataSource = comboBoxItems;

                item.Properties.RowEdit = comboBoxItemsRepositoryItem;
                // Reads the FicheNumbers property named like the row by reflection; the cast
                // requires it to be an int. A zero value is replaced by the first template found,
                // and stays zero when none are.
                var value = (int)_settings.FicheNumbers.GetType().GetProperty(item.Properties.FieldName).GetValue(_settings.FicheNumbers);
                if (value == 0 && comboBoxItems.Count > 0)
                    _settings.FicheNumbers.GetType().GetProperty(item.Properties.FieldName).SetValue(_settings.FicheNumbers, comboBoxItems.First().LOGICALREF);
            }
        }

        /// <summary>
        /// Builds a lookup that stores LOGICALREF as the row value but shows only the NUMBER
        /// column; the column names and member strings must match ComboBoxItem's property names.
        /// </summary>
        RepositoryItemLookUpEdit NewEditor()
        {
            RepositoryItemLookUpEdit rep = new RepositoryItemLookUpEdit();
            rep.ShowFooter = false;
            rep.ShowHeader = false;
            rep.ShowLines = false;
            rep.Columns.Add(new LookUpColumnInfo("LOGICALREF"));
            rep.Columns[0].Visible = false;
            rep.Columns.Add(new LookUpColumnInfo("NUMBER"));
            // A null row value is shown as blank text.
            rep.NullText = string.Empty;
            rep.ValueMember = "LOGICALREF";
            rep.DisplayMember = "NUMBER";
            return rep;
        }

        /// <summary>
        /// The grids edit _settings in place, so this single Write saves the choices from both
        /// template tabs; btnOk has no DialogResult, so the form stays open after the message.
        /// </summary>
        void btnOk_Click(object sender, EventArgs e)
        {
            var settingsService = new SettingsService();

            settingsService.Write(_settings);

            settingsService.FaturaKopyalamaSadeceHizmetSatirlari = ceFaturaKopyalamaSadeceHizmetSatirlari.Checked;
            // The combo starts with none selected when the saved module matched no enum value;
            // nothing selected is saved as no module.
            settingsService.VarsayilanModul = (Modul)(((ImageComboBoxItem)cbVarsayilanModul.SelectedItem)?.Value ?? Modul.Hicbiri);

            this.ShowInfo("Ayarlar kaydedildi", "Bilgi");
        }

        /// <summary>
        /// Row type behind each lookup editor: LOGICALREF is the value written to FicheNumbers,
        /// NUMBER is the text shown.
        /// </summary>
        class ComboBoxItem
        {
            public int LOGICALREF { get; set; }

            public string NUMBER { get; set; }

            /// <summary>
            /// Returns NUMBER, so the item reads as the template number wherever it is turned into
            /// text.
            /// </summary>
            public override string ToString()
            {
                return NUMBER;
            }
        }
    }
}
