/*
 * Lists dispatch rows from a separate source database in a grid and turns the selected rows into
 * Logo stock vouchers. It can make e-dispatch vouchers in the current firm and period, or
 * wholesale vouchers in the firm and period set in the parameters. LoadData fills the grid, and
 * SaveToLogoDB and SaveToLogoDBCari share one pattern: read a number template, build every voucher
 * in memory while collecting per-row errors, ask for confirmation, then write each voucher and
 * record its Logo reference on the row (DESC8 for e-dispatch, DESC7 for wholesale) and in the
 * source database. The wholesale path uses the static Program contexts, so
 * ProgramBilgileriniAyarla must point them at the parameter firm and period before it runs, then
 * back to the numbers captured at construction. The stored references drive the status columns,
 * the red row colouring, the two reference look-up buttons and printing, which renders a voucher
 * through an XSLT file.
 */
using DevExpress.Data;
using DevExpress.LookAndFeel;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;
using E_DONUSUM.Data;
using E_DONUSUM.Forms;
using E_DONUSUM.Modules.Belrevel.Data;
using E_DONUSUM.Modules.Belrevel.Models;
using E_DONUSUM.Utils;
using Logo.Core.Extensions;
using Logo.Models;
using Logo.Models.Filter;
using Logo.Repositories;
using Logo.Services;
using Logo.Xml;
using System;
using System.Collections.Generic;
using System.Data.OleDb;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using Logo.Core.Text;
using System.Text;

namespace E_DONUSUM.Modules.Belrevel.Forms
{
    /// <summary>
    /// Form holding the grid and toolbar. All Logo access goes through static members of Program,
    /// which ProgramBilgileriniAyarla replaces, so each handler works on whichever firm and period
    /// are active when it runs.
    /// </summary>
    public class FormBelrevelDispatchList : XtraForm
    {
        /// <summary>
        /// Options of the last load that reached the query, replayed by the refresh button. It
        /// stays null when no load got that far, for example when the source connection failed in
        /// the constructor, and refresh then does nothing.
        /// </summary>
        private BelrevelDispatchListOptions _options;
        /// <summary>
        /// Firm and period numbers active when the form was created. The wholesale transfer
        /// restores the global contexts to these after switching to the parameter firm and period.
        /// </summary>
        private int CurrentFirmNumber = 0;
        private int CurrentPeriodNumber = 0;

        /// <summary>
        /// Captures the current firm and period before anything can switch them and applies the
        /// saved grid layout. It then loads today's rows at once with a fixed filter instead of
        /// opening the filter dialog.
        /// </summary>
        public FormBelrevelDispatchList()
        {
            InitializeComponent();
            CurrentFirmNumber = LogoDbSettings.FirmNumber;
            CurrentPeriodNumber = LogoDbSettings.PeriodNumber;
            GridViewUtils.SetLayout(gridView1, "belrevel", this);

            // The default filter covers only the current day, with start and end both set to
            // today's date without time, and sets IslenenleriGosterme to true.
            var f = new BelrevelDispatchListOptions
            {
                StartDate = System.DateTime.Now.Date,
                EndDate = System.DateTime.Now.Date,
                IslenenleriGosterme = true
            };

            // In info mode the three buttons keep the visibility set in InitializeComponent;
            // otherwise each is hidden when its parameter flag is true.
            if (!Program.IS_INFO_MODE)
            {
                btnSettings.Visibility = BelrevelParameters.VeritabaniButonGizle ? BarItemVisibility.Never : BarItemVisibility.Always;
                btnParametreler.Visibility = BelrevelParameters.ParametreButonGizle ? BarItemVisibility.Never : BarItemVisibility.Always;
                btnLogoFisNoGoster.Visibility = BelrevelParameters.LogoFisNoButonGizle ? BarItemVisibility.Never : BarItemVisibility.Always;
            }

            // Passing options skips the filter dialog; a failed connection here warns and opens
            // the database settings before the form is shown.
            LoadData(f);
        }

        /// <summary>
        /// Loads grid rows for the given options, or asks for them through the filter dialog when
        /// options is null, as the list button does. Without a working source connection it warns,
        /// opens the database settings through the settings button and leaves the grid as it was.
        /// </summary>
        void LoadData(BelrevelDispatchListOptions options = null)
        {
            var db = new BelrevelDatabase();

            if (!db.HasConnection())
            {
                this.ShowWarning("Veritabanı ayarlarında hata var", "Dikkat");
                // PerformClick runs btnSettings_ItemClick, which shows the database settings
                // dialog modally; the grid is not reloaded after it closes.
                btnSettings.PerformClick();
            }
            else
            {
                if (options == null)
                {
                    var filter = new FormBelrevelDispatchListFilter();
                    filter.ShowDialog();

                    // Cancelling the filter dialog leaves both the grid and _options unchanged.
                    if (filter.DialogResult != DialogResult.OK) return;

                    options = filter.FilterModel;
                }

                // _options receives the result of Clone, which btnYenile_ItemClick later passes
                // back to this method.
                _options = (BelrevelDispatchListOptions)options.Clone();

                // The old data source is cleared before the new query result is bound.
                gridControl1.DataSource = null;

                // The query runs with the options passed in or chosen in the dialog, the same
                // values that were cloned into _options.
                gridControl1.DataSource = db.Irsaliye.FindByOptions(options);
            }
        }

        /// <summary>
        /// Builds and writes e-dispatch vouchers for the selected rows in the current firm and
        /// period. A build phase checks each row and builds its voucher in memory, and a write
        /// phase runs only after confirmation. A row that fails a check is reported and skipped,
        /// while an unknown matching-field setting ends the whole method before any voucher is
        /// written.
        /// </summary>
        private void SaveToLogoDB()
        {
            var rows = gridView1.GetSelectedRows();

            // With nothing selected, it warns and returns without touching Logo.
            if (rows.Length == 0)
            {
                this.ShowWarning("İrsaliye seçmelisiniz", "Dikkat");
            }
            else
            {
                var settings = new SettingsService();
                // The saved settings hold the reference of the e-dispatch number template; zero or
                // less means none is set, and the look-up is skipped.
                var currentLogoNumarator = settings.Read().FicheNumbers.EIrsaliye;

                var logoNumarator = currentLogoNumarator > 0 ? Program.LogoContext.LDOCNUM.ReferansIleBul(currentLogoNumarator) : null;

                // A template that is missing or has no last assigned number cannot seed numbering,
                // so the settings form is opened instead and no voucher is built.
                if (logoNumarator == null || string.IsNullOrWhiteSpace(logoNumarator.LASTASGND))
                {
                    this.ShowWarning("Fiş şablon ayarları yapılmalıdır. E-İrsaliye numara şablonu bulunamadı.", "Dikkat");

                    var settingsForm = new SettingsForm();
                    settingsForm.ShowDialog();
                }
                else
                {
                    var textHelper = new TextHelper();
                    // When incrementing the last assigned number gives the template's first
                    // number, numbering starts at that first number. Otherwise the last assigned
                    // number must belong to an existing voucher; if it does not, the method stops,
                    // because the sequence cannot be continued from it.
                    if (logoNumarator.FIRSTNUM == textHelper.IncrementText(logoNumarator.LASTASGND))
                    {
                        // The template's last number is set to its first number in memory, so the
                        // skip loop below tries the first number before any other.
                        logoNumarator.LASTASGND = logoNumarator.FIRSTNUM;
                    }
                    else
                    {
                        var ficheForNoSablon = Program.PeriodContext.STFICHE.FisNumarasiIleBul(logoNumarator.LASTASGND);

                        if (ficheForNoSablon == null)
                        {
                            this.ShowError($"Fiş şablonundaki son eklenen irsaliye numarası ('{logoNumarator.LASTASGND}') ile bir kayıt bulunamadı.{Environment.NewLine}Fiş numara atlama durumu olduğu için devam edilemiyor.", "Hata");
                            return;
                        }
                    }

                    var vergiNo = BelrevelParameters.FirmaVergiNo;

                    var cariHesapEslAlani = BelrevelParameters.CariHesapEslestirmeAlani;
                    var malzemeEslAlani = BelrevelParameters.MalzemeEslestirmeAlani;

                    // Running candidate number for the batch. Each row first skips numbers already
                    // used by e-dispatch vouchers, then steps past its own number so the next row
                    // gets the following one.
                    string currentFishNo = logoNumarator.LASTASGND;

                    // Built vouchers in build order, plus a map from each voucher back to its grid
                    // row, which the write phase uses to mark the row.
                    List<LG_FFF_PP_STFICHE> eIrsaliyeList = new List<LG_FFF_PP_STFICHE>();
                    Dictionary<LG_FFF_PP_STFICHE, PR> dictGLogoDispatch = new Dictionary<LG_FFF_PP_STFICHE, PR>();

                    // Per-row problems collected during the build phase and shown together before
                    // the confirmation question.
                    List<string> errorMessages = new List<string>();

                    // Rows are handled in the order GetSelectedRows returns them, and that order
                    // decides which row gets which voucher number.
                    for (int n = 0; n < rows.Length; n++)
                    {
                        var dispatch = (PR)gridView1.GetRow(rows[n]);

                        // A non-empty DESC8 holds the Logo reference of an earlier e-dispatch
                        // transfer, so the row is reported and not sent again.
                        if (!string.IsNullOrWhiteSpace(dispatch.DESC8))
                        {
                            errorMessages.Add($"{dispatch.NUMBER} numaralı irsaliye zaten Logo'ya işlenmiş. Logo Referansı: {dispatch.DESC8}");
                            continue;
                        }

                        LG_FFF_CLCARD firma = null;
                        // Customer matching runs only for a positive CUST_NO. Otherwise firma
                        // stays null, the voucher gets client reference 0, no shipping address is
                        // looked up, and the e-invoice flag takes the blank value.
                        if (dispatch.CUST_NO > 0)
                        {
                            // CUST_NO, as text, is compared against either the customer code or
                            // the EIsKodu field, as the parameter selects; the first match is
                            // used.
                            switch (cariHesapEslAlani)
                            {
                                case BelrevelCariHesapEslestirmeAlani.Kod:
                                    firma = Program.FirmContext.CLCARD.KodIleBul(dispatch.CUST_NO.ToString()).FirstOrDefault();
                                    break;
                                case BelrevelCariHesapEslestirmeAlani.EIsKodu:
                                    firma = Program.FirmContext.CLCARD.EIsKoduIleBul(dispatch.CUST_NO.ToString()).FirstOrDefault();
                                    break;
                                default:
                                    this.ShowError($"'{cariHesapEslAlani}', cari hesap eşleştirme alanı olarak tanımlı değil", "Hata");
                                    // Returning here drops any vouchers already built for earlier
                                    // rows; none has been written yet.
                                    return;
                            }

                            if (firma == null)
                            {
                                errorMessages.Add($"'{dispatch.CUST_NO}' numaralı cari için Logo'da eşleşme bulunamadı. İrsaliye No: {dispatch.NUMBER}");
                                continue;
                            }
                        }

                        LG_FFF_ITEMS material = null;
                        // RECIPE, as text, is matched against the item code or against one of the
                        // name fields Name, Name3 or Name4, as the parameter selects; the filtered
                        // searches keep the first match.
                        switch (malzemeEslAlani)
                        {
                            case BelrevelMalzemeEslestirmeAlani.Kod:
                                material = Program.FirmContext.ITEMS.KodIleBul(dispatch.RECIPE.ToString());
                                break;
                            case BelrevelMalzemeEslestirmeAlani.Aciklama:
                                material = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel { Name = dispatch.RECIPE.ToString() }).FirstOrDefault();
                                break;
                            case BelrevelMalzemeEslestirmeAlani.Aciklama2:
                                material = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel { Name3 = dispatch.RECIPE.ToString() }).FirstOrDefault();
                                break;
                            case BelrevelMalzemeEslestirmeAlani.Aciklama3:
                                material = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel { Name4 = dispatch.RECIPE.ToString() }).FirstOrDefault();
                                break;
                            default:
                                this.ShowError($"'{malzemeEslAlani}', malzeme eşleştirme alanı olarak tanımlı değil", "Hata");
                                return;
                        }

                        if (material == null)
                        {
                            errorMessages.Add($"{dispatch.RECIPE} kodunda bir malzeme bulunamadı. İrsaliye No: {dispatch.NUMBER}");
                            continue;
                        }

                        // The voucher line always uses the item's main unit, the unit set line
                        // whose MAINUNIT equals 1. A missing unit set or main unit skips the row.
                        var birimSeti = Program.FirmContext.UNITSETL.BirimSetiReferansiIleBul(material.UNITSETREF);
                        var anaBirim = birimSeti != null ? birimSeti.FirstOrDefault(x => x.MAINUNIT == 1) : null;

                        if (anaBirim == null)
                        {
                            errorMessages.Add($"{material.CODE} kodundaki malzeme için ana birim bulunamadı. İrsaliye No: {dispatch.NUMBER}");
                            continue;
                        }

                        // Shipping addresses of the matched customer, or an empty list when there
                        // is none, in which case the search below finds nothing.
                        var sevkAdresleri = firma != null ? Program.FirmContext.SHIPINFO.CariKartReferansiIleBul(firma.LOGICALREF) : new List<LG_FFF_SHIPINFO>();

                        // The first choice is an existing address whose trimmed NAME equals the
                        // row's trimmed delivery address.
                        var sevkAdresi = sevkAdresleri.FirstOrDefault(x => x.NAME.Trim() == dispatch.CUST_DELIV_ADDR?.Trim());

                        var musteriBilgisi = new BelrevelDatabase().Musteri.CustomerBilgiGetir(dispatch.CUST_NO);

                        if (sevkAdresi == null)
                        {
                            // Only rows with a customer and a delivery address fall back to the
                            // source address record; the others go on with no shipping address and
                            // SHIPINFOREF 0.
                            if (dispatch.CUST_NO > 0 && dispatch.CUST_DELIV_ADDR != null)
                            {
                                var adres = new BelrevelDatabase().Adres.FindByCustomerNoAndAddress(dispatch.CUST_NO, dispatch.CUST_DELIV_ADDR);
                                if (adres == null)
                                {
                                    errorMessages.Add($"'{dispatch.CUST_NAME}' carisi için sevk adresi tanımı bulunamadı");
                                    continue;
                                }

                                // An address title longer than 24 characters is rejected before it
                                // is used as an address code; for example, a 25-character title
                                // skips the row with this message.
                                if (adres.ADDRESS.Length > 24)
                                {
                                    errorMessages.Add($"'{dispatch.CUST_NAME}' carisi için tanımlı olan adres başlığı 24 karakteri geçmemelidir. Adres başlığı: {adres.ADDRESS}");
                                    continue;
                                }

                                // The second choice is an existing address whose trimmed CODE
                                // equals the source address title.
                                sevkAdresi = sevkAdresleri.FirstOrDefault(x => x.CODE.Trim() == adres.ADDRESS.Trim());
                                if (sevkAdresi == null)
                                {
                                    // NAME and TITLE take at most the first 50 characters of the
                                    // delivery address and ADDR1 at most 200. A 120-character
                                    // address gives a 50-character name and the full 120
                                    // characters in ADDR1.
                                    var name = dispatch.CUST_DELIV_ADDR?.Substring(0, Math.Min(dispatch.CUST_DELIV_ADDR.Length, 50));
                                    var title = dispatch.CUST_DELIV_ADDR?.Substring(0, Math.Min(dispatch.CUST_DELIV_ADDR.Length, 200));
                                    sevkAdresi = new LG_FFF_SHIPINFO
                                    {
                                        CLIENTREF = firma.LOGICALREF,
                                        CODE = adres.ADDRESS,
                                        NAME = name ?? string.Empty,
                                        ADDR1 = title ?? string.Empty,
                                        TITLE = name ?? string.Empty,
                                        COUNTRYCODE = "TR",
                                        COUNTRY = "TÜRKİYE",
                                        SHIPENDTIME1 = new TimeSpan(23, 59, 59).ToLogoInt32(),
                                        TCKNO = adres.TEL,
                                        POSTCODE = adres.FAX?.Substring(0, Math.Min(adres.FAX.Length, 5)) ?? string.Empty,
                                        CITY = dispatch.CUST_AREA,
                                        TOWN = dispatch.CUST_SITE
                                    };
                                    // The new address is inserted into the Logo firm during the
                                    // build phase, before confirmation, so it remains even when
                                    // the batch is later declined. firma is non-null here, because
                                    // a positive CUST_NO without a match has already skipped the
                                    // row.
                                    Program.FirmContext.SHIPINFO.Ekle(sevkAdresi);
                                }
                            }
                        }

                        // Skips past every number already used by an e-dispatch voucher in the
                        // current period. After the non-first-number branch above, the first pass
                        // finds the last assigned voucher and moves one step on.
                        while (Program.PeriodContext.STFICHE.FisNumarasiIleBul(currentFishNo,STFICHE_TRCODE.E_Despatch_Voucher) != null)
                        {
                            // NOT: Şablon atlama durumu için
                            currentFishNo = textHelper.IncrementText(currentFishNo);
                        }

                        // One timestamp sets the voucher date, ship date, document date and their
                        // time fields, so they all agree.
                        var date = DateTime.Now;
                        // short.Parse of IrsaliyeAmber and IrsaliyeIsYeri throws on a non-numeric
                        // parameter. That ends the method during the build phase, before any
                        // voucher is written.
                        var fiche = new LG_FFF_PP_STFICHE
                        {
                            GRPCODE = STFICHE_GRPCODE.SalesDespatch, // 2
                            TRCODE = STFICHE_TRCODE.E_Despatch_Voucher, // 8
                            IOCODE = IOCODE.Outflow, // 3

                            DATE_ = date.Date,
                            FTIME = date.TimeOfDay.ToLogoInt32(),
                            SHIPDATE = date.Date,
                            SHIPTIME = date.TimeOfDay.ToLogoInt32(),
                            FICHENO = currentFishNo,
                            CLIENTREF = firma?.LOGICALREF ?? 0,
                            GUID = System.Guid.NewGuid().ToString().ToUpper(),
                            DOCDATE = date.Date,
                            DOCTIME = date.TimeOfDay.ToLogoInt32(),

                            EDESPATCH = 1, // EDesPatch: If the dispatch voucher is TRCODE:8 and SENDORPRINT:0, this parameter need to be set to 1

                            // EInvoiceDet:
                            // DriverName1 = 1, 2, 3 for length
                            // DriverSurname1 = 1, 2, 3 for length
                            // PlateNum1 = for length
                            // DriverTCKNo1 = 11 for length

                            SHIPINFOREF = sevkAdresi?.LOGICALREF ?? 0,
                            SHPAGNCOD = BelrevelParameters.TasiyiciKodu,
                            SOURCEINDEX = short.Parse(BelrevelParameters.IrsaliyeAmber),
                            BRANCH = short.Parse(BelrevelParameters.IrsaliyeIsYeri)
                        };

                        // ACCEPTEINV 1 maps to NewInvoice and 0 to UpdateInvoice; no customer, or
                        // any other value, maps to BlankInvoice.
                        if (firma?.ACCEPTEINV == 1)
                        {
                            fiche.EINVOICE = INVOICE_EINVOICE.NewInvoice;
                        }
                        else if (firma?.ACCEPTEINV == 0)
                        {
                            fiche.EINVOICE = INVOICE_EINVOICE.UpdateInvoice;
                        }
                        else
                        {
                            fiche.EINVOICE = INVOICE_EINVOICE.BlankInvoice;
                        }

                        // The driver name is split on spaces: every word but the last forms the
                        // first name and the last word is the surname. "A B C" gives "A B" and
                        // "C", a single word gives that word and an empty surname, and an empty or
                        // missing name gives two empty strings. The identity field takes the
                        // driver record's GSM value, or a fixed text when that is blank.
                        var driver = new BelrevelDatabase().Driver.SoforTCBilgisiGetir(dispatch.DRIV_NO);
                        var driverSplit = (dispatch.DRIV_NAME ?? string.Empty).Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                        var driverName = string.Join(" ", driverSplit.Take(driverSplit.Length - 1 > 0 ? driverSplit.Length - 1 : 1));
                        var driverSurname = driverSplit.Length > 1 ? driverSplit.Last() : string.Empty;
                        var driverTcKimlikNo = !string.IsNullOrWhiteSpace(driver.GSM) ? driver.GSM : "Sürücü T.C yok.";

                        fiche.EINVOICEDET = new LG_FFF_PP_EINVOICEDET
                        {
                            DRIVERNAME1 = driverName,
                            DRIVERSURNAME1 = driverSurname,
                            PLATENUM1 = dispatch.TRUCK_L_T,
                            DRIVERTCKNO1 = driverTcKimlikNo
                        };

                        fiche.STLINES = new List<LG_FFF_PP_STLINE>();

                        // Each voucher has exactly one material line, for the row's QUANTITY in
                        // the main unit. Transaction code, date, time and client are copied from
                        // the header so that line and header agree.
                        var stLine = new LG_FFF_PP_STLINE
                        {
                            STOCKREF = material.LOGICALREF,
                            LINETYPE = STLINE_LINETYPE.Material, // 0
                            TRCODE = (short)fiche.TRCODE,
                            DATE_ = fiche.DATE_,
                            FTIME = fiche.FTIME,
                            IOCODE = IOCODE.DespatchBlocked, // 4
                            STFICHELNNO = 1,
                            CLIENTREF = fiche.CLIENTREF,
                            AMOUNT = dispatch.QUANTITY,
                            UOMREF = anaBirim.LOGICALREF,
                            USREF = anaBirim.UNITSETREF,
                            UINFO1 = 1,
                            UINFO2 = 1,
                            VAT = material.VAT,
                            YEAR_ = (short)fiche.DATE_.Year,
                            MONTH_ = (short)fiche.DATE_.Month,
                            GUID = System.Guid.NewGuid().ToString().ToUpper()
                        };
                        fiche.STLINES.Add(stLine);

                        fiche.DetayliBilgi = new LG_FFF_PP_PERDOC()
                        {
                            // 6 = e-irsaliyede kullanılıyor, 5 belge bilgileri tabına ekliyor
                            INFOTYP = PERDOC_INFOTYP.PerDocDestAdded,
                            DOCTYP = 3, // 3 = irsaliye, 4 = fatura
                            DOCNR = 1
                        };
                        // The square-code XML built from the row, the timestamp, the voucher
                        // number and the tax number is stored as the detail document data of the
                        // voucher.
                        var xml = DispatchSquareCodeCreator.Create(dispatch, date, fiche.FICHENO, vergiNo);
                        fiche.DetayliBilgi.SetDataAsString(xml);

                        // Only rows that passed every check reach this point and join the batch.
                        eIrsaliyeList.Add(fiche);
                        dictGLogoDispatch.Add(fiche, dispatch);

                        // Moves past the number just taken. The in-memory vouchers are not yet in
                        // the database, so the skip loop alone would hand the next row the same
                        // number.
                        currentFishNo = textHelper.IncrementText(currentFishNo);
                    }

                    // When some rows were rejected, their messages are shown first. If no voucher
                    // remains, the method stops; otherwise the question shows built against
                    // selected counts, such as 3/5.
                    if (errorMessages.Count > 0)
                    {
                        var error = new InfoForm();
                        error.SetInformation(string.Join(Environment.NewLine, errorMessages));
                        error.ShowDialog();

                        if (eIrsaliyeList.Count == 0)
                        {
                            this.ShowWarning("Seçilenler arasında işlenebilecek irsaliye bulunmuyor", "Dikkat");
                            return;
                        }

                        // Declining here writes no voucher; only shipping addresses inserted
                        // during the build phase remain.
                        if (!this.AskQuestion($"{eIrsaliyeList.Count}/{rows.Length} adet irsaliye Logo'ya işlenebilir?{Environment.NewLine}Devam etmek istiyor musunuz?", "Dikkat")) return;

                        Program.Logger.Log($"{eIrsaliyeList.Count}/{rows.Length} adet irsaliye Logo'ya işlenmesi için devam ediliyor.");
                    }
                    else
                    {
                        // When every row passed, only the total count is asked.
                        if (!this.AskQuestion($"{eIrsaliyeList.Count} adet irsaliye Logo'ya işlensin mi?", "Dikkat")) return;
                    }

                    // A single source-database object serves every reference update in the write
                    // phase.
                    var db = new BelrevelDatabase();

                    Program.Logger.Log($"{eIrsaliyeList.Count} adet irsaliye Logo'ya işleniyor.");
                    // Vouchers are written one at a time, and each row is marked right after its
                    // write. An exception part-way leaves earlier vouchers written and their rows
                    // marked, and later ones untouched.
                    foreach (var stokFisi in eIrsaliyeList)
                    {
                        var dispatch = dictGLogoDispatch[stokFisi];

                        Program.Logger.Log($"{stokFisi.FICHENO} numaralı irsaliye Logo'ya işleniyor. İrsaliye No: {dispatch.NUMBER}. Yıl: {dispatch.YEAR}. Ay: {dispatch.MONTH}");
                        // The template reference is passed along with the voucher; the LOGICALREF
                        // read from the voucher after this call is what gets logged and stored.
                        Program.PeriodServiceContext.Dispatch.Ekle(stokFisi, currentLogoNumarator);
                        Program.Logger.Log($"[{stokFisi.LOGICALREF}] {stokFisi.FICHENO} numaralı irsaliye Logo'ya işlendi. İrsaliye No: {dispatch.NUMBER}. Yıl: {dispatch.YEAR}. Ay: {dispatch.MONTH}");
                        // Setting DESC8 on the bound row blocks a second transfer of the same row
                        // and, after RefreshData, makes the status column and row colour show it
                        // as transferred.
                        dispatch.DESC8 = stokFisi.LOGICALREF.ToString();

                        // The same reference is written to the source database, keyed by the row's
                        // year, month and number, so it is still there after a reload.
                        db.Irsaliye.IrsaliyeFisReferansiniGuncelle(dispatch.YEAR, dispatch.MONTH, dispatch.NUMBER, stokFisi.LOGICALREF);
                    }
                    Program.Logger.Log($"{eIrsaliyeList.Count} adet irsaliye Logo'ya işlendi.");

                    this.ShowInfo($"{eIrsaliyeList.Count} adet irsaliye Logo'ya işlendi", "Bilgi");
                    // Re-evaluates the bound rows so the status columns and colours pick up the
                    // new reference values.
                    gridView1.RefreshData();
                }
            }
        }

        /// <summary>
        /// Always opens the filter dialog, because LoadData is called without options.
        /// </summary>
        private void btnList_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            LoadData();
        }
        /// <summary>
        /// Picks the transfer path from the E-Irsaliye check box and the CariAktarmi parameter:
        /// e-dispatch in the current firm, wholesale in the parameter firm and period, both in that
        /// order, or a warning when neither is chosen.
        /// </summary>
        private void btnTransferToLogo_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            if (cboxEIrsaliyeAktarım.Checked && BelrevelParameters.CariAktarmi == true) // ikisi de işaretliyse
            {
                try
                {
                    // Runs while the form's own firm and period are still active, before the
                    // switch below.
                    SaveToLogoDB(); // e-irsaliye aktarım

                    // The global contexts are switched before the wholesale transfer and restored
                    // after it. The catch block restores them again, so the form never stays
                    // pointed at the other firm after an exception, and shows the error.
                    ProgramBilgileriniAyarla(BelrevelParameters.FirmNumber, BelrevelParameters.PeriodNumber);
                    SaveToLogoDBCari(); // cari aktarım
                    ProgramBilgileriniAyarla(CurrentFirmNumber, CurrentPeriodNumber);
                }
                catch (Exception ex)
                {
                    ProgramBilgileriniAyarla(CurrentFirmNumber, CurrentPeriodNumber);
                    this.ShowError(ex.Message, "Hata");
                } 
            }
            else if (cboxEIrsaliyeAktarım.Checked && BelrevelParameters.CariAktarmi == false) // sadece eirsa işaretliyse 
            {
                // No context switch is made, because the e-dispatch transfer uses the active firm
                // and period.
                SaveToLogoDB(); // e-irsaliye aktarım
            }
            else if (!cboxEIrsaliyeAktarım.Checked && BelrevelParameters.CariAktarmi == true) // sadece cari aktarım işaretliyse
            {
                // The contexts are restored in finally, so an exception here does not leave the
                // parameter firm and period active.
                ProgramBilgileriniAyarla(BelrevelParameters.FirmNumber, BelrevelParameters.PeriodNumber);
                try
                {
                    SaveToLogoDBCari(); // cari aktarım
                }
                finally
                {
                    ProgramBilgileriniAyarla(CurrentFirmNumber, CurrentPeriodNumber);
                }
            }
            else
            {
                this.ShowWarning("E-Irsaliye ya da Cari işlenmesine işaret ediniz", "Dikkat");
            }
        }

        /// <summary>
        /// Shows the source database settings modally; the grid is not reloaded when it closes.
        /// </summary>
        private void btnSettings_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var frm = new FormBelrevelDbSettings();
            frm.ShowDialog();
        }
        /// <summary>
        /// Shows the module parameters modally; the transfer methods read BelrevelParameters when
        /// they start, so new values apply to the next transfer.
        /// </summary>
        private void btnParametreler_ItemClick(object sender, ItemClickEventArgs e)
        {
            var frm = new FormBelrevelParameters();
            frm.ShowDialog();
        }
        /// <summary>
        /// For the selected rows that have a DESC8 reference, lists the number of the Logo voucher
        /// with that reference in the current period, or "Silinmiş" when none is found. DESC8 is
        /// parsed with int.Parse, so a non-numeric value throws.
        /// </summary>
        private void btnLogoFisNoGoster_ItemClick(object sender, ItemClickEventArgs e)
        {
            var rows = gridView1.GetSelectedRows();

            if (rows.Length == 0)
            {
                this.ShowWarning("İrsaliye seçmelisiniz", "Dikkat");
            }
            else
            {
                var selectedDispatch = rows.Select(x => (PR)gridView1.GetRow(x)).Where(x => !string.IsNullOrWhiteSpace(x.DESC8)).ToList();
                if (selectedDispatch.Count == 0)
                {
                    this.ShowWarning("Seçili irsaliyeler içinde Logo'ya işlenen bir kayıt bulunmuyor", "Dikkat");
                }
                else
                {
                    var localMessages = selectedDispatch.Select(x => $"İrsaliye No: {x.NUMBER} → Logo Fiş No: {Program.PeriodContext.STFICHE.ReferansIleBul(int.Parse(x.DESC8))?.FICHENO ?? "Silinmiş"}").ToList();

                    var error = new InfoForm();
                    error.SetInformation(string.Join(Environment.NewLine, localMessages));
                    error.ShowDialog();
                }
            }


        }

        /// <summary>
        /// Colours rows transferred as e-dispatch, those with a non-empty DESC8, dark red.
        /// HighPriority makes this colour win over the view's selected and focused row appearance.
        /// </summary>
        private void gridView1_RowStyle(object sender, RowStyleEventArgs e)
        {
            var dispatch = (PR)gridView1.GetRow(e.RowHandle);
            // GetRow returns null for handles that have no data row, and those keep the default
            // style.
            if (dispatch == null) return;

            if (!string.IsNullOrWhiteSpace(dispatch.DESC8))
            {
                e.HighPriority = true;
                e.Appearance.ForeColor = Color.DarkRed;
            }
        }
        /// <summary>
        /// Prints exactly one transferred e-dispatch row. It reloads the Logo voucher by its DESC8
        /// reference and turns it into e-dispatch XML carrying two QR images and an address
        /// reference. It then appends the square-code element, writes the result to eirsaliye.xml
        /// and shows it through eirsaliye.xslt.
        /// </summary>
        private void btnPrint_ItemClick(object sender, ItemClickEventArgs e)
        {
            var rows = gridView1.GetSelectedRows();

            if (rows.Length != 1)
            {
                this.ShowWarning("1 adet satır seçili olmalıdır", "Dikkat");
            }
            else
            {
                var dispatch = (PR)gridView1.GetRow(rows[0]);

                if (dispatch == null)
                {
                    this.ShowWarning("Seçili irsaliye bulunamadı", "Dikkat");
                }
                else if (!dispatch.FisIlendiMi())
                {
                    this.ShowWarning("İşlenmeyen irsaliyeler yazdırılamaz", "Dikkat");
                }
                else
                {
                    var logoRef = int.Parse(dispatch.DESC8);
                    // Loads the stock voucher and its related data for the reference; null means
                    // no such voucher exists in the current period.
                    var stokFisi = Program.PeriodServiceContext.Dispatch.StokFisiBul(logoRef, true, true, true, true, true, true, true);
                    if (stokFisi == null)
                    {
                        this.ShowWarning($"Stok fişi bulunamadı. Referans: {logoRef}", "Dikkat");
                    }
                    else
                    {
                        var eirsaliyeDirPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "moduller", "eirsaliye");
                        var eirsaliyeXsltPath = Path.Combine(eirsaliyeDirPath, "eirsaliye.xslt");
                        var eirsaliyeXmlPath = Path.Combine(eirsaliyeDirPath, "eirsaliye.xml");

                        // Only the directory and the XSLT file must already exist, because the XML
                        // file is written fresh on every print.
                        if (!Directory.Exists(eirsaliyeDirPath) || !File.Exists(eirsaliyeXsltPath))
                        {
                            this.ShowWarning($"Gerekli dosyalar mevcut değil.{Environment.NewLine}{eirsaliyeXmlPath}{Environment.NewLine}{eirsaliyeXsltPath}", "Dikkat");
                        }
                        else
                        {
                            // Rebuilds a date and time from the voucher's DATE_ and FTIME for the
                            // square code, rather than using the current time.
                            var ficheTime = stokFisi.DATE_.Date.Add(stokFisi.FTIME.ToLogoTime());
                            var operatorName = BelrevelParameters.Operator;
                            var vergiNo = BelrevelParameters.FirmaVergiNo;
                            var squareCode = DispatchSquareCodeCreator.Create(dispatch, ficheTime, stokFisi.FICHENO, vergiNo);

                            // The voucher GUID becomes one QR image and the square-code text the
                            // other, both as base64 PNG data for the additional document
                            // references.
                            var barcode = QRCodeBase64Converter.Convert(stokFisi.GUID);
                            var qrcode = QRCodeBase64Converter.Convert(squareCode);

                            var xml = stokFisi.ToEXml(Program.CAPIFIRM, new AdditionalDocumentReference[]
                            {
                            new AdditionalDocumentReference { DataBase64 = barcode, DocumentType = "BARCODE", FileName = "ettn_barcode.png", Id = stokFisi.GUID,IssueDate=stokFisi.DATE_.ToString("yyy-MM-dd"),MimeCode="image/png" },
                            new AdditionalDocumentReference { DataBase64 = qrcode, DocumentType = "BARCODE", FileName = "beton_barcode.png", Id = "BETON_BARCODE",IssueDate=stokFisi.DATE_.ToString("yyy-MM-dd"),MimeCode="image/png" },
                            new AdditionalDocumentReference { DataBase64 = string.Empty, DocumentType = "ADRES", FileName = stokFisi.SHIPINFO?.TITLE??string.Empty,Id= stokFisi.SHIPINFO?.TITLE??string.Empty,IssueDate=stokFisi.DATE_.ToString("yyy-MM-dd"),MimeCode="text/plain" }
                            });
                            // The cac and cbc namespaces are taken from the root element's own
                            // prefixes, so the appended element uses the same namespaces as the
                            // rest of the document.
                            var cac = xml.Document.Elements().First().GetNamespaceOfPrefix("cac");
                            var cbc = xml.Document.Elements().First().GetNamespaceOfPrefix("cbc");
                            var element = DispatchSquareCodeCreator.CreateXml(cac, cbc, dispatch, operatorName);

                            xml.Document.Elements().FirstOrDefault()?.Add(element);

                            // The declaration is written on its own line before the document text,
                            // and the file is overwritten on each print.
                            File.WriteAllText(eirsaliyeXmlPath, xml.Declaration.ToString() + Environment.NewLine + xml.ToString(), Encoding.UTF8);

                            var form = new FormViewXslt();
                            form.LoadHtml(eirsaliyeXsltPath, eirsaliyeXmlPath);
                            form.ShowDialog();
                        }
                    }

                }
            }
        }

        /// <summary>
        /// Replays the last loaded options without the filter dialog and does nothing before the
        /// first load that reached the query.
        /// </summary>
        private void btnYenile_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_options != null) LoadData(_options);
        }

        /// <summary>
        /// Wholesale counterpart of SaveToLogoDB, with the same build, confirm and write phases. It
        /// differs in the settings entry for the number template, in using DESC7 as the transferred
        /// marker, in taking warehouse and branch from the Cari parameters, and in the source
        /// update call. It works on whatever firm and period Program currently points at, so
        /// callers switch to the parameter firm and period first.
        /// </summary>
        private void SaveToLogoDBCari()
        {
            var rows = gridView1.GetSelectedRows();

            if (rows.Length == 0)
            {
                this.ShowWarning("İrsaliye seçmelisiniz", "Dikkat");
            }
            else
            {
                var settings = new SettingsService();
                // The number template for wholesale dispatch vouchers is read from its own
                // settings entry.
                var currentLogoNumarator = settings.Read().FicheNumbers.ToptanSatisIrsaliyesi;

                var logoNumarator = currentLogoNumarator > 0 ? Program.LogoContext.LDOCNUM.ReferansIleBul(currentLogoNumarator) : null;
                if (logoNumarator == null || string.IsNullOrWhiteSpace(logoNumarator.LASTASGND))
                {
                    this.ShowWarning("Fiş şablon ayarları yapılmalıdır. E-İrsaliye numara şablonu bulunamadı.", "Dikkat");

                    var settingsForm = new SettingsForm();
                    settingsForm.ShowDialog();
                }
                else
                {
                    var textHelper = new TextHelper();

                    var vergiNo = BelrevelParameters.FirmaVergiNo;

                    var cariHesapEslAlani = BelrevelParameters.CariHesapEslestirmeAlani;
                    var malzemeEslAlani = BelrevelParameters.MalzemeEslestirmeAlani;

                    // Numbering starts at the last assigned number, and the skip loop below moves
                    // past it when a voucher with that number exists.
                    string currentFishNo = logoNumarator.LASTASGND;

                    List<LG_FFF_PP_STFICHE> eIrsaliyeList = new List<LG_FFF_PP_STFICHE>();
                    Dictionary<LG_FFF_PP_STFICHE, PR> dictGLogoDispatch = new Dictionary<LG_FFF_PP_STFICHE, PR>();

                    List<string> errorMessages = new List<string>();

                    for (int n = 0; n < rows.Length; n++)
                    {
                        var dispatch = (PR)gridView1.GetRow(rows[n]);
                        // DESC7 holds the reference of an earlier wholesale transfer. A row can
                        // carry both DESC7 and DESC8, since the two transfers are tracked
                        // separately.
                        if (!string.IsNullOrWhiteSpace(dispatch.DESC7))
                        {
                            errorMessages.Add($"{dispatch.NUMBER} numaralı irsaliye zaten Logo'ya işlenmiş. Logo Referansı: {dispatch.DESC7}");
                            continue;
                        }

                        LG_FFF_CLCARD firma = null;
                        // Customer and material matching, the main-unit check and the
                        // shipping-address fallback follow the same rules as in SaveToLogoDB,
                        // against the firm now active in Program.
                        if (dispatch.CUST_NO > 0)
                        {
                            switch (cariHesapEslAlani)
                            {
                                case BelrevelCariHesapEslestirmeAlani.Kod:
                                    firma = Program.FirmContext.CLCARD.KodIleBul(dispatch.CUST_NO.ToString()).FirstOrDefault();
                                    break;
                                case BelrevelCariHesapEslestirmeAlani.EIsKodu:
                                    firma = Program.FirmContext.CLCARD.EIsKoduIleBul(dispatch.CUST_NO.ToString()).FirstOrDefault();
                                    break;
                                default:
                                    this.ShowError($"'{cariHesapEslAlani}', cari hesap eşleştirme alanı olarak tanımlı değil", "Hata");
                                    return;
                            }

                            if (firma == null)
                            {
                                errorMessages.Add($"'{dispatch.CUST_NO}' numaralı cari için Logo'da eşleşme bulunamadı. İrsaliye No: {dispatch.NUMBER}");
                                continue;
                            }
                        }

                        LG_FFF_ITEMS material = null;
                        switch (malzemeEslAlani)
                        {
                            case BelrevelMalzemeEslestirmeAlani.Kod:
                                material = Program.FirmContext.ITEMS.KodIleBul(dispatch.RECIPE.ToString());
                                break;
                            case BelrevelMalzemeEslestirmeAlani.Aciklama:
                                material = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel { Name = dispatch.RECIPE.ToString() }).FirstOrDefault();
                                break;
                            case BelrevelMalzemeEslestirmeAlani.Aciklama2:
                                material = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel { Name3 = dispatch.RECIPE.ToString() }).FirstOrDefault();
                                break;
                            case BelrevelMalzemeEslestirmeAlani.Aciklama3:
                                material = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel { Name4 = dispatch.RECIPE.ToString() }).FirstOrDefault();
                                break;
                            default:
                                this.ShowError($"'{malzemeEslAlani}', malzeme eşleştirme alanı olarak tanımlı değil", "Hata");
                                return;
                        }

                        if (material == null)
                        {
                            errorMessages.Add($"{dispatch.RECIPE} kodunda bir malzeme bulunamadı. İrsaliye No: {dispatch.NUMBER}");
                            continue;
                        }

                        var birimSeti = Program.FirmContext.UNITSETL.BirimSetiReferansiIleBul(material.UNITSETREF);
                        var anaBirim = birimSeti != null ? birimSeti.FirstOrDefault(x => x.MAINUNIT == 1) : null;

                        if (anaBirim == null)
                        {
                            errorMessages.Add($"{material.CODE} kodundaki malzeme için ana birim bulunamadı. İrsaliye No: {dispatch.NUMBER}");
                            continue;
                        }

                        var sevkAdresleri = firma != null ? Program.FirmContext.SHIPINFO.CariKartReferansiIleBul(firma.LOGICALREF) : new List<LG_FFF_SHIPINFO>();

                        var sevkAdresi = sevkAdresleri.FirstOrDefault(x => x.NAME.Trim() == dispatch.CUST_DELIV_ADDR?.Trim());

                        var musteriBilgisi = new BelrevelDatabase().Musteri.CustomerBilgiGetir(dispatch.CUST_NO);

                        if (sevkAdresi == null)
                        {
                            if (dispatch.CUST_NO > 0 && dispatch.CUST_DELIV_ADDR != null)
                            {
                                var adres = new BelrevelDatabase().Adres.FindByCustomerNoAndAddress(dispatch.CUST_NO, dispatch.CUST_DELIV_ADDR);
                                if (adres == null)
                                {
                                    errorMessages.Add($"'{dispatch.CUST_NAME}' carisi için sevk adresi tanımı bulunamadı");
                                    continue;
                                }

                                if (adres.ADDRESS.Length > 24)
                                {
                                    errorMessages.Add($"'{dispatch.CUST_NAME}' carisi için tanımlı olan adres başlığı 24 karakteri geçmemelidir. Adres başlığı: {adres.ADDRESS}");
                                    continue;
                                }

                                sevkAdresi = sevkAdresleri.FirstOrDefault(x => x.CODE.Trim() == adres.ADDRESS.Trim());
                                if (sevkAdresi == null)
                                {
                                    var name = dispatch.CUST_DELIV_ADDR?.Substring(0, Math.Min(dispatch.CUST_DELIV_ADDR.Length, 50));
                                    var title = dispatch.CUST_DELIV_ADDR?.Substring(0, Math.Min(dispatch.CUST_DELIV_ADDR.Length, 200));
                                    sevkAdresi = new LG_FFF_SHIPINFO
                                    {
                                        CLIENTREF = firma.LOGICALREF,
                                        CODE = adres.ADDRESS,
                                        NAME = name ?? string.Empty,
                                        ADDR1 = title ?? string.Empty,
                                        TITLE = name ?? string.Empty,
                                        COUNTRYCODE = "TR",
                                        COUNTRY = "TÜRKİYE",
                                        SHIPENDTIME1 = new TimeSpan(23, 59, 59).ToLogoInt32(),
                                        TCKNO = adres.TEL,
                                        POSTCODE = adres.FAX?.Substring(0, Math.Min(adres.FAX.Length, 5)) ?? string.Empty,
                                        CITY = dispatch.CUST_AREA,
                                        TOWN = dispatch.CUST_SITE
                                    };
                                    Program.FirmContext.SHIPINFO.Ekle(sevkAdresi);
                                }
                            }
                        }

                        // Skips numbers already used by e-dispatch vouchers in the active period,
                        // the same transaction code this method writes.
                        while (Program.PeriodContext.STFICHE.FisNumarasiIleBul(currentFishNo, STFICHE_TRCODE.E_Despatch_Voucher) != null)
                        {
                            // NOT: Şablon atlama durumu için
                            currentFishNo = textHelper.IncrementText(currentFishNo);
                        }

                        var date = DateTime.Now;
                        // Header fields match the e-dispatch voucher except SOURCEINDEX and
                        // BRANCH, which are parsed from CariAmber and CariIsYeri. A non-numeric
                        // parameter makes short.Parse throw before any voucher is written.
                        var fiche = new LG_FFF_PP_STFICHE
                        {
                            GRPCODE = STFICHE_GRPCODE.SalesDespatch, // 2
                            TRCODE = STFICHE_TRCODE.E_Despatch_Voucher, // 8
                            IOCODE = IOCODE.Outflow, // 3

                            DATE_ = date.Date,
                            FTIME = date.TimeOfDay.ToLogoInt32(),
                            SHIPDATE = date.Date,
                            SHIPTIME = date.TimeOfDay.ToLogoInt32(),
                            FICHENO = currentFishNo,
                            CLIENTREF = firma?.LOGICALREF ?? 0,
                            GUID = System.Guid.NewGuid().ToString().ToUpper(),
                            DOCDATE = date.Date,
                            DOCTIME = date.TimeOfDay.ToLogoInt32(),

                            EDESPATCH = 1, // EDesPatch: If the dispatch voucher is TRCODE:8 and SENDORPRINT:0, this parameter need to be set to 1

                            // EInvoiceDet:
                            // DriverName1 = 1, 2, 3 for length
                            // DriverSurname1 = 1, 2, 3 for length
                            // PlateNum1 = for length
                            // DriverTCKNo1 = 11 for length

                            SHIPINFOREF = sevkAdresi?.LOGICALREF ?? 0,
                            SHPAGNCOD = BelrevelParameters.TasiyiciKodu,
                            SOURCEINDEX = short.Parse(BelrevelParameters.CariAmber),
                            BRANCH = short.Parse(BelrevelParameters.CariIsYeri)
                        };

                        if (firma?.ACCEPTEINV == 1)
                        {
                            fiche.EINVOICE = INVOICE_EINVOICE.NewInvoice;
                        }
                        else if (firma?.ACCEPTEINV == 0)
                        {
                            fiche.EINVOICE = INVOICE_EINVOICE.UpdateInvoice;
                        }
                        else
                        {
                            fiche.EINVOICE = INVOICE_EINVOICE.BlankInvoice;
                        }

                        var driver = new BelrevelDatabase().Driver.SoforTCBilgisiGetir(dispatch.DRIV_NO);
                        var driverSplit = (dispatch.DRIV_NAME ?? string.Empty).Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                        var driverName = string.Join(" ", driverSplit.Take(driverSplit.Length - 1 > 0 ? driverSplit.Length - 1 : 1));
                        var driverSurname = driverSplit.Length > 1 ? driverSplit.Last() : string.Empty;
                        var driverTcKimlikNo = !string.IsNullOrWhiteSpace(driver.GSM) ? driver.GSM : "Sürücü T.C yok.";

                        fiche.EINVOICEDET = new LG_FFF_PP_EINVOICEDET
                        {
                            DRIVERNAME1 = driverName,
                            DRIVERSURNAME1 = driverSurname,
                            PLATENUM1 = dispatch.TRUCK_L_T,
                            DRIVERTCKNO1 = driverTcKimlikNo
                        };

                        fiche.STLINES = new List<LG_FFF_PP_STLINE>();

                        var stLine = new LG_FFF_PP_STLINE
                        {
                            STOCKREF = material.LOGICALREF,
                            LINETYPE = STLINE_LINETYPE.Material, // 0
                            TRCODE = (short)fiche.TRCODE,
                            DATE_ = fiche.DATE_,
                            FTIME = fiche.FTIME,
                            IOCODE = IOCODE.DespatchBlocked, // 4
                            STFICHELNNO = 1,
                            CLIENTREF = fiche.CLIENTREF,
                            AMOUNT = dispatch.QUANTITY,
                            UOMREF = anaBirim.LOGICALREF,
                            USREF = anaBirim.UNITSETREF,
                            UINFO1 = 1,
                            UINFO2 = 1,
                            VAT = material.VAT,
                            YEAR_ = (short)fiche.DATE_.Year,
                            MONTH_ = (short)fiche.DATE_.Month,
                            GUID = System.Guid.NewGuid().ToString().ToUpper()
                        };
                        fiche.STLINES.Add(stLine);

                        fiche.DetayliBilgi = new LG_FFF_PP_PERDOC()
                        {
                            // 6 = e-irsaliyede kullanılıyor, 5 belge bilgileri tabına ekliyor
                            INFOTYP = PERDOC_INFOTYP.PerDocDestAdded,
                            DOCTYP = 3, // 3 = irsaliye, 4 = fatura
                            DOCNR = 1
                        };
                        var xml = DispatchSquareCodeCreator.Create(dispatch, date, fiche.FICHENO, vergiNo);
                        fiche.DetayliBilgi.SetDataAsString(xml);

                        eIrsaliyeList.Add(fiche);
                        dictGLogoDispatch.Add(fiche, dispatch);

                        currentFishNo = textHelper.IncrementText(currentFishNo);
                    }

                    if (errorMessages.Count > 0)
                    {
                        var error = new InfoForm();
                        error.SetInformation(string.Join(Environment.NewLine, errorMessages));
                        error.ShowDialog();

                        if (eIrsaliyeList.Count == 0)
                        {
                            this.ShowWarning("Seçilenler arasında işlenebilecek irsaliye bulunmuyor", "Dikkat");
                            return;
                        }

                        if (!this.AskQuestion($"{eIrsaliyeList.Count}/{rows.Length} adet irsaliye Logo'ya işlenebilir?{Environment.NewLine}Devam etmek istiyor musunuz?", "Dikkat")) return;

                        Program.Logger.Log($"{eIrsaliyeList.Count}/{rows.Length} adet irsaliye Logo'ya işlenmesi için devam ediliyor.");
                    }
                    else
                    {
                        if (!this.AskQuestion($"{eIrsaliyeList.Count} adet irsaliye Logo'ya işlensin mi?", "Dikkat")) return;
                    }

                    var db = new BelrevelDatabase();

                    Program.Logger.Log($"{eIrsaliyeList.Count} adet irsaliye Logo'ya işleniyor.");
                    foreach (var stokFisi in eIrsaliyeList)
                    {
                        var dispatch = dictGLogoDispatch[stokFisi];

                        Program.Logger.Log($"{stokFisi.FICHENO} numaralı irsaliye Logo'ya işleniyor. İrsaliye No: {dispatch.NUMBER}. Yıl: {dispatch.YEAR}. Ay: {dispatch.MONTH}");
                        // Writes the voucher through the period service of the active contexts,
                        // which the caller has pointed at the parameter firm and period.
                        Program.PeriodServiceContext.Dispatch.Ekle(stokFisi, currentLogoNumarator);
                        Program.Logger.Log($"[{stokFisi.LOGICALREF}] {stokFisi.FICHENO} numaralı irsaliye Logo'ya işlendi. İrsaliye No: {dispatch.NUMBER}. Yıl: {dispatch.YEAR}. Ay: {dispatch.MONTH}");
                        // This transfer is recorded in DESC7, not DESC8, which feeds the Durum
                        // Cari column and the wholesale look-up button.
                        dispatch.DESC7 = stokFisi.LOGICALREF.ToString();

                        // Stores the reference in the source database through the wholesale update
                        // call, keyed by year, month and number.
                        db.Irsaliye.IrsaliyeFisReferansiniGuncelleCari(dispatch.YEAR, dispatch.MONTH, dispatch.NUMBER, stokFisi.LOGICALREF);
                    }
                    Program.Logger.Log($"{eIrsaliyeList.Count} adet irsaliye Logo'ya işlendi.");

                    this.ShowInfo($"{eIrsaliyeList.Count} adet irsaliye Logo'ya işlendi", "Bilgi");
                    gridView1.RefreshData();
                }
            }
        }

        /// <summary>
        /// Points every static Logo context in Program at the given firm and period. The settings
        /// numbers are set first because the firm and period records are chosen by them. The period
        /// context comes from the firm context, and new service contexts wrap the new data
        /// contexts. First throws when no listed firm or period has those numbers, after
        /// LogoDbSettings has already been changed.
        /// </summary>
        public void ProgramBilgileriniAyarla(int firmNumber, int periodNumber)
        {
            E_DONUSUM.Data.LogoDbSettings.FirmNumber = firmNumber;
            E_DONUSUM.Data.LogoDbSettings.PeriodNumber = periodNumber;

            var firmList = Program.LogoContext.CAPIFIRM.Listele();
            var periodList = Program.LogoContext.CAPIPERIOD.Listele();

            Program.CAPIFIRM = firmList.First(x => x.NR == LogoDbSettings.FirmNumber);
            Program.CAPIPERIOD = periodList.First(x => x.FIRMNR == LogoDbSettings.FirmNumber && x.NR == LogoDbSettings.PeriodNumber);

            Program.FirmContext = Program.LogoContext.GetFirmContext(Program.CAPIFIRM.NR);
            Program.PeriodContext = Program.FirmContext.GetPeriodContext(Program.CAPIPERIOD.NR);

            Program.FirmServiceContext = new FirmServiceContext(Program.FirmContext);
            Program.PeriodServiceContext = new PeriodServiceContext(Program.PeriodContext);
        }
        /// <summary>
        /// Shows the Logo voucher numbers for the selected rows that carry a wholesale reference.
        /// </summary>
        private void btnLogoFisNoGosterCari_ItemClick(object sender, ItemClickEventArgs e)
        {
            var rows = gridView1.GetSelectedRows();

            if (rows.Length == 0)
            {
                this.ShowWarning("İrsaliye seçmelisiniz", "Dikkat");
            }
            else
            {
                // This is the wholesale counterpart. It reads DESC7 and looks up the voucher in
                // the wholesale firm and period of the parameters, where the transfer wrote it.
                var selectedDispatch = rows.Select(x => (PR)gridView1.GetRow(x)).Where(x => !string.IsNullOrWhiteSpace(x.DESC7)).ToList();
                if (selectedDispatch.Count == 0)
                {
                    this.ShowWarning("Seçili irsaliyeler içinde Logo'ya işlenen bir kayıt bulunmuyor", "Dikkat");
                }
                else
                {
                    // Contexts for the parameter firm and period are built for each row from
                    // LogoContext, leaving the global Program contexts unchanged. "Silinmiş" is
                    // shown when a reference matches no voucher, and int.Parse throws on a
                    // non-numeric DESC7.
                    var localMessages = selectedDispatch.Select(x => $"İrsaliye No: {x.NUMBER} → Logo Fiş No: {Program.LogoContext.GetFirmContext(BelrevelParameters.FirmNumber).GetPeriodContext(BelrevelParameters.PeriodNumber).STFICHE.ReferansIleBul(int.Parse(x.DESC7))?.FICHENO ?? "Silinmiş"}").ToList();

                    var error = new InfoForm();
                    error.SetInformation(string.Join(Environment.NewLine, localMessages));
                    error.ShowDialog();
                }
            }
        }

        /// <summary>
        /// Container for the designer components; it is created in InitializeComponent and disposed
        /// with the form.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Disposes the designer components when called with disposing true, then lets the base
        /// form release the rest.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer setup: builds the toolbar, the grid with check-box multi-selection and no
        /// editing, and the E-Irsaliye check box, and wires each button to its handler. The Durum
        /// and Durum Cari columns are unbound expressions that show "İşlendi" unless DESC8 or DESC7
        /// equals the empty string. The DESC8 and DESC7 columns are not visible and are left out of
        /// the customization form.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormBelrevelDispatchList));
            this.barManager1 = new DevExpress.XtraBars.BarManager(this.components);
            this.bar1 = new DevExpress.XtraBars.Bar();
            this.btnList = new DevExpress.XtraBars.BarLargeButtonItem();
            this.btnYenile = new DevExpress.XtraBars.BarLargeButtonItem();
            this.btnTransferToLogo = new DevExpress.XtraBars.BarLargeButtonItem();
            this.btnSettings = new DevExpress.XtraBars.BarLargeButtonItem();
            this.btnParametreler = new DevExpress.XtraBars.BarLargeButtonItem();
            this.btnLogoFisNoGoster = new DevExpress.XtraBars.BarLargeButtonItem();
            this.btnLogoFisNoGosterCari = new DevExpress.XtraBars.BarLargeButtonItem();
            this.btnPrint = new DevExpress.XtraBars.BarLargeButtonItem();
            this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
            this.gridControl1 = new DevExpress.XtraGrid.GridControl();
            this.gridView1 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.clmDATE = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmTIME = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmNUMBER = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmRECIPE_NAME = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmCUST_NO = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmCUST_NAME = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmQUANTITY = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmDurum = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmDESC8 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.cboxEIrsaliyeAktarım = new DevExpress.XtraEditors.CheckEdit();
            this.clmDurumCari = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmDESC7 = new DevExpress.XtraGrid.Columns.GridColumn();
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboxEIrsaliyeAktarım.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // barManager1
            // 
            this.barManager1.Bars.AddRange(new DevExpress.XtraBars.Bar[] {
            this.bar1});
            this.barManager1.DockControls.Add(this.barDockControlTop);
            this.barManager1.DockControls.Add(this.barDockControlBottom);
            this.barManager1.DockControls.Add(this.barDockControlLeft);
            this.barManager1.DockControls.Add(this.barDockControlRight);
            this.barManager1.Form = this;
            this.barManager1.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
            this.btnList,
            this.btnTransferToLogo,
            this.btnSettings,
            this.btnParametreler,
            this.btnLogoFisNoGoster,
            this.btnPrint,
            this.btnYenile,
            this.btnLogoFisNoGosterCari});
            this.barManager1.MaxItemId = 10;
            // 
            // bar1
            // 
            this.bar1.BarName = "Tools";
            this.bar1.DockCol = 0;
            this.bar1.DockRow = 0;
            this.bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top;
            this.bar1.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, this.btnList, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, this.btnYenile, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, this.btnTransferToLogo, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, this.btnSettings, "", true, true, true, 0, null, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, this.btnParametreler, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, this.btnLogoFisNoGoster, "", true, true, true, 0, null, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(this.btnLogoFisNoGosterCari),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, this.btnPrint, "", true, true, true, 0, null, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)});
            this.bar1.OptionsBar.AllowQuickCustomization = false;
            this.bar1.OptionsBar.DisableCustomization = true;
            this.bar1.OptionsBar.DrawDragBorder = false;
            this.bar1.OptionsBar.UseWholeRow = true;
            this.bar1.Text = "Tools";
            // 
            // btnList
            // 
            this.btnList.Caption = "Listele";
            this.btnList.Id = 0;
            this.btnList.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnList.ImageOptions.Image")));
            this.btnList.Name = "btnList";
            this.btnList.Size = new System.Drawing.Size(50, 0);
            this.btnList.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnList_ItemClick);
            // 
            // btnYenile
            // 
            this.btnYenile.Caption = "Yenile";
            this.btnYenile.Id = 6;
            this.btnYenile.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnYenile.ImageOptions.Image")));
            this.btnYenile.Name = "btnYenile";
            this.btnYenile.Size = new System.Drawing.Size(60, 0);
            this.btnYenile.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnYenile_ItemClick);
            // 
            // btnTransferToLogo
            // 
            this.btnTransferToLogo.Caption = "Logo'ya Aktar";
            this.btnTransferToLogo.Id = 1;
            this.btnTransferToLogo.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnTransferToLogo.ImageOptions.Image")));
            this.btnTransferToLogo.Name = "btnTransferToLogo";
            this.btnTransferToLogo.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnTransferToLogo_ItemClick);
            // 
            // btnSettings
            // 
            this.btnSettings.Caption = "Veritabanı Ayarları";
            this.btnSettings.Id = 2;
            this.btnSettings.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnSettings.ImageOptions.Image")));
            this.btnSettings.Name = "btnSettings";
            this.btnSettings.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnSettings_ItemClick);
            // 
            // btnParametreler
            // 
            this.btnParametreler.Caption = "Parametreler";
            this.btnParametreler.Id = 3;
            this.btnParametreler.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnParametreler.ImageOptions.Image")));
            this.btnParametreler.Name = "btnParametreler";
            this.btnParametreler.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnParametreler_ItemClick);
            // 
            // btnLogoFisNoGoster
            // 
            this.btnLogoFisNoGoster.Caption = "Logo Fiş No Göster";
            this.btnLogoFisNoGoster.Id = 4;
            this.btnLogoFisNoGoster.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnLogoFisNoGoster.ImageOptions.Image")));
            this.btnLogoFisNoGoster.Name = "btnLogoFisNoGoster";
            this.btnLogoFisNoGoster.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnLogoFisNoGoster_ItemClick);
            // 
            // btnLogoFisNoGosterCari
            // 
            this.btnLogoFisNoGosterCari.Caption = "Logo Fiş No Göster Cari";
            this.btnLogoFisNoGosterCari.Id = 9;
            this.btnLogoFisNoGosterCari.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnLogoFisNoGosterCari.ImageOptions.Image")));
            this.btnLogoFisNoGosterCari.ImageOptions.LargeImage = ((System.Drawing.Image)(resources.GetObject("btnLogoFisNoGosterCari.ImageOptions.LargeImage")));
            this.btnLogoFisNoGosterCari.Name = "btnLogoFisNoGosterCari";
            this.btnLogoFisNoGosterCari.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnLogoFisNoGosterCari_ItemClick);
            // 
            // btnPrint
            // 
            this.btnPrint.Caption = "Yazdır";
            this.btnPrint.Id = 5;
            this.btnPrint.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnPrint.ImageOptions.Image")));
            this.btnPrint.Name = "btnPrint";
            this.btnPrint.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnPrint_ItemClick);
            // 
            // barDockControlTop
            // 
            this.barDockControlTop.CausesValidation = false;
            this.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.barDockControlTop.Location = new System.Drawing.Point(0, 0);
            this.barDockControlTop.Manager = this.barManager1;
            this.barDockControlTop.Size = new System.Drawing.Size(784, 65);
            // 
            // barDockControlBottom
            // 
            this.barDockControlBottom.CausesValidation = false;
            this.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.barDockControlBottom.Location = new System.Drawing.Point(0, 461);
            this.barDockControlBottom.Manager = this.barManager1;
            this.barDockControlBottom.Size = new System.Drawing.Size(784, 0);
            // 
            // barDockControlLeft
            // 
            this.barDockControlLeft.CausesValidation = false;
            this.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left;
            this.barDockControlLeft.Location = new System.Drawing.Point(0, 65);
            this.barDockControlLeft.Manager = this.barManager1;
            this.barDockControlLeft.Size = new System.Drawing.Size(0, 396);
            // 
            // barDockControlRight
            // 
            this.barDockControlRight.CausesValidation = false;
            this.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right;
            this.barDockControlRight.Location = new System.Drawing.Point(784, 65);
            this.barDockControlRight.Manager = this.barManager1;
            this.barDockControlRight.Size = new System.Drawing.Size(0, 396);
            // 
            // gridControl1
            // 
            this.gridControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gridControl1.Location = new System.Drawing.Point(0, 65);
            this.gridControl1.MainView = this.gridView1;
            this.gridControl1.MenuManager = this.barManager1;
            this.gridControl1.Name = "gridControl1";
            this.gridControl1.Size = new System.Drawing.Size(784, 396);
            this.gridControl1.TabIndex = 4;
            this.gridControl1.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView1});
            // 
            // gridView1
            // 
            this.gridView1.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.clmDATE,
            this.clmTIME,
            this.clmNUMBER,
            this.clmRECIPE_NAME,
            this.clmCUST_NO,
            this.clmCUST_NAME,
            this.clmQUANTITY,
            this.clmDurum,
            this.clmDESC8,
            this.clmDurumCari,
            this.clmDESC7});
            this.gridView1.GridControl = this.gridControl1;
            this.gridView1.IndicatorWidth = 40;
            this.gridView1.Name = "gridView1";
            this.gridView1.OptionsBehavior.Editable = false;
            this.gridView1.OptionsCustomization.AllowFilter = false;
            this.gridView1.OptionsCustomization.AllowGroup = false;
            this.gridView1.OptionsFilter.AllowColumnMRUFilterList = false;
            this.gridView1.OptionsSelection.CheckBoxSelectorColumnWidth = 40;
            this.gridView1.OptionsSelection.MultiSelect = true;
            this.gridView1.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect;
            this.gridView1.OptionsView.ColumnAutoWidth = false;
            this.gridView1.OptionsView.ShowGroupPanel = false;
            this.gridView1.RowStyle += new DevExpress.XtraGrid.Views.Grid.RowStyleEventHandler(this.gridView1_RowStyle);
            // 
            // clmDATE
            // 
            this.clmDATE.AppearanceHeader.Options.UseTextOptions = true;
            this.clmDATE.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmDATE.Caption = "Tarih";
            this.clmDATE.FieldName = "DATE";
            this.clmDATE.Name = "clmDATE";
            this.clmDATE.Visible = true;
            this.clmDATE.VisibleIndex = 1;
            // 
            // clmTIME
            // 
            this.clmTIME.AppearanceHeader.Options.UseTextOptions = true;
            this.clmTIME.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmTIME.Caption = "Saat";
            this.clmTIME.FieldName = "TIME";
            this.clmTIME.Name = "clmTIME";
            this.clmTIME.Visible = true;
            this.clmTIME.VisibleIndex = 2;
            // 
            // clmNUMBER
            // 
            this.clmNUMBER.AppearanceHeader.Options.UseTextOptions = true;
            this.clmNUMBER.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmNUMBER.Caption = "İrsaliye No";
            this.clmNUMBER.FieldName = "NUMBER";
            this.clmNUMBER.Name = "clmNUMBER";
            this.clmNUMBER.Visible = true;
            this.clmNUMBER.VisibleIndex = 3;
            // 
            // clmRECIPE_NAME
            // 
            this.clmRECIPE_NAME.AppearanceHeader.Options.UseTextOptions = true;
            this.clmRECIPE_NAME.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmRECIPE_NAME.Caption = "Beton Kodu";
            this.clmRECIPE_NAME.FieldName = "RECIPE_NAME";
            this.clmRECIPE_NAME.Name = "clmRECIPE_NAME";
            this.clmRECIPE_NAME.Visible = true;
            this.clmRECIPE_NAME.VisibleIndex = 4;
            // 
            // clmCUST_NO
            // 
            this.clmCUST_NO.AppearanceHeader.Options.UseTextOptions = true;
            this.clmCUST_NO.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmCUST_NO.Caption = "Cari No";
            this.clmCUST_NO.FieldName = "CUST_NO";
            this.clmCUST_NO.Name = "clmCUST_NO";
            this.clmCUST_NO.Visible = true;
            this.clmCUST_NO.VisibleIndex = 5;
            // 
            // clmCUST_NAME
            // 
            this.clmCUST_NAME.AppearanceHeader.Options.UseTextOptions = true;
            this.clmCUST_NAME.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmCUST_NAME.Caption = "Cari Ünvan";
            this.clmCUST_NAME.FieldName = "CUST_NAME";
            this.clmCUST_NAME.Name = "clmCUST_NAME";
            this.clmCUST_NAME.Visible = true;
            this.clmCUST_NAME.VisibleIndex = 6;
            // 
            // clmQUANTITY
            // 
            this.clmQUANTITY.AppearanceHeader.Options.UseTextOptions = true;
            this.clmQUANTITY.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmQUANTITY.Caption = "Miktar";
            this.clmQUANTITY.FieldName = "QUANTITY";
            this.clmQUANTITY.Name = "clmQUANTITY";
            this.clmQUANTITY.Visible = true;
            this.clmQUANTITY.VisibleIndex = 7;
            // 
            // clmDurum
            // 
            this.clmDurum.AppearanceHeader.Options.UseTextOptions = true;
            this.clmDurum.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmDurum.Caption = "Durum";
            this.clmDurum.FieldName = "clmDurum";
            this.clmDurum.Name = "clmDurum";
            this.clmDurum.UnboundExpression = "Iif([DESC8] = '', 'İşlenmedi', 'İşlendi')";
            this.clmDurum.UnboundType = DevExpress.Data.UnboundColumnType.String;
            this.clmDurum.Visible = true;
            this.clmDurum.VisibleIndex = 8;
            // 
            // clmDESC8
            // 
            this.clmDESC8.AppearanceHeader.Options.UseTextOptions = true;
            this.clmDESC8.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmDESC8.Caption = "DESC8";
            this.clmDESC8.FieldName = "DESC8";
            this.clmDESC8.Name = "clmDESC8";
            this.clmDESC8.OptionsColumn.ShowInCustomizationForm = false;
            // 
            // cboxEIrsaliyeAktarım
            // 
            this.cboxEIrsaliyeAktarım.Location = new System.Drawing.Point(704, 21);
            this.cboxEIrsaliyeAktarım.MenuManager = this.barManager1;
            this.cboxEIrsaliyeAktarım.Name = "cboxEIrsaliyeAktarım";
            this.cboxEIrsaliyeAktarım.Properties.Caption = "E-Irsaliye";
            this.cboxEIrsaliyeAktarım.Size = new System.Drawing.Size(75, 19);
            this.cboxEIrsaliyeAktarım.TabIndex = 12;
            // 
            // clmDurumCari
            // 
            this.clmDurumCari.AppearanceHeader.Options.UseTextOptions = true;
            this.clmDurumCari.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmDurumCari.Caption = "Durum Cari";
            this.clmDurumCari.FieldName = "clmDurumCari";
            this.clmDurumCari.Name = "clmDurumCari";
            this.clmDurumCari.UnboundExpression = "Iif([DESC7] = '', 'İşlenmedi', 'İşlendi')";
            this.clmDurumCari.UnboundType = DevExpress.Data.UnboundColumnType.String;
            this.clmDurumCari.Visible = true;
            this.clmDurumCari.VisibleIndex = 9;
            // 
            // clmDESC7
            // 
            this.clmDESC7.Caption = "DESC7";
            this.clmDESC7.FieldName = "DESC7";
            this.clmDESC7.Name = "clmDESC7";
            this.clmDESC7.OptionsColumn.ShowInCustomizationForm = false;
            // 
            // FormBelrevelDispatchList
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(784, 461);
            this.Controls.Add(this.cboxEIrsaliyeAktarım);
            this.Controls.Add(this.gridControl1);
            this.Controls.Add(this.barDockControlLeft);
            this.Controls.Add(this.barDockControlRight);
            this.Controls.Add(this.barDockControlBottom);
            this.Controls.Add(this.barDockControlTop);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(500, 400);
            this.Name = "FormBelrevelDispatchList";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "İrsaliyeler - Belrevel";
            this.WindowState = System.Windows.Forms.FormWindowState.Maximized;
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboxEIrsaliyeAktarım.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private DevExpress.XtraBars.BarManager barManager1;
        private DevExpress.XtraBars.Bar bar1;
        private DevExpress.XtraBars.BarLargeButtonItem btnList;
        private DevExpress.XtraBars.BarLargeButtonItem btnTransferToLogo;
        private DevExpress.XtraBars.BarLargeButtonItem btnSettings;
        private DevExpress.XtraBars.BarDockControl barDockControlTop;
        private DevExpress.XtraBars.BarDockControl barDockControlBottom;
        private DevExpress.XtraBars.BarDockControl barDockControlLeft;
        private DevExpress.XtraBars.BarDockControl barDockControlRight;
        private DevExpress.XtraGrid.GridControl gridControl1;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView1;
        private DevExpress.XtraGrid.Columns.GridColumn clmDATE;
        private DevExpress.XtraGrid.Columns.GridColumn clmTIME;
        private DevExpress.XtraGrid.Columns.GridColumn clmNUMBER;
        private DevExpress.XtraGrid.Columns.GridColumn clmRECIPE_NAME;
        private DevExpress.XtraGrid.Columns.GridColumn clmCUST_NO;
        private DevExpress.XtraGrid.Columns.GridColumn clmCUST_NAME;
        private DevExpress.XtraGrid.Columns.GridColumn clmQUANTITY;
        private DevExpress.XtraBars.BarLargeButtonItem btnParametreler;
        private DevExpress.XtraBars.BarLargeButtonItem btnLogoFisNoGoster;
        private DevExpress.XtraGrid.Columns.GridColumn clmDurum;
        /// <summary>
        /// Column bound to DESC8 and never shown; the unbound Durum column reads the same field.
        /// </summary>
        private DevExpress.XtraGrid.Columns.GridColumn clmDESC8;
        private DevExpress.XtraBars.BarLargeButtonItem btnPrint;
        private DevExpress.XtraBars.BarLargeButtonItem btnYenile;
        private DevExpress.XtraBars.BarLargeButtonItem btnLogoFisNoGosterCari;
        /// <summary>
        /// Check box that selects the e-dispatch transfer; the wholesale transfer is selected by
        /// the CariAktarmi parameter instead.
        /// </summary>
        private DevExpress.XtraEditors.CheckEdit cboxEIrsaliyeAktarım;
        private DevExpress.XtraGrid.Columns.GridColumn clmDurumCari;
        /// <summary>
        /// Column bound to DESC7 and never shown; the unbound Durum Cari column reads the same
        /// field.
        /// </summary>
        private DevExpress.XtraGrid.Columns.GridColumn clmDESC7;
    }
}
