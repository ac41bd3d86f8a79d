/*
 * Lets the user pick a date range and a set of invoice types, and remembers the choice per profile
 * in settings.ini in the application's base directory. The constructor builds one check box per
 * distinct invoice type inside the group box, then loads profile 1. Before showing the form, a
 * caller may call LoadSettings for another profile or SatisFaturaTurleriniIsaretle. On OK, the
 * values go into FilterModel and are written back under the current profile's section, so the next
 * form opened on that profile starts from them.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using E_DONUSUM.Models;
using Logo.Models;
using Logo.Models.Filter;

namespace E_DONUSUM.Forms
{
    /// <summary>
    /// Modal invoice filter. The caller reads FilterModel after an OK result. The choice made on
    /// OK is kept in settings.ini per profile (1 unless LoadSettings picks another).
    /// </summary>
    public partial class InvoiceFilterForm : XtraForm
    {
        private const string DATE_FORMAT = "dd.MM.yyyy";
        /// <summary>
        /// Using the base directory keeps the file path independent of the working directory.
        /// </summary>
        private static readonly string INI_FILE_PATH = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "settings.ini");
        private static readonly INVOICE_TRCODE[] SATIS_FATURA_TURLERI = { INVOICE_TRCODE.PerakendeSatisFaturasi, INVOICE_TRCODE.ToptanSatisFaturasi, INVOICE_TRCODE.VerilenHizmetFaturasi, INVOICE_TRCODE.SatisFiyatFarkiFaturasi };

        private readonly Dictionary<INVOICE_TRCODE, CheckEdit> _faturaTurleri = new Dictionary<INVOICE_TRCODE, CheckEdit>();
        private int _profile;

        public readonly InvoiceFilterModel FilterModel = new InvoiceFilterModel();

        public InvoiceFilterForm()
        {
            InitializeComponent();
            // One box per invoice type, captioned with the type's name in FicheNumbers.
            int y = 26;
            // Distinct is needed because GetValues returns one entry per name; two names sharing a
            // value would otherwise make the dictionary Add throw.
            foreach (var tur in Enum.GetValues(typeof(INVOICE_TRCODE)).Cast<INVOICE_TRCODE>().Distinct())
            {
                var ce = new CheckEdit { Name = "ce" + tur, Location = new System.Drawing.Point(15, y), Size = new System.Drawing.Size(220, 19) };
                // The caption falls back to the enum name when FicheNumbers has no property of
                // that name or the property has no DisplayAttribute.
                ce.Properties.Caption = typeof(FicheNumbers).GetProperty(tur.ToString())?.GetCustomAttribute<DisplayAttribute>()?.Name ?? tur.ToString();
                gcFaturaTurleri.Controls.Add(ce);
                _faturaTurleri.Add(tur, ce);
                // Boxes are stacked 22 pixels apart, at 26, 48, 70 and so on.
                y += 22;
            }
            LoadSettings(1);
        }

        /// <summary>
        /// Profile 2, for example, reads and writes the section "Fatura Filtre 2".
        /// </summary>
        private string Section => "Fatura Filtre " + _profile;

        /// <summary>
        /// Every box is overwritten: only the four sales types end up checked.
        /// </summary>
        public void SatisFaturaTurleriniIsaretle()
        {
            foreach (var item in _faturaTurleri)
                item.Value.Checked = SATIS_FATURA_TURLERI.Contains(item.Key);
        }

        /// <summary>
        /// Shows the filter last chosen under this profile; today and no types when there is none.
        /// </summary>
        public void LoadSettings(int profile)
        {
            _profile = profile;
            deStartDate.EditValue = ReadDate("StartDate");
            deEndDate.EditValue = ReadDate("EndDate");
            // Types are stored as comma-separated short values, with empty entries dropped. A
            // stored "1,3" checks the types whose value is 1 or 3, while an empty value checks
            // none.
            var turler = Utils.Ini.Read(Section, "TrCodes", string.Empty, INI_FILE_PATH).Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
            foreach (var item in _faturaTurleri)
                item.Value.Checked = turler.Contains(((short)item.Key).ToString());
        }

        private object ReadDate(string key)
        {
            var text = Utils.Ini.Read(Section, key, DateTime.Now.ToString(DATE_FORMAT, CultureInfo.InvariantCulture), INI_FILE_PATH);
            // A stored empty string or unparseable text yields null, which leaves the date editor
            // empty.
            return DateTime.TryParseExact(text, DATE_FORMAT, CultureInfo.InvariantCulture, DateTimeStyles.None, out var date) ? (object)date : null;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            // An empty editor gives a null date.
            FilterModel.StartDate = deStartDate.EditValue as DateTime?;
            FilterModel.EndDate = deEndDate.EditValue as DateTime?;
            FilterModel.TrCodes = _faturaTurleri.Where(x => x.Value.Checked).Select(x => x.Key).ToList();

            // A null date is saved as an empty string, which ReadDate later turns back into null.
            Utils.Ini.Write(Section, "StartDate", FilterModel.StartDate?.ToString(DATE_FORMAT, CultureInfo.InvariantCulture) ?? string.Empty, INI_FILE_PATH);
            Utils.Ini.Write(Section, "EndDate", FilterModel.EndDate?.ToString(DATE_FORMAT, CultureInfo.InvariantCulture) ?? string.Empty, INI_FILE_PATH);
            Utils.Ini.Write(Section, "TrCodes", string.Join(",", FilterModel.TrCodes.Select(x => (short)x)), INI_FILE_PATH);
            // Setting DialogResult closes the modal form and returns OK from ShowDialog.
            DialogResult = DialogResult.OK;
        }
    }
}
