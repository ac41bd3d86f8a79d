/*
 * Lists Delta dispatch records in a DevExpress grid and posts the selected rows into Logo as
 * dispatch stock fiches: e-dispatches into the firm and period active at start, and paper
 * dispatches into the firm and period set in DeltaParameters. LoadData queries the Delta database
 * with filter options. SaveToLogoDB and SaveToLogoDBCari work the same way: validate the number
 * template, match each row's customer and material to Logo records, build one single-line fiche
 * per row, confirm, insert, and write the Logo reference back to Opsiyon12 or Opsiyon11. The
 * transfer button chooses between them and swaps the shared static Program contexts through
 * ProgramBilgileriniAyarla. Print rebuilds a posted fiche as XML and renders it through an XSLT
 * file.
 */
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using E_DONUSUM.Data;
using E_DONUSUM.Forms;
using E_DONUSUM.Modules.Delta.Data;
using E_DONUSUM.Modules.Delta.models;
using E_DONUSUM.Utils;
using Logo.Core.Text;
using Logo.Models;
using Logo.Models.Filter;
using Logo.Services;
using Logo.Services.EventArgsModels;
using Logo.Utils;
using Logo.Xml;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;
using Logo.Core.Extensions;

namespace E_DONUSUM.Modules.Delta.Forms
{
    public partial class FormDeltaDispatchList : XtraForm
    {

        /// <summary>
        /// Holds a clone of the last options that reached the query. The refresh button reloads
        /// with it. It stays null until the first load gets past the connection check and the
        /// filter dialog.
        /// </summary>
        DeltaDispatchListOptions _options;
        /// <summary>
        /// Firm and period captured at construction, before any switch to the Delta firm. The
        /// transfer handler uses them to restore the global Logo context after paper posting.
        /// </summary>
        int CurrentFirmNumber = 0;
        int CurrentPeriodNumber = 0;

        public FormDeltaDispatchList()
        {
            InitializeComponent();

            // These are read from the static settings. ProgramBilgileriniAyarla later overwrites
            // those settings, so the values must be copied here, while they still hold the
            // starting firm and period.
            CurrentFirmNumber = E_DONUSUM.Data.LogoDbSettings.FirmNumber;
            CurrentPeriodNumber = E_DONUSUM.Data.LogoDbSettings.PeriodNumber;

            GridViewUtils.SetLayout(gridView1, "delta", this);

            // The first load covers today only, from midnight to midnight of the current date. It
            // sets both processed-record flags to true, and FindByOptions applies them.
            var filter = new DeltaDispatchListOptions()
            {
                StartDate = DateTime.Now.Date,
                EndDate = DateTime.Now.Date,
                IslenenIrsalityeGosterme = true,
                IslenenCariGosterme = true
            };

            // In info mode the three buttons keep the visibility set in InitializeComponent.
            // Otherwise each is hidden or shown by its DeltaParameters flag.
            if (!Program.IS_INFO_MODE)
            {
                btnSettings.Visibility = DeltaParameters.VeritabaniButonGizle ? BarItemVisibility.Never : BarItemVisibility.Always;
                btnParametreler.Visibility = DeltaParameters.ParametreButonGizle ? BarItemVisibility.Never : BarItemVisibility.Always;
                btnLogoFisNoGoster.Visibility = DeltaParameters.LogoFisNoButonGizle ? BarItemVisibility.Never : BarItemVisibility.Always;
            }

            // A non-null filter is passed, so opening the form loads today's rows directly without
            // showing the filter dialog.
            LoadData(filter);
        }

        /// <summary>
        /// With null options, the filter dialog decides the query. Cancelling it returns before
        /// _options or the grid change, so the current rows stay on screen.
        /// </summary>
        private void LoadData(DeltaDispatchListOptions options = null)
        {
            // The connection is checked before any dialog or query. On failure, PerformClick runs
            // btnSettings_ItemClick to open the Delta settings, and the method returns without
            // loading. The user must list again after fixing the settings.
            if (!new DeltaDatebase().HasConnection())
            {
                this.ShowWarning("Veritabanı ayarlarında hata var", "Dikkat");
                btnSettings.PerformClick();
                return;
            }

            if (options == null)
            {
                var frmFilter = new FormDeltaDispatchListFilter();
                frmFilter.ShowDialog();

                if (frmFilter.DialogResult != DialogResult.OK)
                    return;

                options = frmFilter.FilterModel;
            }

            // A clone is stored rather than the reference, so later refreshes repeat this query
            // even if the original options object is changed afterwards.
            _options = (DeltaDispatchListOptions)options.Clone();

            // The grid is emptied before the query runs. If FindByOptions throws, the grid is left
            // blank instead of showing rows from the previous filter.
            gridControl1.DataSource = null;

            var database = new DeltaDatebase();

            // The query uses the options passed in, not the clone. includeCustomers is always true
            // here.
            gridControl1.DataSource = database.Irsaliye.FindByOptions(options, includeCustomers: true);
        }


        /// <summary>
        /// Posts the selected rows as e-dispatch fiches into the current Program.PeriodContext.
        /// Problems with one row (already posted, unmatched customer, material or unit, or an
        /// address code that is too long) add a line to errors and skip that row. Configuration
        /// problems and a missing material code show an error and end the whole run before anything
        /// is inserted. Address records added through the dialog, however, are inserted during the
        /// loop and stay.
        /// </summary>
        private void SaveToLogoDB()
        {
            // Satır seç
            var selectedRows = gridView1.GetSelectedRows();
            // Nothing is selected, so nothing can be built. Only a warning is shown.
            if (selectedRows.Length == 0)
            {
                this.ShowWarning("İrsaliye seçmelisiniz", "Dikkat");
                return;
            }

            var settingsService = new SettingsService();
            // The e-dispatch number template reference comes from the settings file. A value of 0
            // or less means it is not configured, and ldocnum stays null.
            var fisNoSablon = settingsService.Read().FicheNumbers.EIrsaliye;
            var ldocnum = fisNoSablon > 0 ? Program.LogoContext.LDOCNUM.ReferansIleBul(fisNoSablon) : null;

            // A template without a last assigned number cannot seed numbering. The settings form
            // opens, and the method returns without building any fiche.
            if (ldocnum == null || string.IsNullOrWhiteSpace(ldocnum.LASTASGND))
            {
                this.ShowWarning("Fiş şablon ayarları yapılmalıdır. E-İrsaliye numara şablonu bulunamadı.", "Dikkat");

                var frmSettings = new SettingsForm();
                frmSettings.ShowDialog();
                return;
            }

            var textHelper = new TextHelper();

            // When FIRSTNUM equals the text that follows LASTASGND, the template counts as unused
            // and numbering starts at FIRSTNUM. Otherwise LASTASGND must exist as a fiche in the
            // current period; if it does not, the run stops before any row is processed.
            if (ldocnum.FIRSTNUM != textHelper.IncrementText(ldocnum.LASTASGND))
            {
                var ficheForNoSablon = Program.PeriodContext.STFICHE.FisNumarasiIleBul(ldocnum.LASTASGND);

                if (ficheForNoSablon == null)
                {
                    this.ShowError($"Fiş şablonundaki son eklenen irsaliye numarası ('{ldocnum.LASTASGND}') ile bir kayıt bulunamadı.{Environment.NewLine}Fiş numara atlama durumu olduğu için devam edilemiyor.", "Hata");
                    return;
                }
            }

            // The parameters are read once, so every row in this run uses the same tax number and
            // the same matching fields on the Delta and Logo sides.
            var deltaVergiNo = DeltaParameters.FirmaVergiNo;
            var deltaCariHesapEslestirmeAlaniDelta = DeltaParameters.CariHesapEslestirmeAlaniDelta;
            var deltaCariHesapEslestirmeAlaniLogo = DeltaParameters.CariHesapEslestirmeAlaniLogo;
            var deltaMalzemeEslestirmeAlaniDelta = DeltaParameters.MalzemeEslestirmeAlaniDelta;
            var deltaMalzemeEslestirmeAlaniLogo = DeltaParameters.MalzemeEslestirmeAlaniLogo;

            // Picks FIRSTNUM for an unused template and LASTASGND otherwise. The loop at 834 then
            // moves past any number that is already taken, so LASTASGND itself is never reused.
            string ficheNumber = ldocnum.FIRSTNUM == textHelper.IncrementText(ldocnum.LASTASGND) ? ldocnum.FIRSTNUM : ldocnum.LASTASGND;

            // The dictionary pairs each built fiche with its source row. The insert loop uses it
            // to write the Logo reference back to the right Delta record.
            var fiches = new List<LG_FFF_PP_STFICHE>();
            var ficheDispatchs = new Dictionary<LG_FFF_PP_STFICHE, DELTA_IRSALIYELER>();
            var errors = new List<string>();

            // Fiches are only built here. Nothing is inserted into Logo until the confirmation
            // after the loop.
            for (int i = 0; i < selectedRows.Length; i++)
            {
                var dispatch = (DELTA_IRSALIYELER)gridView1.GetRow(selectedRows[i]);

                // A non-blank Opsiyon12 is the e-dispatch posting marker, so a row posted before
                // is reported and skipped. This stops the same dispatch from being posted twice.
                if (!string.IsNullOrWhiteSpace(dispatch.Opsiyon12))
                {
                    errors.Add($"{dispatch.SevkNo} numaralı irsaliye zaten Logo'ya işlenmiş. Logo Referansı: {dispatch.Opsiyon12}");
                    continue;
                }

                LG_FFF_CLCARD clcard = null;
                LG_FFF_ITEMS item = null;

                // The customer is matched only when CariName is set. Otherwise clcard stays null
                // and the fiche is posted with CLIENTREF 0, no ship-to address and EINVOICE
                // NotSet.
                if(dispatch.CariName != null)
                {
                    string cariKeyStr = dispatch.CariNo;

                    // Chooses which Delta value is the key: CariNo or CariName. An unknown setting
                    // ends the whole run, because every row would fail the same way.
                    switch (deltaCariHesapEslestirmeAlaniDelta)
                    {
                        case DeltaCariHesapEslestirmeAlaniDelta.CariHesapNo:
                            cariKeyStr = dispatch.CariNo;
                            break;

                        case DeltaCariHesapEslestirmeAlaniDelta.CariHesapUnvani:
                            cariKeyStr = dispatch.CariName;
                            break;

                        default:
                            this.ShowError($"'{deltaCariHesapEslestirmeAlaniDelta}', cari hesap eşleştirme alanı olarak tanımlı değil (Delta)", "Hata");
                            return;
                    }

                    // Looks up the key on the chosen Logo field and takes the first match. If
                    // several cards share the key, the first one returned wins.
                    switch (deltaCariHesapEslestirmeAlaniLogo)
                    {
                        case DeltaCariHesapEslestirmeAlaniLogo.Kod:
                            clcard = Program.FirmContext.CLCARD.KodIleBul(cariKeyStr).FirstOrDefault();
                            break;

                        case DeltaCariHesapEslestirmeAlaniLogo.EIsKodu:
                            clcard = Program.FirmContext.CLCARD.EIsKoduIleBul(cariKeyStr).FirstOrDefault();
                            break;

                        default:
                            this.ShowError($"'{deltaCariHesapEslestirmeAlaniLogo}', cari hesap eşleştirme alanı olarak tanımlı değil (Logo)", "Hata");
                            return;
                    }

                    if (clcard == null)
                    {
                        errors.Add($"'{dispatch.CariNo}' numaralı cari için Logo'da eşleşme bulunamadı. İrsaliye No: {dispatch.SevkNo}");
                        continue;
                    }
                }

                // A null material code ends the whole run, not just this row. Fiches built so far
                // are discarded, and no insert has happened yet.
                if (dispatch.MalzemeKodu == null)
                {
                    this.ShowError("Malzeme Kodu bulunamadı.", "Hata");
                        return;
                }

                var malzemeKeyStr = dispatch.MalzemeKodu.Trim();

                switch (deltaMalzemeEslestirmeAlaniDelta)
                {
                    case DeltaMalzemeEslestirmeAlaniDelta.MalzemeNo:
                        if(dispatch.MalzemeKodu != null)
                        {
                            // In MalzemeNo mode the code is resolved through the Delta material
                            // table, and its ldent becomes the key sent to Logo.
                            malzemeKeyStr = new DeltaDatebase().Malzeme.FindByIdent(dispatch.MalzemeKodu)?.ldent;
                        }
                        else
                        {
                            this.ShowError($"Malzeme bulunamadı. İrsaliye No: {dispatch.SevkNo}. Malzeme Id: {dispatch.MalzemeKodu}", "Hata");
                            return;
                        }

                        // A code that has no Delta material record ends the run with an error
                        // naming the dispatch and the code.
                        if (malzemeKeyStr == null)
                        {
                            this.ShowError($"Malzeme bulunamadı. İrsaliye No: {dispatch.SevkNo}. Reçete Id: {dispatch.MalzemeKodu}", "Hata");
                            return;
                        }

                        break;

                    case DeltaMalzemeEslestirmeAlaniDelta.MalzemeAdi:
                        // In MalzemeAdi mode the trimmed material name is the key, and the code is
                        // used only for the null check above.
                        malzemeKeyStr = dispatch.MalzemeAdi.Trim();
                        break;

                    default:
                        this.ShowError($"'{deltaMalzemeEslestirmeAlaniDelta}', malzeme eşleştirme alanı olarak tanımlı değil (Delta)", "Hata");
                        return;
                }

                // Each Logo mode searches a different field: code, name, Name3 or Name4. The
                // filter modes take the first match.
                switch (deltaMalzemeEslestirmeAlaniLogo)
                {
                    case DeltaMalzemeEslestirmeAlaniLogo.Kod:
                        item = Program.FirmContext.ITEMS.KodIleBul(malzemeKeyStr);
                        break;

                    case DeltaMalzemeEslestirmeAlaniLogo.Aciklama:
                        item = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel()
                        {
                            Name = malzemeKeyStr
                        }).FirstOrDefault();
                        break;

                    case DeltaMalzemeEslestirmeAlaniLogo.Aciklama2:
                        item = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel()
                        {
                            Name3 = malzemeKeyStr
                        }).FirstOrDefault();
                        break;

                    case DeltaMalzemeEslestirmeAlaniLogo.Aciklama3:
                        item = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel()
                        {
                            Name4 = malzemeKeyStr
                        }).FirstOrDefault();
                        break;

                    default:
                        this.ShowError($"'{deltaMalzemeEslestirmeAlaniLogo}', malzeme eşleştirme alanı olarak tanımlı değil (Logo)", "Hata");
                        return;
                }

                // An unmatched material skips only this row. Its Component value appears in the
                // error list.
                if (item == null)
                {
                    errors.Add($"{dispatch.Component} kodunda bir malzeme bulunamadı. İrsaliye No: {dispatch.SevkNo}");
                    continue;
                }

                // The line quantity is booked in the main unit, the member of the item's unit set
                // that has MAINUNIT equal to 1.
                var unitSetList = Program.FirmContext.UNITSETL.BirimSetiReferansiIleBul(item.UNITSETREF);
                var mainUnitSet = unitSetList != null ? unitSetList.FirstOrDefault(x => x.MAINUNIT == 1) : null;

                if (mainUnitSet == null)
                {
                    errors.Add($"{item.CODE} kodundaki malzeme için ana birim bulunamadı. İrsaliye No: {dispatch.SevkNo}");
                    continue;
                }

                // Without a matched customer the candidate list is empty, so shipInfo ends up null
                // and SHIPINFOREF is 0.
                var shipInfoList = clcard != null ? Program.FirmContext.SHIPINFO.CariKartReferansiIleBul(clcard.LOGICALREF) : new List<LG_FFF_SHIPINFO>();
                // Address codes are compared after trimming both sides. A null Opsiyon3 never
                // matches, because a trimmed CODE is never null.
                var shipInfo = shipInfoList.FirstOrDefault(x => x.CODE.Trim() == dispatch.Opsiyon3?.Trim());

                var firmInfo = dispatch.CariNo != null ? new DeltaDatebase().Firma.FindByIdent(dispatch.CariNo) : null;
                // A ship-to address is created only when none of the customer's Logo addresses has
                // a CODE equal to the trimmed Opsiyon3, and the Delta lookup also returns nothing.
                // The user fills in the details in a dialog; closing it without saving leaves the
                // row without an address.
                if (shipInfo == null && dispatch.CariNo != null && dispatch.Opsiyon3 != null)
                {
                    // A non-null result only suppresses the dialog. In that case shipInfo stays
                    // null, and the fiche is posted without a ship-to reference.
                    var shipinforesult = new DeltaDatebase().Irsaliye.FindByFirmaAdVeAdres(dispatch.Status, dispatch.Opsiyon3);
                    if (shipinforesult == null)
                    {
                        // The dialog is pre-filled with the Delta address code and firm name. The
                        // user can edit both before saving.
                        var frmAdres = new FormDeltaAdresSevkiyet();
                        frmAdres.teKodu.Text = dispatch.Opsiyon3;
                        frmAdres.teUnvan.Text = dispatch.Firm;
                        if (frmAdres.ShowDialog() == DialogResult.OK)
                        {
                            shipInfo = new LG_FFF_SHIPINFO();
                            shipInfo.CLIENTREF = clcard.LOGICALREF;
                            shipInfo.CODE = frmAdres.teKodu.Text;
                            shipInfo.NAME = frmAdres.teUnvan.Text;
                            shipInfo.ADDR1 = frmAdres.teAdres.Text;
                            shipInfo.TITLE = frmAdres.teAciklamsi.Text;
                            // Country, country code and city are fixed values. Town, post code,
                            // address text and title come from the dialog.
                            shipInfo.COUNTRYCODE = "TR";
                            shipInfo.COUNTRY = "TÜRKİYE";
                            shipInfo.CITY = "KASTAMONU";
                            shipInfo.TOWN = frmAdres.teIlce.Text;
                            shipInfo.POSTCODE = frmAdres.tePostKodu.Text;
                            // The delivery window ends at 23:59:59, converted into Logo's integer
                            // time format.
                            shipInfo.SHIPENDTIME1 = new TimeSpan(23, 59, 59).ToLogoInt32();

                            // The code length is checked after editing but before insertion. A
                            // code longer than 24 characters skips the row and inserts no address.
                            if (frmAdres.teKodu.Text?.Length > 24)
                            {
                                this.ShowError(" Kodu 24 Karakter'den Büyük Olmamalı. ", "Hata");
                                errors.Add("'" + dispatch.Firm + "' carisi için tanımlı olan adres başlığı 24 karakteri geçmemelidir.");
                                continue;
                            }
                            // The address is inserted into Logo immediately, before the user
                            // confirms the posting. It stays even if the run is later declined or
                            // ended.
                            Program.FirmContext.SHIPINFO.Ekle(shipInfo);
                        }
                    }
                }


                while (Program.PeriodContext.STFICHE.FisNumarasiIleBul(ficheNumber, STFICHE_TRCODE.GonderimIrsaliyesi) != null)
                {
                    ficheNumber = textHelper.IncrementText(ficheNumber);
                }

                // One timestamp supplies the fiche, ship and document date and time, and the
                // square code, so all of them agree.
                var now = DateTime.Now;

                // The header is flagged as an e-dispatch (EDESPATCH 1). short.Parse throws if the
                // warehouse or branch parameter is not numeric, and the exception leaves this
                // method.
                var fiche = new LG_FFF_PP_STFICHE
                {
                    GRPCODE = STFICHE_GRPCODE.Sales,
                    TRCODE = STFICHE_TRCODE.GonderimIrsaliyesi,
                    IOCODE = IOCODE.Giris,
                    DATE_ = now.Date,
                    FTIME = now.TimeOfDay.ToLogoInt32(),
                    SHIPDATE = now.Date,
                    SHIPTIME = now.TimeOfDay.ToLogoInt32(),
                    FICHENO = ficheNumber,
                    CLIENTREF = clcard?.LOGICALREF ?? 0,
                    GUID = Guid.NewGuid().ToString().ToUpper(),
                    DOCDATE = now.Date,
                    DOCTIME = now.TimeOfDay.ToLogoInt32(),
                    EDESPATCH = 1, // E- İrsaliye
                    SHIPINFOREF = shipInfo?.LOGICALREF ?? 0,
                    SHPAGNCOD = DeltaParameters.TasiyiciKodu,
                    SOURCEINDEX = short.Parse(DeltaParameters.IrsaliyeAmber), // Ambar,
                    BRANCH = short.Parse(DeltaParameters.IrsaliyeIsYeri), // Şube
                    EINVOICE = clcard?.ACCEPTEINV == 1 ? INVOICE_EINVOICE.InvoiceAccepted : (clcard?.ACCEPTEINV == 0 ? INVOICE_EINVOICE.InvoiceNotAccepted : INVOICE_EINVOICE.NotSet)
                };

                // Splits Sname on spaces. For example, "Ali Veli Can" gives name "Ali Veli" and
                // surname "Can", a single word "Ali" gives name "Ali" and an empty surname, and
                // null gives two empty strings.
                var names = (dispatch.Sname ?? string.Empty).Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                var name = string.Join(" ", names.Take(Math.Max(names.Length - 1, 1)));
                var surname = names.Length > 1 ? names.Last() : string.Empty;

                var vehicle = new DeltaDatebase().Soferler.SoforBilgiGetir(dispatch.Opsiyon1);
                // The driver and vehicle details on the e-document come directly from the Delta
                // row's Sname, Family, Plate and TC fields.
                fiche.EINVOICEDET = new LG_FFF_PP_EINVOICEDET()
                {
                    DRIVERNAME1 = dispatch.Sname,
                    DRIVERSURNAME1 = dispatch.Family,
                    PLATENUM1 = dispatch.Plate,
                    DRIVERTCKNO1 = dispatch.TC
                };


                fiche.STLINES = new List<LG_FFF_PP_STLINE>();

                // Each fiche gets exactly one line, numbered 1. The quantity is NetTarti, or 0
                // when it is null. The line's warehouse, date, time, transaction code and customer
                // are copied from the header built above.
                var stline = new LG_FFF_PP_STLINE
                {
                    STOCKREF = item.LOGICALREF,
                    LINETYPE = STLINE_LINETYPE.Normal,
                    TRCODE = (short)fiche.TRCODE,
                    DATE_ = fiche.DATE_,
                    FTIME = fiche.FTIME,
                    IOCODE = IOCODE.Cikis,
                    STFICHELNNO = 1,
                    CLIENTREF = fiche.CLIENTREF,
                    AMOUNT = dispatch.NetTarti ?? 0,
                    UOMREF = mainUnitSet.LOGICALREF,
                    USREF = mainUnitSet.UNITSETREF,
                    UINFO1 = 1,
                    UINFO2 = 1,
                    VAT = item.VAT,
                    YEAR_ = (short)fiche.DATE_.Year,
                    MONTH_ = (short)fiche.DATE_.Month,
                    GUID = Guid.NewGuid().ToString().ToUpper(),
                    SOURCECOSTGRP = fiche.SOURCEINDEX
                };

                fiche.STLINES.Add(stline);

                // The extra document record carries the square-code text for this dispatch, with
                // document type 3 and document number 1.
                fiche.DetayliBilgi = new LG_FFF_PP_PERDOC
                {
                    INFOTYP = PERDOC_INFOTYP.eSevkiyatFiisi,
                    DOCTYP = 3, // Gönderim İrsaliyesi
                    DOCNR = 1
                };

                // The square code is built from the dispatch, this run's timestamp, the assigned
                // fiche number and the tax number. Printing rebuilds it from the stored date and
                // time of the fiche.
                var squareCode = DispatchSquareCodeCreator.Create(dispatch, now, fiche.FICHENO, deltaVergiNo);

                fiche.DetayliBilgi.SetDataAsString(squareCode);

                fiches.Add(fiche);
                ficheDispatchs.Add(fiche, dispatch);
                // The number advances after each built fiche. With a next free number X, the
                // second selected row starts its check at the text that follows X.
                ficheNumber = textHelper.IncrementText(ficheNumber);
            }

            // If at least one row failed, the errors are listed first. When nothing is left, the
            // run ends. Otherwise the user confirms a partial run, for example "3/5".
            if (errors.Count > 0)
            {
                var frmInfo = new InfoForm();
                frmInfo.SetInformation(string.Join(Environment.NewLine, errors));
                frmInfo.ShowDialog();

                if (fiches.Count == 0)
                {
                    this.ShowWarning("Seçilenler arasında işlenebilecek irsaliye bulunmuyor", "Dikkat");
                    return;
                }

                if (!this.AskQuestion($"{fiches.Count}/{selectedRows.Length} adet irsaliye Logo'ya işlenebilir?{Environment.NewLine}Devam etmek istiyor musunuz?", "Dikkat"))
                    return;

                Program.Logger.Log($"{fiches.Count}/{selectedRows.Length} adet irsaliye Logo'ya işlenmesi için devam ediliyor.");
            }

            else if (!this.AskQuestion($"{fiches.Count} Adet irsaliye Logo'ya E-irsaliye Firmasına işlensin mi?", "Dikkat"))
            {
                return;
            }

            // Everything from here on writes to Logo and Delta. There is no shown transaction, so
            // if Ekle throws partway through, the earlier fiches stay inserted and marked, and the
            // later ones are neither.
            var database = new DeltaDatebase();

            Program.Logger.Log($"{fiches.Count} adet irsaliye Logo'ya işleniyor.");

            foreach (var fiche in fiches)
            {
                var dispatch = ficheDispatchs[fiche];

                Program.Logger.Log($"{fiche.FICHENO} numaralı irsaliye Logo'ya işleniyor. İrsaliye No: {dispatch.SevkNo}");

                // Inserts the fiche with the template reference. The log line and the write-back
                // after it read fiche.LOGICALREF once Ekle returns.
                Program.PeriodServiceContext.Dispatch.Ekle(fiche, fiseNoSablonReferansi: fisNoSablon);

                Program.Logger.Log($"[{fiche.LOGICALREF}] {fiche.FICHENO} numaralı irsaliye Logo'ya işlendi. İrsaliye No: {dispatch.SevkNo}");

                // The Logo reference is written back to the Delta record so the row is treated as
                // posted on the next run. If that write fails, it is tried once more with the same
                // reference, and a second failure stops the run with its error.
                try
                {
                    dispatch.Opsiyon12 = fiche.LOGICALREF.ToString();
                    database.Irsaliye.UpdateOpsiyon12(dispatch.SevkNo, fiche.LOGICALREF);
                }
                catch
                {
                    dispatch.Opsiyon12 = fiche.LOGICALREF.ToString();
                    database.Irsaliye.UpdateOpsiyon12(dispatch.SevkNo, fiche.LOGICALREF);
                }
            }

            Program.Logger.Log($"{fiches.Count} adet irsaliye Logo'ya işlendi.");

            this.ShowInfo($"{fiches.Count} adet irsaliye Logo'ya işlendi", "Bilgi");
            // RefreshData redraws the bound rows so that the updated Opsiyon12 values appear. It
            // does not query Delta again.
            gridView1.RefreshData();
        }

        /// <summary>
        /// Always passes null, so the filter dialog decides the new query.
        /// </summary>
        private void btnList_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            LoadData(null);
        }

        private void btnSettings_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var frmSettings = new FormDeltaSettings();
            frmSettings.ShowDialog();
        }
        
        /// <summary>
        /// The e-dispatch check box and the CariAktarmi parameter give four cases. E-dispatch
        /// posting runs in the current context, and paper posting runs only after switching to the
        /// Delta firm and period.
        /// </summary>
        private void btnTransferToLogo_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            if(cboxEIrsaliyeAktarım.Checked && DeltaParameters.CariAktarmi)
            {
                // If either posting throws, the catch puts the context back to the original firm
                // and period and shows the error.
                try
                {
                    SaveToLogoDB();
                    // The switch happens after e-dispatch posting, because SaveToLogoDB must use
                    // the original context. Cancelling or returning early from SaveToLogoDB does
                    // not prevent the paper posting.
                    ProgramBilgileriniAyarla(DeltaParameters.FirmNumber, DeltaParameters.PeriodNumber);
                    SaveToLogoDBCari();
                    ProgramBilgileriniAyarla(CurrentFirmNumber, CurrentPeriodNumber);
                }
                catch (Exception ex)
                {
                    ProgramBilgileriniAyarla(CurrentFirmNumber, CurrentPeriodNumber);
                    this.ShowError(ex.Message, "Hata");
                }
            }
            else if(cboxEIrsaliyeAktarım.Checked && !DeltaParameters.CariAktarmi)
            {
                // Only e-dispatch posting runs, with no context switch. Exceptions are not caught
                // here.
                SaveToLogoDB();
            }
            else if(!cboxEIrsaliyeAktarım.Checked && DeltaParameters.CariAktarmi)
            {
                // The finally block switches back, so an exception does not leave the program on
                // the Delta firm and period.
                ProgramBilgileriniAyarla(DeltaParameters.FirmNumber, DeltaParameters.PeriodNumber);
                try
                {
                    SaveToLogoDBCari();
                }
                finally
                {
                    ProgramBilgileriniAyarla(CurrentFirmNumber, CurrentPeriodNumber);
                }
            }
            else
            {
                // Neither check box nor parameter asks for posting, so nothing is done.
                this.ShowWarning("E-Irsaliye ya da Cari işlenmesine işaret ediniz", "Dikkat");
            }
        }

        /// <summary>
        /// Highlights rows whose UserName is not blank. HighPriority lets the dark red text take
        /// precedence over other row appearance settings.
        /// </summary>
        private void gridView1_RowStyle(object sender, RowStyleEventArgs e)
        {
            var dispatch = (DELTA_IRSALIYELER)gridView1.GetRow(e.RowHandle);

            // GetRow can return null for handles without a data row, and those rows keep their
            // default style.
            if (dispatch == null)
                return;

            if (!String.IsNullOrWhiteSpace(dispatch.UserName)) 
            {
                e.HighPriority = true;
                e.Appearance.ForeColor = Color.DarkRed;
            }
        }

        private void btnParametreler_ItemClick_1(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var frmParams = new FormDeltaParameters();
            frmParams.ShowDialog();
        }

        /// <summary>
        /// Prints one posted e-dispatch. It loads the Logo fiche from the Opsiyon12 reference,
        /// turns it into e-document XML with two QR images and an address reference, writes the XML
        /// to disk, and shows it through the XSLT viewer.
        /// </summary>
        private void btnPrint_ItemClick_1(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var selectedRows = gridView1.GetSelectedRows();

            // Exactly one row is required, because the output is a single XML file.
            if (selectedRows.Length != 1)
            {
                this.ShowWarning("1 adet satır seçili olmalıdır", "Dikkat");
                return;
            }

            var dispatch = (DELTA_IRSALIYELER)gridView1.GetRow(selectedRows[0]);
            // An empty address object is passed to CreateXml below. The fiche's own SHIPINFO is
            // used only for the ADRES reference.
            LG_FFF_SHIPINFO shipInfo = new LG_FFF_SHIPINFO();

            if (dispatch == null)
            {
                this.ShowWarning("Seçili irsaliye bulunamadı", "Dikkat");
                return;
            }

            // Without an Opsiyon12 reference there is no Logo fiche to read.
            if (string.IsNullOrWhiteSpace(dispatch.Opsiyon12))
            {
                this.ShowWarning("İşlenmeyen irsaliyeler yazdırılamaz", "Dikkat");
                return;
            }

            // int.Parse throws if Opsiyon12 is not an integer. The seven true arguments are passed
            // to StokFisiBul as they stand.
            var fiche = Program.PeriodServiceContext.Dispatch.StokFisiBul(int.Parse(dispatch.Opsiyon12), true, true, true, true, true, true, true);

            if (fiche == null)
            {
                this.ShowWarning("Stok fişi bulunamadı. Referans: " + dispatch.Opsiyon12, "Dikkat");
                return;
            }

            // The XSLT and the generated XML both live under moduller/eirsaliye next to the
            // executable. The XML file is overwritten on every print.
            var path = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "moduller", "eirsaliye");
            var xslt = Path.Combine(path, "eirsaliye.xslt");
            var xmlFile = Path.Combine(path, "eirsaliye.xml");

            // Only the folder and the XSLT must already exist. The XML file is created below.
            if (!Directory.Exists(path) || !File.Exists(xslt))
            {
                this.ShowWarning("Gerekli dosyalar mevcut değil", "Dikkat");
                return;
            }

            // The posting time is rebuilt from the stored DATE_ and FTIME, so the square code
            // matches the one created during posting rather than the time of printing.
            var ficheTime = fiche.DATE_.Date.Add(fiche.FTIME.ToLogoTime());
            var squareCode = DispatchSquareCodeCreator.Create(dispatch, ficheTime, fiche.FICHENO, DeltaParameters.FirmaVergiNo);
            // Both QR images are passed as base64 strings. One encodes the fiche GUID and the
            // other the square code.
            var guidQRCode = QRCodeBase64Converter.Convert(fiche.GUID);
            var betonQRCode = QRCodeBase64Converter.Convert(squareCode);

            var xml = fiche.ToEXml(Program.CAPIFIRM, new[]{
                        new AdditionalDocumentReference()
                        {
                            DataBase64 = guidQRCode,
                            DocumentType = "BARCODE",
                            FileName = "ettn_barcode.png",
                            Id = fiche.GUID,
                            IssueDate = fiche.DATE_.ToString("yyy-MM-dd"),
                            MimeCode = "image/png"
                        },
                        new AdditionalDocumentReference()
                        {
                            DataBase64 = betonQRCode,
                            DocumentType = "BARCODE",
                            FileName = "beton_barcode.png",
                            Id = "BETON_BARCODE",
                            IssueDate = fiche.DATE_.ToString("yyy-MM-dd"),
                            MimeCode = "image/png"
                        },
                        new AdditionalDocumentReference()
                        {
                            DataBase64 = String.Empty,
                            DocumentType = "ADRES",
                            FileName = fiche.SHIPINFO?.TITLE,
                            Id = fiche.SHIPINFO?.TITLE,
                            IssueDate = fiche.DATE_.ToString("yyy-MM-dd"),
                            MimeCode = "text/plain"
                        }
                    }
            );

            // The cac and cbc namespaces are read from the root element's prefixes, so the added
            // elements land in the same namespaces as the generated document.
            var cac = xml.Document.Elements().First().GetNamespaceOfPrefix("cac");
            var cbc = xml.Document.Elements().First().GetNamespaceOfPrefix("cbc");

            var qCodeData = DispatchSquareCodeCreator.CreateXml(cac, cbc, dispatch, shipInfo);

            // The square-code element is appended as the last child of the root. If there is no
            // root, nothing is added.
            xml.Document.Elements().FirstOrDefault()?.Add(qCodeData);

            // The declaration is written explicitly, followed by the XML text, in UTF-8.
            File.WriteAllText(xmlFile, xml.Declaration.ToString() + Environment.NewLine + xml.ToString(), Encoding.UTF8);

            var frm = new FormViewXslt();
            frm.LoadHtml(xslt, xmlFile);
            frm.ShowDialog();
        }

        /// <summary>
        /// Re-runs the last query without a dialog. It does nothing until a load has succeeded
        /// once.
        /// </summary>
        private void btnYenile_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            if(_options != null)
                LoadData(_options);
        }

        /// <summary>
        /// Shows the Logo fiche number for each selected e-dispatch. It searches the current
        /// period, and a reference that no longer exists is shown as "Silinmiş".
        /// </summary>
        private void btnLogoFisNoGoster_ItemClick_1(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var selectedRows = gridView1.GetSelectedRows();
            if (selectedRows.Length == 0)
            {
                this.ShowWarning("İrsaliye seçmelisiniz", "Dikkat");
                return;
            }

            // Only rows with a NetTarti value and an Opsiyon12 reference are listed. Others are
            // left out silently.
            var dispatches = selectedRows.Select(x => (DELTA_IRSALIYELER)gridView1.GetRow(x)).Where(x => x.NetTarti.HasValue && !String.IsNullOrWhiteSpace(x.Opsiyon12)).ToList();

            if (dispatches.Count == 0)
            {
                this.ShowWarning("Seçili irsaliyeler içinde Logo'ya işlenen bir kayıt bulunmuyor", "Dikkat");
                return;
            }

            // int.Parse throws on a non-numeric Opsiyon12, and that ends the whole listing.
            var info = dispatches.Select(x => $"İrsaliye No: {x.SevkNo} → Logo Fiş No: {Program.PeriodContext.STFICHE.ReferansIleBul(int.Parse(x.Opsiyon12))?.FICHENO ?? "Silinmiş"}").ToList();

            var frm = new InfoForm();
            frm.SetInformation(string.Join(Environment.NewLine, info));
            frm.ShowDialog();
        }


        /// <summary>
        /// Posts the selected rows as paper dispatches through whatever Program contexts are
        /// active. The transfer handler switches to the Delta firm and period first. It mirrors
        /// SaveToLogoDB, with these differences: the template is ToptanSatisIrsaliyesi, there is no
        /// check for skipped numbers, the marker is Opsiyon11, the customer lookup depends on
        /// CariNo, EDESPATCH is 0, and the warehouse and branch come from CariAmber and CariIsYeri.
        /// </summary>
        private void SaveToLogoDBCari()
        {
            // Satır seç
            var selectedRows = gridView1.GetSelectedRows();
            if (selectedRows.Length == 0)
            {
                this.ShowWarning("İrsaliye seçmelisiniz", "Dikkat");
                return;
            }

            var settingsService = new SettingsService();
            // The paper dispatch template reference is read from the same settings file. It must
            // be greater than 0 to be looked up.
            var fisNoSablon = settingsService.Read().FicheNumbers.ToptanSatisIrsaliyesi;
            var ldocnum = fisNoSablon > 0 ? Program.LogoContext.LDOCNUM.ReferansIleBul(fisNoSablon) : null;

            // A missing template or last assigned number opens the settings form and ends the run
            // before any row is processed.
            if (ldocnum == null || string.IsNullOrWhiteSpace(ldocnum.LASTASGND))
            {
                this.ShowWarning("Fiş şablon ayarları yapılmalıdır. Kağıt İrsaliye numara şablonu bulunamadı.", "Dikkat");

                var frmSettings = new SettingsForm();
                frmSettings.ShowDialog();
                return;
            }

            var textHelper = new TextHelper();

            var deltaVergiNo = DeltaParameters.FirmaVergiNo;
            var deltaCariHesapEslestirmeAlaniDelta = DeltaParameters.CariHesapEslestirmeAlaniDelta;
            var deltaCariHesapEslestirmeAlaniLogo = DeltaParameters.CariHesapEslestirmeAlaniLogo;
            var deltaMalzemeEslestirmeAlaniDelta = DeltaParameters.MalzemeEslestirmeAlaniDelta;
            var deltaMalzemeEslestirmeAlaniLogo = DeltaParameters.MalzemeEslestirmeAlaniLogo;

            // The start number follows the same rule as SaveToLogoDB, but a LASTASGND that does
            // not exist as a fiche does not stop the run.
            string ficheNumber = ldocnum.FIRSTNUM == textHelper.IncrementText(ldocnum.LASTASGND) ? ldocnum.FIRSTNUM : ldocnum.LASTASGND;
            var fiches = new List<LG_FFF_PP_STFICHE>();
            var ficheDispatchs = new Dictionary<LG_FFF_PP_STFICHE, DELTA_IRSALIYELER>();
            var errors = new List<string>();

            for (int i = 0; i < selectedRows.Length; i++)
            {
                var dispatch = (DELTA_IRSALIYELER)gridView1.GetRow(selectedRows[i]);

                // A non-blank Opsiyon11 marks a row that is already posted as paper, and the row
                // is skipped.
                if (!string.IsNullOrWhiteSpace(dispatch.Opsiyon11))
                {
                    errors.Add($"{dispatch.SevkNo} numaralı irsaliye zaten Logo'ya işlenmiş. Logo Referansı: {dispatch.Opsiyon11}");
                    continue;
                }

                LG_FFF_CLCARD clcard = null;
                LG_FFF_ITEMS item = null;

                // The customer is matched only when CariNo is set. A null CariNo posts the fiche
                // with CLIENTREF 0.
                if (dispatch.CariNo != null)
                {
                    string cariKeyStr = dispatch.CariNo;

                    // Both Delta matching modes key on CariNo in this method.
                    switch (deltaCariHesapEslestirmeAlaniDelta)
                    {
                        case DeltaCariHesapEslestirmeAlaniDelta.CariHesapNo:
                            cariKeyStr = dispatch.CariNo;
                            break;

                        case DeltaCariHesapEslestirmeAlaniDelta.CariHesapUnvani:
                            cariKeyStr = dispatch.CariNo;
                            break;

                        default:
                            this.ShowError($"'{deltaCariHesapEslestirmeAlaniDelta}', cari hesap eşleştirme alanı olarak tanımlı değil (Delta)", "Hata");
                            return;
                    }

                    switch (deltaCariHesapEslestirmeAlaniLogo)
                    {
                        case DeltaCariHesapEslestirmeAlaniLogo.Kod:
                            clcard = Program.FirmContext.CLCARD.KodIleBul(cariKeyStr).FirstOrDefault();
                            break;

                        case DeltaCariHesapEslestirmeAlaniLogo.EIsKodu:
                            clcard = Program.FirmContext.CLCARD.EIsKoduIleBul(cariKeyStr).FirstOrDefault();
                            break;

                        default:
                            this.ShowError($"'{deltaCariHesapEslestirmeAlaniLogo}', cari hesap eşleştirme alanı olarak tanımlı değil (Logo)", "Hata");
                            return;
                    }

                    if (clcard == null)
                    {
                        errors.Add($"'{dispatch.CariNo}' numaralı cari için Logo'da eşleşme bulunamadı. İrsaliye No: {dispatch.SevkNo}");
                        continue;
                    }
                }

                // As in SaveToLogoDB, a null material code ends the whole run.
                if (dispatch.MalzemeKodu == null)
                {
                    this.ShowError("Malzeme Kodu bulunamadı.", "Hata");
                    return;
                }

                var malzemeKeyStr = dispatch.MalzemeKodu.Trim();

                switch (deltaMalzemeEslestirmeAlaniDelta)
                {
                    case DeltaMalzemeEslestirmeAlaniDelta.MalzemeNo:
                        if (dispatch.MalzemeKodu != null)
                        {
                            // The Delta ldent replaces the code as the key in MalzemeNo mode.
                            malzemeKeyStr = new DeltaDatebase().Malzeme.FindByIdent(dispatch.MalzemeKodu)?.ldent;
                        }
                        else
                        {
                            this.ShowError($"Malzeme bulunamadı. İrsaliye No: {dispatch.SevkNo}. Malzeme Id: {dispatch.MalzemeKodu}", "Hata");
                            return;
                        }

                        if (malzemeKeyStr == null)
                        {
                            this.ShowError($"Malzeme bulunamadı. İrsaliye No: {dispatch.SevkNo}. Reçete Id: {dispatch.MalzemeKodu}", "Hata");
                            return;
                        }

                        break;

                    case DeltaMalzemeEslestirmeAlaniDelta.MalzemeAdi:
                        malzemeKeyStr = dispatch.MalzemeAdi.Trim();
                        break;

                    default:
                        this.ShowError($"'{deltaMalzemeEslestirmeAlaniDelta}', malzeme eşleştirme alanı olarak tanımlı değil (Delta)", "Hata");
                        return;
                }

                // The Logo material lookup is the same as in SaveToLogoDB, but it runs against the
                // firm context active at the time of the call.
                switch (deltaMalzemeEslestirmeAlaniLogo)
                {
                    case DeltaMalzemeEslestirmeAlaniLogo.Kod:
                        item = Program.FirmContext.ITEMS.KodIleBul(malzemeKeyStr);
                        break;

                    case DeltaMalzemeEslestirmeAlaniLogo.Aciklama:
                        item = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel()
                        {
                            Name = malzemeKeyStr
                        }).FirstOrDefault();
                        break;

                    case DeltaMalzemeEslestirmeAlaniLogo.Aciklama2:
                        item = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel()
                        {
                            Name3 = malzemeKeyStr
                        }).FirstOrDefault();
                        break;

                    case DeltaMalzemeEslestirmeAlaniLogo.Aciklama3:
                        item = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel()
                        {
                            Name4 = malzemeKeyStr
                        }).FirstOrDefault();
                        break;

                    default:
                        this.ShowError($"'{deltaMalzemeEslestirmeAlaniLogo}', malzeme eşleştirme alanı olarak tanımlı değil (Logo)", "Hata");
                        return;
                }

                if (item == null)
                {
                    errors.Add($"{dispatch.Component} kodunda bir malzeme bulunamadı. İrsaliye No: {dispatch.SevkNo}");
                    continue;
                }

                // The line is booked in the item's main unit, and a row is skipped if the unit set
                // has none.
                var unitSetList = Program.FirmContext.UNITSETL.BirimSetiReferansiIleBul(item.UNITSETREF);
                var mainUnitSet = unitSetList != null ? unitSetList.FirstOrDefault(x => x.MAINUNIT == 1) : null;

                if (mainUnitSet == null)
                {
                    errors.Add($"{item.CODE} kodundaki malzeme için ana birim bulunamadı. İrsaliye No: {dispatch.SevkNo}");
                    continue;
                }

                var shipInfoList = clcard != null ? Program.FirmContext.SHIPINFO.CariKartReferansiIleBul(clcard.LOGICALREF) : new List<LG_FFF_SHIPINFO>();
                var shipInfo = shipInfoList.FirstOrDefault(x => x.CODE.Trim() == dispatch.Opsiyon3?.Trim());

                var firmInfo = dispatch.CariNo != null ? new DeltaDatebase().Firma.FindByIdent(dispatch.CariNo) : null;
                // The dialog appears only when the customer has no address with this code and the
                // Delta lookup returns nothing. An address saved here is inserted into the active
                // firm right away.
                if (shipInfo == null && dispatch.CariNo != null && dispatch.Opsiyon3 != null)
                {
                    var shipinforesult = new DeltaDatebase().Irsaliye.FindByFirmaAdVeAdres(dispatch.Status, dispatch.Opsiyon3);
                    if(shipinforesult == null)
                    {
                        var frmAdres = new FormDeltaAdresSevkiyet();
                        frmAdres.teKodu.Text = dispatch.Opsiyon3;
                        frmAdres.teUnvan.Text = dispatch.Firm;
                        if (frmAdres.ShowDialog() == DialogResult.OK)
                        {
                            shipInfo = new LG_FFF_SHIPINFO();
                            shipInfo.CLIENTREF = clcard.LOGICALREF;
                            shipInfo.CODE = frmAdres.teKodu.Text;
                            shipInfo.NAME = frmAdres.teUnvan.Text;
                            shipInfo.ADDR1 = frmAdres.teAdres.Text;
                            shipInfo.TITLE = frmAdres.teAciklamsi.Text;
                            shipInfo.COUNTRYCODE = "TR";
                            shipInfo.COUNTRY = "TÜRKİYE";
                            shipInfo.CITY = "KASTAMONU";
                            shipInfo.TOWN = frmAdres.teIlce.Text;
                            shipInfo.POSTCODE = frmAdres.tePostKodu.Text;
                            shipInfo.SHIPENDTIME1 = new TimeSpan(23, 59, 59).ToLogoInt32();

                            // Codes longer than 24 characters skip the row before the address is
                            // inserted.
                            if (frmAdres.teKodu.Text?.Length > 24)
                            {
                                this.ShowError(" Kodu 24 Karakter'den Büyük Olmamalı. ", "Hata");
                                errors.Add("'" + dispatch.Firm + "' carisi için tanımlı olan adres başlığı 24 karakteri geçmemelidir.");
                                continue;
                            }
                            Program.FirmContext.SHIPINFO.Ekle(shipInfo);
                        }
                    }
                }


                // The taken-number check uses the dispatch transaction code in the active period.
                while (Program.PeriodContext.STFICHE.FisNumarasiIleBul(ficheNumber, STFICHE_TRCODE.GonderimIrsaliyesi) != null)
                {
                    ficheNumber = textHelper.IncrementText(ficheNumber);
                }

                var now = DateTime.Now;

                // EDESPATCH 0 marks a paper dispatch. EINVOICE is InvoiceAccepted only when
                // ACCEPTEINV is 1, and NotSet in every other case.
                var fiche = new LG_FFF_PP_STFICHE
                {
                    GRPCODE = STFICHE_GRPCODE.Sales,
                    TRCODE = STFICHE_TRCODE.GonderimIrsaliyesi,
                    IOCODE = IOCODE.Giris,
                    DATE_ = now.Date,
                    FTIME = now.TimeOfDay.ToLogoInt32(),
                    SHIPDATE = now.Date,
                    SHIPTIME = now.TimeOfDay.ToLogoInt32(),
                    FICHENO = ficheNumber,
                    CLIENTREF = clcard?.LOGICALREF ?? 0,
                    GUID = Guid.NewGuid().ToString().ToUpper(),
                    DOCDATE = now.Date,
                    DOCTIME = now.TimeOfDay.ToLogoInt32(),
                    EDESPATCH = 0,
                    SHIPINFOREF = shipInfo?.LOGICALREF ?? 0,
                    SHPAGNCOD = DeltaParameters.TasiyiciKodu,
                    SOURCEINDEX = short.Parse(DeltaParameters.CariAmber), // Ambar,
                    BRANCH = short.Parse(DeltaParameters.CariIsYeri), // Şube
                    EINVOICE = clcard?.ACCEPTEINV == 1 ? INVOICE_EINVOICE.InvoiceAccepted : INVOICE_EINVOICE.NotSet
                };

                // Splits the driver name as in SaveToLogoDB. For example, "Ali Veli Can" gives
                // name "Ali Veli" and surname "Can".
                var names = (dispatch.Sname ?? string.Empty).Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                var name = string.Join(" ", names.Take(Math.Max(names.Length - 1, 1)));
                var surname = names.Length > 1 ? names.Last() : string.Empty;

                var vehicle = new DeltaDatebase().Soferler.SoforBilgiGetir(dispatch.Opsiyon1);
                fiche.EINVOICEDET = new LG_FFF_PP_EINVOICEDET()
                {
                    DRIVERNAME1 = dispatch.Sname,
                    DRIVERSURNAME1 = dispatch.Family,
                    PLATENUM1 = dispatch.Plate,
                    DRIVERTCKNO1 = dispatch.TC
                };


                fiche.STLINES = new List<LG_FFF_PP_STLINE>();

                // A single line using the paper warehouse from CariAmber. The quantity is
                // NetTarti, or 0 when it is null.
                var stline = new LG_FFF_PP_STLINE
                {
                    STOCKREF = item.LOGICALREF,
                    LINETYPE = STLINE_LINETYPE.Normal,
                    TRCODE = (short)fiche.TRCODE,
                    DATE_ = fiche.DATE_,
                    FTIME = fiche.FTIME,
                    IOCODE = IOCODE.Cikis,
                    STFICHELNNO = 1,
                    CLIENTREF = fiche.CLIENTREF,
                    AMOUNT = dispatch.NetTarti ?? 0,
                    UOMREF = mainUnitSet.LOGICALREF,
                    USREF = mainUnitSet.UNITSETREF,
                    UINFO1 = 1,
                    UINFO2 = 1,
                    VAT = item.VAT,
                    YEAR_ = (short)fiche.DATE_.Year,
                    MONTH_ = (short)fiche.DATE_.Month,
                    GUID = Guid.NewGuid().ToString().ToUpper(),
                    SOURCECOSTGRP = fiche.SOURCEINDEX
                };

                fiche.STLINES.Add(stline);

                fiche.DetayliBilgi = new LG_FFF_PP_PERDOC
                {
                    INFOTYP = PERDOC_INFOTYP.eSevkiyatFiisi,
                    DOCTYP = 3, // Gönderim İrsaliyesi
                    DOCNR = 1
                };

                // The square code is built and stored exactly as for e-dispatches.
                var squareCode = DispatchSquareCodeCreator.Create(dispatch, now, fiche.FICHENO, deltaVergiNo);

                fiche.DetayliBilgi.SetDataAsString(squareCode);

                fiches.Add(fiche);
                ficheDispatchs.Add(fiche, dispatch);
                // The number advances for the next row of this batch.
                ficheNumber = textHelper.IncrementText(ficheNumber);
            }

            // Failed rows are reported first. The user then confirms either the partial count or
            // the full posting into the second firm.
            if (errors.Count > 0)
            {
                var frmInfo = new InfoForm();
                frmInfo.SetInformation(string.Join(Environment.NewLine, errors));
                frmInfo.ShowDialog();

                if (fiches.Count == 0)
                {
                    this.ShowWarning("Seçilenler arasında işlenebilecek irsaliye bulunmuyor", "Dikkat");
                    return;
                }

                if (!this.AskQuestion($"{fiches.Count}/{selectedRows.Length} adet irsaliye Logo'ya işlenebilir?{Environment.NewLine}Devam etmek istiyor musunuz?", "Dikkat"))
                    return;

                Program.Logger.Log($"{fiches.Count}/{selectedRows.Length} adet irsaliye Logo'ya işlenmesi için devam ediliyor.");
            }

            else if (!this.AskQuestion($"{fiches.Count} Adet irsaliye Logo'ya Ticari Firmasına işlensin mi?", "Dikkat"))
            {
                return;
            }

            var database = new DeltaDatebase();

            Program.Logger.Log($"{fiches.Count} adet irsaliye Logo'ya işleniyor.");

            // Rows are inserted one at a time. A failure leaves the earlier rows posted and marked
            // with Opsiyon11.
            foreach (var fiche in fiches)
            {
                var dispatch = ficheDispatchs[fiche];

                Program.Logger.Log($"{fiche.FICHENO} numaralı irsaliye Logo'ya işleniyor. İrsaliye No: {dispatch.SevkNo}");

                Program.PeriodServiceContext.Dispatch.Ekle(fiche, fiseNoSablonReferansi: fisNoSablon);

                Program.Logger.Log($"[{fiche.LOGICALREF}] {fiche.FICHENO} numaralı irsaliye Logo'ya işlendi. İrsaliye No: {dispatch.SevkNo}");

                // Writes the new Logo reference into Opsiyon11 so the row counts as posted on the
                // next run. The write is tried a second time if the first throws.
                try
                {
                    dispatch.Opsiyon11 = fiche.LOGICALREF.ToString();
                    database.Irsaliye.UpdateOpsiyon11(dispatch.SevkNo, fiche.LOGICALREF);
                }
                catch
                {
                    dispatch.Opsiyon11 = fiche.LOGICALREF.ToString();
                    database.Irsaliye.UpdateOpsiyon11(dispatch.SevkNo, fiche.LOGICALREF);
                }
            }

            Program.Logger.Log($"{fiches.Count} adet irsaliye Logo'ya işlendi.");

            this.ShowInfo($"{fiches.Count} adet irsaliye Logo'ya işlendi", "Bilgi");
            // RefreshData redraws the rows so the new Opsiyon11 values show.
            gridView1.RefreshData();
        }

        private void btnLogoFisNoGosterCari_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var selectedRows = gridView1.GetSelectedRows();
            if (selectedRows.Length == 0)
            {
                this.ShowWarning("İrsaliye seçmelisiniz", "Dikkat");
                return;
            }

            // Same as the e-dispatch lookup, but uses the paper reference in Opsiyon11. The lookup
            // runs against the second firm and period, where the paper dispatch was posted.
            var dispatches = selectedRows.Select(x => (DELTA_IRSALIYELER)gridView1.GetRow(x)).Where(x => x.NetTarti.HasValue && !String.IsNullOrWhiteSpace(x.Opsiyon11)).ToList();

            if (dispatches.Count == 0)
            {
                this.ShowWarning("Seçili irsaliyeler içinde Logo'ya işlenen bir kayıt bulunmuyor", "Dikkat");
                return;
            }

            // The period context is taken directly from DeltaParameters without changing the
            // global Program contexts, so this listing works whichever firm is active.
            var info = dispatches.Select(x => $"İrsaliye No: {x.SevkNo} → Logo Fiş No: {Program.LogoContext.GetFirmContext(DeltaParameters.FirmNumber).GetPeriodContext(DeltaParameters.PeriodNumber).STFICHE.ReferansIleBul(int.Parse(x.Opsiyon11))?.FICHENO ?? "Silinmiş"}").ToList();

            var frm = new InfoForm();
            frm.SetInformation(string.Join(Environment.NewLine, info));
            frm.ShowDialog();
        }


        /// <summary>
        /// Points the whole program at another Logo firm and period. It writes the static settings,
        /// then rebuilds CAPIFIRM, CAPIPERIOD and the firm, period and service contexts from them.
        /// Callers must call it again with the saved numbers to switch back.
        /// </summary>
        public void ProgramBilgileriniAyarla(int firmNumber, int periodNumber)
        {
            /*önceki Firma Döneme Göre Ayarlama*/
            E_DONUSUM.Data.LogoDbSettings.FirmNumber = firmNumber;
            // The settings must be set first, because the First predicates below read them back.
            E_DONUSUM.Data.LogoDbSettings.PeriodNumber = periodNumber;
            var tmpCapifirm = Program.LogoContext.CAPIFIRM.Listele();
            var tmpCapiperiod = Program.LogoContext.CAPIPERIOD.Listele();

            // First throws if there is no firm or period with these numbers. By then the static
            // settings are already changed, while the Program contexts still point at the previous
            // firm.
            Program.CAPIFIRM = tmpCapifirm.First(x => x.NR == E_DONUSUM.Data.LogoDbSettings.FirmNumber);
            Program.CAPIPERIOD = tmpCapiperiod.First(x => x.FIRMNR == E_DONUSUM.Data.LogoDbSettings.FirmNumber && x.NR == E_DONUSUM.Data.LogoDbSettings.PeriodNumber);

            // The period context is derived from the new firm context, so the two always refer to
            // the same firm.
            Program.FirmContext = Program.LogoContext.GetFirmContext(Program.CAPIFIRM.NR);
            Program.PeriodContext = Program.FirmContext.GetPeriodContext(Program.CAPIPERIOD.NR);

            Program.FirmServiceContext = new FirmServiceContext(Program.FirmContext);
            // New service contexts are created, so code that reads Program.PeriodServiceContext
            // after this call inserts into the new period.
            Program.PeriodServiceContext = new PeriodServiceContext(Program.PeriodContext);
        }
    }
}
