/*
 * Lists Sunset dispatch notes in a grid and posts the selected ones to Logo as wholesale sales
 * dispatch slips: once into the company the program opened with and, optionally, once into a
 * second company named in the Sunset parameters. LoadData queries the Sunset database with a
 * filter (today's date on open, a filter dialog on Listele) and keeps a copy of it for refresh.
 * The transfer button runs SaveToLogoDB, SaveToLogoDBCari or both. SaveToLogoDBCari runs only
 * after ProgramBilgileriniAyarla has switched the static Program contexts to the second company,
 * and must be followed by a switch back. Each posting writes the new Logo reference back into the
 * Sunset note (STFICHEREF1 or STFICHEREF2); the grid's status columns and row colour read it, and
 * it stops a second posting of the same note.
 */
namespace E_DONUSUM.Modules.Sunset.Forms {
    using DevExpress.XtraBars;
    using DevExpress.XtraGrid.Views.Grid;
    using DevExpress.XtraGrid.Views.Grid.ViewInfo;
    using DevExpress.XtraVerticalGrid.Events;
    using E_DONUSUM.Forms;
    using E_DONUSUM.Modules.Sunset.Models;
    using E_DONUSUM.Utils;
    using Logo.Core.Extensions;
    using Logo.Models;
    using Logo.Models.Filter;
    using Logo.Services;
    using Logo.Xml;
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.IO;
    using System.Linq;
    using System.Text;
    using System.Windows.Forms;
    using System.Xml.Linq;

    public partial class FormSunsetDispatchList : DevExpress.XtraEditors.XtraForm {
        /// <summary>
        /// Copy of the filter from the last load that got past the connection check and filter
        /// dialog; it stays null until then, and while it is null the refresh button does nothing.
        /// </summary>
        SunsetDispatchListOptions _options;
        /// <summary>
        /// Firm and period the program was using when this form opened; ProgramBilgileriniAyarla is
        /// called with them to put the global contexts back after working in the second company.
        /// </summary>
        private int CurrentFirmNumber = 0;
        private int CurrentPeriodNumber = 0;

        /// <summary>
        /// Sets up the grid, captures the current firm and period, hides toolbar buttons as the
        /// Sunset parameters say, and loads today's notes without showing the filter dialog.
        /// </summary>
        public FormSunsetDispatchList() {
            InitializeComponent();
            CurrentFirmNumber = E_DONUSUM.Data.LogoDbSettings.FirmNumber;
            CurrentPeriodNumber = E_DONUSUM.Data.LogoDbSettings.PeriodNumber;
            GridViewUtils.SetLayout(gridView1, "sunset", this);
            // Formun ilk açılışında o günün irsaliyelerini gösteriyoruz
            var options = new SunsetDispatchListOptions {
                StartDate = DateTime.Now.Date,
                EndDate = DateTime.Now.Date,
                IslenenIrsalityeGosterme = true,
                IslenenCariGosterme = true,
            };
            // In info mode the parameter checks are skipped, so the three buttons keep their
            // default visibility and stay shown.
            if (!Program.IS_INFO_MODE) {
                btnSettings.Visibility = Modules.Sunset.Data.SunsetParameters.VeritabaniButonGizle ? BarItemVisibility.Never : BarItemVisibility.Always;
                btnParametreler.Visibility = Modules.Sunset.Data.SunsetParameters.ParametreButonGizle ? BarItemVisibility.Never : BarItemVisibility.Always;
                btnLogoFisNoGoster.Visibility = Modules.Sunset.Data.SunsetParameters.LogoFisNoButonGizle ? BarItemVisibility.Never : BarItemVisibility.Always;
            }
            // Passing options skips the filter dialog; if the connection check fails here, the
            // settings dialog opens before the form is shown, and the grid stays empty with
            // _options null.
            LoadData(options);
        }

        /// <summary>
        /// Loads notes into the grid; with null options (the Listele button) it first asks for a
        /// filter.
        /// </summary>
        private void LoadData(SunsetDispatchListOptions options = null) {
            // A separate database object only tests the connection; on failure the settings button
            // is clicked in code, which opens the Sunset settings dialog, and nothing is loaded.
            var testDb = new Data.SunsetDatabase();
            if (!testDb.HasConnection()) {
                FormExtensions.ShowWarning(this, "Veritabanı ayarlarında hata var", "Dikkat");
                btnSettings.PerformClick();
                return;
            }
            if (options == null) {
                // Filtreleme için gerekli bilgileri alıyoruz
                var fFilter = new FormSunsetDispatchListFilter();
                fFilter.ShowDialog();
                // Closing or cancelling the filter dialog leaves the grid and _options unchanged.
                if (fFilter.DialogResult != DialogResult.OK) return;
                options = fFilter.FilterModel;
            }
            // A copy is kept so the refresh button repeats exactly this query, even if the object
            // passed in is changed later.
            _options = (SunsetDispatchListOptions)options.Clone();
            // Clearing the source first means the grid stays empty, rather than showing the old
            // list, if the query below throws.
            gridControl1.DataSource = null;
            var db = new Data.SunsetDatabase();
            // Customers are included because the grid shows MUSTERI.CARINO and MUSTERI.ADI and the
            // posting code matches on MUSTERI; details are not loaded.
            gridControl1.DataSource = db.Irsaliye.FindByOptions(options, includeCustomers: true, includeDetails: false, includeItems: true);
        }

        /// <summary>
        /// Builds one wholesale sales dispatch slip per selected, not yet posted note in the
        /// current Logo firm and period, asks for confirmation, then posts the slips and records
        /// each reference in STFICHEREF1. All checks and slip building come before any posting: a
        /// configuration error anywhere in the loop returns with nothing posted, while notes that
        /// cannot be matched are only collected and skipped.
        /// </summary>
        private void SaveToLogoDB() {
            // GetSelectedRows returns the handles of the rows ticked in the check-box selector
            // column.
            var rows = gridView1.GetSelectedRows();
            if (rows.Length == 0) {
                FormExtensions.ShowWarning(this, "İrsaliye seçmelisiniz", "Dikkat");
                return;
            }
            // Eİrsaliye numara şablonu
            var settings = new E_DONUSUM.Data.SettingsService();
            // The e-dispatch numbering template reference comes from the program settings; zero or
            // a negative value means none is set and leads to the settings form below.
            int ldocNumberRef = settings.Read().FicheNumbers.EIrsaliye;
            L_LDOCNUM ldocNumber = ldocNumberRef > 0 ? Program.LogoContext.LDOCNUM.ReferansIleBul(ldocNumberRef) : null;
            // birşey seçili gelmemiş veya ayarlar bilgisi boşsa ayarlar sayfasına yönlendir
            if (ldocNumber == null || string.IsNullOrWhiteSpace(ldocNumber.LASTASGND)) {
                FormExtensions.ShowWarning(this, "Fiş şablon ayarları yapılmalıdır. E-İrsaliye numara şablonu bulunamadı.", "Dikkat");
                var frm = new E_DONUSUM.Forms.SettingsForm();
                frm.ShowDialog();
                return;
            }
            var textHelper = new Logo.Core.Text.TextHelper();
            // When FIRSTNUM is not the number that follows LASTASGND, a slip carrying the
            // LASTASGND number must exist (of any type, since the type filter is null); otherwise
            // the method stops before building anything.
            if (ldocNumber.FIRSTNUM != textHelper.IncrementText(ldocNumber.LASTASGND)) {
                // son verilen fiş numarası ile herhangi bir fiş arasında bir atlama durumu var
                // bu nedenle LASTASGND içindeki fiş numarası var mı diye bakıyoruz, eğer yoksa fiş atlama var demektir
                var stfiche = Program.PeriodContext.STFICHE.FisNumarasiIleBul(ldocNumber.LASTASGND, null);
                if (stfiche == null) {
                    // kullanıcıya atlama olduğu bildiriliyor
                    FormExtensions.ShowError(this, $"Fiş şablonundaki son eklenen irsaliye numarası ('{ldocNumber.LASTASGND}') ile bir kayıt bulunamadı." + Environment.NewLine + "Fiş numara atlama durumu olduğu için devam edilemiyor.", "Hata");
                    return;
                }
            }
            // The tax number feeds the square code; the four matching settings decide which Sunset
            // field is compared with which Logo field for customers and items, and they are read
            // once for the whole batch.
            string firmaVergiNo = Modules.Sunset.Data.SunsetParameters.FirmaVergiNo;
            var cariHesapEslestirmeAlaniSunset = Modules.Sunset.Data.SunsetParameters.CariHesapEslestirmeAlaniSunset;
            var cariHesapEslestirmeAlaniLogo = Modules.Sunset.Data.SunsetParameters.CariHesapEslestirmeAlaniLogo;
            var malzemeEslestirmeAlaniSunset = Modules.Sunset.Data.SunsetParameters.MalzemeEslestirmeAlaniSunset;
            var malzemeEslestirmeAlaniLogo = Modules.Sunset.Data.SunsetParameters.MalzemeEslestirmeAlaniLogo;
            // İrsaliye no için ayarlan fiş no şablonuna göre otomatik numara veriyoruz
            string ficheno = ldocNumber.FIRSTNUM == textHelper.IncrementText(ldocNumber.LASTASGND) ? ldocNumber.FIRSTNUM : ldocNumber.LASTASGND;
            // fiches holds the slips to post in selection order, models maps each slip back to its
            // note for the write-back, and unrecords collects one message per skipped note.
            var fiches = new List<LG_FFF_PP_STFICHE>();
            var models = new Dictionary<LG_FFF_PP_STFICHE, SUNSET_IRSALIYELER>();
            var unrecords = new List<string>();
            for (int i = 0; i < rows.Length; i++) {
                var dispatch = (SUNSET_IRSALIYELER)gridView1.GetRow(rows[i]);
                // Notes with a positive STFICHEREF1 were posted before; they are reported and
                // skipped, so posting the same selection twice creates no second slip.
                if (dispatch.STFICHEREF1 != null && dispatch.STFICHEREF1 > 0) {
                    // irsaliye daha önce işlenmiş
                    unrecords.Add($"{dispatch.IRSALIYE_NO} numaralı irsaliye zaten Logo'ya işlenmiş. Logo Referansı: {dispatch.STFICHEREF1.Value}");
                    continue;
                }
                // clCard stays null for a note without MUSTERI; such a note is still posted, with
                // CLIENTREF 0, no shipping address and EINVOICE Normal.
                LG_FFF_CLCARD clCard = null;
                LG_FFF_ITEMS logoItem = null;
                // Cari hesap bilgileri
                if (dispatch.MUSTERI != null) {
                    string cariKodu = dispatch.MUSTERI.CARINO; // default
                    // An unknown setting value in this switch or in the ones below shows an error
                    // and returns from the whole method, so no slip of the batch is posted.
                    switch (cariHesapEslestirmeAlaniSunset) {
                        case Modules.Sunset.Data.SunsetCariHesapEslestirmeAlaniSunset.CariHesapNo:
                            cariKodu = dispatch.MUSTERI.CARINO;
                            break;
                        case Modules.Sunset.Data.SunsetCariHesapEslestirmeAlaniSunset.CariHesapUnvani:
                            cariKodu = dispatch.MUSTERI.CARINO; // SUNSET_CARILER tablosunda carihesap unvan bilgisi şuan yok
                            break;
                        default:
                            FormExtensions.ShowError(this, $"'{cariHesapEslestirmeAlaniSunset}', cari hesap eşleştirme alanı olarak tanımlı değil (Sunset)", "Hata");
                            return;
                    }
                    // The code is matched against the Logo card code or the e-business code; when
                    // several cards match, the first one returned is used.
                    switch (cariHesapEslestirmeAlaniLogo) {
                        case Modules.Sunset.Data.SunsetCariHesapEslestirmeAlaniLogo.Kod:
                            clCard = Program.FirmContext.CLCARD.KodIleBul(cariKodu).FirstOrDefault();
                            break;
                        case Modules.Sunset.Data.SunsetCariHesapEslestirmeAlaniLogo.EIsKodu:
                            clCard = Program.FirmContext.CLCARD.EIsKoduIleBul(cariKodu).FirstOrDefault();
                            break;
                        default:
                            FormExtensions.ShowError(this, $"'{cariHesapEslestirmeAlaniLogo}', cari hesap eşleştirme alanı olarak tanımlı değil (Logo)", "Hata");
                            return;
                    }
                    // A customer with no Logo card only skips this note; the rest of the batch
                    // goes on.
                    if (clCard == null) {
                        // Logo'da cari hesap bulunamadı
                        unrecords.Add($"'{dispatch.MUSTERI.CARINO}' numaralı cari için Logo'da eşleşme bulunamadı. İrsaliye No: {dispatch.IRSALIYE_NO}");
                        continue;
                    }
                }
                // A note without a concrete code aborts the whole batch here, before any slip is
                // posted, as in the second-company posting.
                if (dispatch.BETON_KODU == null) {
                    FormExtensions.ShowError(this, $"Malzeme Kodu bulunamadı.", "Hata");
                    return;
                }
                // BETON_KODU is trimmed, so leading or trailing spaces from Sunset do not stop a
                // match on the Logo side.
                string malzemeKodu = dispatch.BETON_KODU.Trim(); // default
                switch (malzemeEslestirmeAlaniSunset) {
                    // With ReceteNo, the recipe number found through RECETE_ID replaces the
                    // concrete code; a missing or non-positive id, or an id with no recipe, aborts
                    // the whole batch instead of skipping the note.
                    case Modules.Sunset.Data.SunsetMalzemeEslestirmeAlaniSunset.ReceteNo: {
                            if (dispatch.RECETE_ID != null && dispatch.RECETE_ID > 0) {
                                malzemeKodu = new Data.SunsetDatabase().Recete.ReferansIleBul(dispatch.RECETE_ID.Value)?.RECETE_NO;
                            }
                            else {
                                FormExtensions.ShowError(this, $"Reçete bulunamadı. İrsaliye No: {dispatch.IRSALIYE_NO}. Reçete Id: {dispatch.RECETE_ID}", "Hata");
                                return;
                            }
                            if (malzemeKodu == null) {
                                FormExtensions.ShowError(this, $"Reçete bulunamadı. İrsaliye No: {dispatch.IRSALIYE_NO}. Reçete Id: {dispatch.RECETE_ID.Value}", "Hata");
                                return;
                            }
                            break;
                        }
                    case Modules.Sunset.Data.SunsetMalzemeEslestirmeAlaniSunset.ReceteAdi:
                        malzemeKodu = dispatch.BETON_KODU.Trim();
                        break;
                    default:
                        FormExtensions.ShowError(this, $"'{malzemeEslestirmeAlaniSunset}', malzeme eşleştirme alanı olarak tanımlı değil (Sunset)", "Hata");
                        return;
                }
                // Kod looks up one item by code; the three description settings filter on Name,
                // Name3 or Name4 and take the first item found.
                switch (malzemeEslestirmeAlaniLogo) {
                    case Modules.Sunset.Data.SunsetMalzemeEslestirmeAlaniLogo.Kod:
                        logoItem = Program.FirmContext.ITEMS.KodIleBul(malzemeKodu);
                        break;
                    case Modules.Sunset.Data.SunsetMalzemeEslestirmeAlaniLogo.Aciklama:
                        logoItem = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel { Name = malzemeKodu }).FirstOrDefault();
                        break;
                    case Modules.Sunset.Data.SunsetMalzemeEslestirmeAlaniLogo.Aciklama2:
                        logoItem = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel { Name3 = malzemeKodu }).FirstOrDefault();
                        break;
                    case Modules.Sunset.Data.SunsetMalzemeEslestirmeAlaniLogo.Aciklama3:
                        logoItem = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel { Name4 = malzemeKodu }).FirstOrDefault();
                        break;
                    default:
                        FormExtensions.ShowError(this, $"'{malzemeEslestirmeAlaniLogo}', malzeme eşleştirme alanı olarak tanımlı değil (Logo)", "Hata");
                        return;
                }
                // An unmatched item only skips this note, unlike the configuration errors above.
                if (logoItem == null) {
                    // Logo'da stok karta malzeme bulunamadı
                    unrecords.Add($"{dispatch.BETON_KODU} kodunda bir malzeme bulunamadı. İrsaliye No: {dispatch.IRSALIYE_NO}");
                    continue;
                }
                // The quantity is posted in the item's main unit: the unit-set line with MAINUNIT
                // equal to 1 supplies both UOMREF and USREF, and without such a line the note is
                // skipped.
                var unitSetLines = Program.FirmContext.UNITSETL.BirimSetiReferansiIleBul(logoItem.UNITSETREF);
                var mainUnitLine = unitSetLines?.FirstOrDefault(x => x.MAINUNIT == 1);
                if (mainUnitLine == null) {
                    unrecords.Add($"{logoItem.CODE} kodundaki malzeme için ana birim bulunamadı. İrsaliye No: {dispatch.IRSALIYE_NO}");
                    continue;
                }
                // Cari hesabın tanımında yoksa, Sunset'ten geldi ise öncelikle şantiye id null veya -1 olabiliyor onu kontrol edip işlemeden geçebiliriz
                // Cari hesabın tanımlarından uygun olan şantiyeyi getirip ardından da stok fiş bilgisini oluşturup oradaki carinin sevkiyat bilgilerine şantiyeyi işaret ettiriyoruz
                var shipinfoList = clCard != null ? Program.FirmContext.SHIPINFO.CariKartReferansiIleBul(clCard.LOGICALREF) : new List<LG_FFF_SHIPINFO>();
                // An address matches when its CODE equals the site id as text; for example
                // SANTIYE_ID 17 matches CODE "17". A note without a site id matches nothing.
                var shipInfo = shipinfoList.FirstOrDefault(x => dispatch.SANTIYE_ID.HasValue && x.CODE == dispatch.SANTIYE_ID.Value.ToString());
                // Only a positive site id of a note with a customer card creates a missing address.
                // A null, 0 or -1 id, or no card, leaves the slip without one, and SHIPINFOREF
                // becomes 0.
                if (shipInfo == null && clCard != null && dispatch.SANTIYE_ID > 0) {
                    // If Sunset has no site with this id, no address is created and the slip gets
                    // SHIPINFOREF 0.
                    var santiye = new Data.SunsetDatabase().Santiye.FindById(dispatch.SANTIYE_ID.Value);
                    if (santiye != null) {
                        // The site name is cut to fit the fields: 50 characters for name and
                        // title, 200 for the first address line; the postal code takes at most
                        // the first 5 characters of the fax.
                        shipInfo = new LG_FFF_SHIPINFO() {
                            CLIENTREF = clCard.LOGICALREF,
                            CODE = dispatch.SANTIYE_ID.Value.ToString(),
                            NAME = (santiye.ADI?.Substring(0, Math.Min(santiye.ADI.Length, 50))) ?? string.Empty,
                            ADDR1 = (santiye.ADI?.Substring(0, Math.Min(santiye.ADI.Length, 200))) ?? string.Empty,
                            TITLE = (santiye.ADI?.Substring(0, Math.Min(santiye.ADI.Length, 50))) ?? string.Empty,
                            COUNTRYCODE = "TR",
                            COUNTRY = "TÜRKİYE",
                            SHIPENDTIME1 = new TimeSpan(23, 59, 59).ToLogoInt32(),
                            POSTCODE = santiye.FAX?.Substring(0, Math.Min(santiye.FAX.Length, 5)) ?? string.Empty,
                            CITY = santiye.KENT,
                            TOWN = santiye.ILCE,
                        };
                        // The address card is written to Logo at once, while the batch is still
                        // being built, so it stays even if the batch is later aborted or not
                        // confirmed; the slip below takes its LOGICALREF as SHIPINFOREF.
                        Program.FirmContext.SHIPINFO.Ekle(shipInfo);
                    }
                }
                // numara zaten kullanılmışsa bir sonraki boş fiş numarası kadar ilerliyoruz
                // bunun nedeni son fişden sonra fiş atlama ihtimali olduğu için
                // ancak son atamadan sonra eklemek gerekiyor, ondan önceki boşlukları kontrol etmiyoruz
                while (Program.PeriodContext.STFICHE.FisNumarasiIleBul(ficheno, STFICHE_TRCODE.Toptan_Satis_Irsaliyesi) != null) {
                    // fiş numarasınnı artırıyoruz
                    ficheno = textHelper.IncrementText(ficheno);
                }
                // stok fiş oluşturma
                var now = DateTime.Now;
                // One slip per note: date, time, ship and document fields all come from the same
                // now value, and CLIENTREF falls back to 0 without a card. SOURCEINDEX and BRANCH
                // come from text parameters through short.Parse, which throws on text that is not
                // a whole number in the short range; that exception leaves the method before any
                // posting. EINVOICE follows the card's ACCEPTEINV: 1 gives E_Fatura, 0 gives
                // E_Arsiv, and any other value or no card gives Normal.
                var fiche = new LG_FFF_PP_STFICHE() {
                    GRPCODE = STFICHE_GRPCODE.Satis,
                    TRCODE = STFICHE_TRCODE.Toptan_Satis_Irsaliyesi,
                    IOCODE = IOCODE.Cikis_Fisi,
                    DATE_ = now.Date,
                    FTIME = now.TimeOfDay.ToLogoInt32(),
                    SHIPDATE = now.Date,
                    SHIPTIME = now.TimeOfDay.ToLogoInt32(),
                    FICHENO = ficheno,
                    CLIENTREF = clCard?.LOGICALREF ?? 0,
                    GUID = Guid.NewGuid().ToString().ToUpper(),
                    DOCDATE = now.Date,
                    DOCTIME = now.TimeOfDay.ToLogoInt32(),
                    EDESPATCH = 1,
                    SHIPINFOREF = shipInfo?.LOGICALREF ?? 0,
                    SHPAGNCOD = Modules.Sunset.Data.SunsetParameters.TasiyiciKodu,
                    SOURCEINDEX = short.Parse(Modules.Sunset.Data.SunsetParameters.IrsaliyeAmber),
                    BRANCH = short.Parse(Modules.Sunset.Data.SunsetParameters.IrsaliyeIsYeri),
                    EINVOICE = (int?)clCard?.ACCEPTEINV == 1
                        ? INVOICE_EINVOICE.E_Fatura
                        : ((int?)clCard?.ACCEPTEINV == 0
                            ? INVOICE_EINVOICE.E_Arsiv
                            : INVOICE_EINVOICE.Normal
                        ),
                    STLINES = new List<LG_FFF_PP_STLINE>(),
                };
                // The driver text is split on spaces, with empty parts dropped; the last word
                // becomes the surname and everything before it the name. For example "X Y Z" gives
                // name "X Y" and surname "Z", a single word "X" gives name "X" and an empty
                // surname, and null or blank text gives both empty, because Take(1) of no parts
                // yields nothing.
                var driverNameParts = (dispatch.KAMYON_SOFOR ?? string.Empty).Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                var driverName = string.Join(" ", driverNameParts.Take(Math.Max(driverNameParts.Length - 1, 1))); // ad
                var driverSurname = driverNameParts.Length > 1 ? driverNameParts.Last() : string.Empty; // soyad
                // Driver details are read from Sunset only when SOFOR_ID has a value; otherwise
                // they are null.
                var soforBilgisi = dispatch.SOFOR_ID.HasValue ? new Data.SunsetDatabase().Soferler.SoforBilgiGetir(dispatch.SOFOR_ID.Value) : null;
                fiche.EINVOICEDET = new LG_FFF_PP_EINVOICEDET() {
                    DRIVERNAME1 = driverName,
                    DRIVERSURNAME1 = driverSurname,
                    PLATENUM1 = dispatch.KAMYON_PLAKA,
                    DRIVERTCKNO1 = soforBilgisi?.TELEFON1,
                };
                // The slip has exactly one line, numbered 1. Its type, date, time and customer are
                // copied from the slip so both agree; AMOUNT is NET_MIKTAR, or 0 when Sunset has
                // none; YEAR_ and MONTH_ are taken from the slip date.
                fiche.STLINES.Add(new LG_FFF_PP_STLINE() {
                    STOCKREF = logoItem.LOGICALREF,
                    LINETYPE = STLINE_LINETYPE.Malzeme,
                    TRCODE = (short)fiche.TRCODE,
                    DATE_ = fiche.DATE_,
                    FTIME = fiche.FTIME,
                    IOCODE = IOCODE.Cikis,
                    STFICHELNNO = 1,
                    CLIENTREF = fiche.CLIENTREF,
                    AMOUNT = (double)(dispatch.NET_MIKTAR ?? 0),
                    UOMREF = mainUnitLine.LOGICALREF,
                    USREF = mainUnitLine.UNITSETREF,
                    UINFO1 = 1,
                    UINFO2 = 1,
                    VAT = logoItem.VAT, // Bu bilgi Logo'da eşleşen stok karttan alınıyor
                    YEAR_ = (short)fiche.DATE_.Year,
                    MONTH_ = (short)fiche.DATE_.Month,
                    GUID = Guid.NewGuid().ToString().ToUpper(),
                });
                // The detailed-info record, marked as e-despatch information, carries the square
                // code built below as its data.
                fiche.DetayliBilgi = new LG_FFF_PP_PERDOC {
                    INFOTYP = PERDOC_INFOTYP.EDespatchInformation,
                    DOCTYP = 3,
                    DOCNR = 1
                };
                // karekod
                string squareCodeXmlStr = DispatchSquareCodeCreator.Create(dispatch, now, fiche.FICHENO, firmaVergiNo);
                fiche.DetayliBilgi.SetDataAsString(squareCodeXmlStr);
                // Adding the slip and its note together keeps fiches and models in step for the
                // posting loop.
                fiches.Add(fiche);
                models.Add(fiche, dispatch);
                // The next number is taken right after each slip because the while loop only
                // checks slips already in the database, not the ones waiting in this batch; this
                // keeps numbers distinct within the batch.
                ficheno = textHelper.IncrementText(ficheno);
            }
            // When notes were skipped, their messages are shown first; the user then confirms a
            // partial run (3 of 5 selected notes reads "3/5"), and the choice is logged.
            if (unrecords.Count > 0) {
                var fInfo = new InfoForm();
                fInfo.SetInformation(string.Join(Environment.NewLine, unrecords));
                fInfo.ShowDialog();
                // If every selected note was skipped, there is nothing to post and the method ends
                // here.
                if (fiches.Count == 0) {
                    FormExtensions.ShowWarning(this, "Seçilenler arasında işlenebilecek irsaliye bulunmuyor", "Dikkat");
                    return;
                }
                if (!FormExtensions.AskQuestion(this, $"{fiches.Count}/{rows.Length} adet irsaliye Logo'ya işlenebilir?{Environment.NewLine}Devam etmek istiyor musunuz?", "Dikkat"))
                    return;
                Program.Logger.Log($"{fiches.Count}/{rows.Length} adet irsaliye Logo'ya işlenmesi için devam ediliyor.");
            }
            else {
                // With nothing skipped, the slip count equals the number of selected rows.
                if (!FormExtensions.AskQuestion(this, $"{fiches.Count} adet irsaliye Logo'ya işlensin mi?", "Dikkat"))
                    return;
            }
            // Posting starts only after confirmation. Each slip is added, its LOGICALREF is logged
            // and written back to the note. If an add throws, slips posted before it keep their
            // write-back and the remaining ones are not posted.
            var db = new Data.SunsetDatabase();
            Program.Logger.Log($"{fiches.Count} adet irsaliye Logo'ya işleniyor.");
            foreach (var fiche in fiches) {
                var dispatch = models[fiche];
                Program.Logger.Log($"{fiche.FICHENO} numaralı irsaliye Logo'ya işleniyor. İrsaliye No: {dispatch.IRSALIYE_NO}");
                // The template reference is passed along with the slip; once this returns, the
                // slip's LOGICALREF is read for the log and the write-back.
                Program.PeriodServiceContext.Dispatch.Ekle(fiche, ldocNumberRef);
                Program.Logger.Log($"[{fiche.LOGICALREF}] {fiche.FICHENO} numaralı irsaliye Logo'ya işlendi. İrsaliye No: {dispatch.IRSALIYE_NO}");
                // record irsaliye yaz
                dispatch.STFICHEREF1 = fiche.LOGICALREF;
                // Setting the field on the grid object and updating the Sunset row keeps grid and
                // database in agreement without a reload, and a later run then skips this note.
                db.Irsaliye.UpdateSTFICHEREF1(dispatch.ID, fiche.LOGICALREF);
            }
            Program.Logger.Log($"{fiches.Count} adet irsaliye Logo'ya işlendi.");
            FormExtensions.ShowInfo(this, $"{fiches.Count} adet irsaliye Logo'ya işlendi", "Bilgi");
            // RefreshData redraws from the updated objects, so the Durum irsaliye column shows
            // İşlendi and the row turns dark red.
            gridView1.RefreshData();
        }

        /// <summary>
        /// Opens the Sunset database settings; LoadData also triggers this button when its
        /// connection check fails.
        /// </summary>
        private void btnSettings_ItemClick(object sender, ItemClickEventArgs e) {
            var fSettings = new FormSunsetSettings();
            fSettings.ShowDialog();
        }

        /// <summary>
        /// Listele always shows the filter dialog, because LoadData is called without options.
        /// </summary>
        private void btnList_ItemClick(object sender, ItemClickEventArgs e) {
            LoadData();
        }

        /// <summary>
        /// The E-Irsaliye check box and the CariAktarmi parameter choose the path. With both set,
        /// notes are posted first in the current company and then in the second company; with only
        /// the box, in the current company; with only the parameter, in the second company; with
        /// neither, a warning is shown.
        /// </summary>
        private void btnTransferToLogo_ItemClick(object sender, ItemClickEventArgs e) {
            if (cboxEIrsaliyeAktarım.Checked && Modules.Sunset.Data.SunsetParameters.CariAktarmi) // hem e-irsaliye işlensin hem de cariler işlensin mi
            {
                // SaveToLogoDB returns no result, so the second-company posting still runs when
                // the first one was not confirmed, found nothing or stopped on a setting.
                try {
                    SaveToLogoDB();
                    // The contexts must be switched before SaveToLogoDBCari, which reads
                    // Program.FirmContext and PeriodContext, and switched back after it, since
                    // this form's other buttons use the same static contexts.
                    ProgramBilgileriniAyarla(Modules.Sunset.Data.SunsetParameters.FirmNumber, Modules.Sunset.Data.SunsetParameters.PeriodNumber);
                    SaveToLogoDBCari();
                    ProgramBilgileriniAyarla(CurrentFirmNumber, CurrentPeriodNumber);
                }
                catch (Exception ex) {
                    // On any exception the contexts are put back to the opening firm and period,
                    // and the error is shown.
                    ProgramBilgileriniAyarla(CurrentFirmNumber, CurrentPeriodNumber);
                    FormExtensions.ShowError(this, ex.Message, "Hata");
                }
            }
            else if (cboxEIrsaliyeAktarım.Checked && !Modules.Sunset.Data.SunsetParameters.CariAktarmi) //Sadece e-irsaliye aktarılsın
            {
                // Only the current company is touched here, so no context switch is needed.
                SaveToLogoDB();
            }
            else if (!cboxEIrsaliyeAktarım.Checked && Modules.Sunset.Data.SunsetParameters.CariAktarmi) //Sadece cariler aktarılsın
            {
                // The finally puts the opening firm and period back whether SaveToLogoDBCari
                // returns or throws; unlike the combined path, the exception is not shown here but
                // passed on.
                ProgramBilgileriniAyarla(Modules.Sunset.Data.SunsetParameters.FirmNumber, Modules.Sunset.Data.SunsetParameters.PeriodNumber);
                try {
                    SaveToLogoDBCari();
                }
                finally {
                    ProgramBilgileriniAyarla(CurrentFirmNumber, CurrentPeriodNumber);
                }
            }
            else //Hem e-İrsaliye aktar hemde cariler aktarılamaz
            {
                FormExtensions.ShowWarning(this, "E-Irsaliye ya da Cari işlenmesine işaret ediniz", "Dikkat");
            }
        }

        /// <summary>
        /// Rows already posted to the current company (positive STFICHEREF1) are drawn dark red,
        /// and HighPriority lets this colour apply over the selected and focused row look. Rows
        /// posted only to the second company keep the default colour.
        /// </summary>
        private void gridView1_RowStyle(object sender, RowStyleEventArgs e) {
            var dispatch = (SUNSET_IRSALIYELER)gridView1.GetRow(e.RowHandle);
            // GetRow gives null for handles that have no data object; such rows keep the default
            // look.
            if (dispatch == null) return;
            if (dispatch.STFICHEREF1.HasValue && dispatch.STFICHEREF1.Value > 0) {
                e.HighPriority = true;
                e.Appearance.ForeColor = Color.DarkRed;
            }
        }

        /// <summary>
        /// Lists the Logo slip number of each selected note posted to the current company, looking
        /// each reference up in the current period; a reference with no slip is shown as
        /// "Silinmiş".
        /// </summary>
        private void btnLogoFisNoGoster_ItemClick(object sender, ItemClickEventArgs e) {
            var rows = gridView1.GetSelectedRows();
            if (rows.Length == 0) {
                FormExtensions.ShowWarning(this, "İrsaliye seçmelisiniz", "Dikkat");
                return;
            }
            // Only notes with a positive STFICHEREF1 are kept; unposted ones are dropped without a
            // message.
            var models = rows.Select(x => (SUNSET_IRSALIYELER)gridView1.GetRow(x))
                .Where(x => x.STFICHEREF1.HasValue && x.STFICHEREF1.Value > 0)
                .ToList();
            if (models.Count == 0) {
                FormExtensions.ShowWarning(this, "Seçili irsaliyeler içinde Logo'ya işlenen bir kayıt bulunmuyor", "Dikkat");
                return;
            }
            var lines = models.Select(x => $"İrsaliye No: {x.IRSALIYE_NO} → Logo Fiş No: {Program.PeriodContext.STFICHE.ReferansIleBul(x.STFICHEREF1.Value)?.FICHENO ?? "Silinmiş"}")
                .ToList();
            var fInfo = new InfoForm();
            fInfo.SetInformation(string.Join(Environment.NewLine, lines));
            fInfo.ShowDialog();
        }

        /// <summary>
        /// The dialog is modal, and nothing in this form is reloaded after it closes.
        /// </summary>
        private void btnParametreler_ItemClick(object sender, ItemClickEventArgs e) {
            var fp = new FormParameters();
            fp.ShowDialog();
        }

        /// <summary>
        /// Prints one posted note: it loads the slip back from the current period, builds the
        /// e-dispatch XML with two QR barcodes and an address reference, writes it beside the
        /// stylesheet and shows the transformed result.
        /// </summary>
        private void btnPrint_ItemClick(object sender, ItemClickEventArgs e) {
            var rows = gridView1.GetSelectedRows();
            // Exactly one row must be ticked; zero or several rows give the same warning.
            if (rows.Length != 1) {
                FormExtensions.ShowWarning(this, "1 adet satır seçili olmalıdır", "Dikkat");
                return;
            }
            var model = (SUNSET_IRSALIYELER)gridView1.GetRow(rows[0]);
            if (model == null) {
                FormExtensions.ShowWarning(this, "Seçili irsaliye bulunamadı", "Dikkat");
                return;
            }
            // Only STFICHEREF1 is checked, so printing always reads the slip posted to the current
            // company.
            if (model.STFICHEREF1 == null || model.STFICHEREF1 <= 0) {
                FormExtensions.ShowWarning(this, "İşlenmeyen irsaliyeler yazdırılamaz", "Dikkat");
                return;
            }
            // The slip is looked up by reference in the current period; if none is found, a
            // warning is shown with the reference.
            var ficheModel = Program.PeriodServiceContext.Dispatch.StokFisiBul(model.STFICHEREF1.Value, true, true, true, true, true, true, true);
            if (ficheModel == null) {
                FormExtensions.ShowWarning(this, $"Stok fişi bulunamadı. Referans: {model.STFICHEREF1.Value}", "Dikkat");
                return;
            }
            //fişi xml olarak oluşturacağız
            string workPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "moduller", "eirsaliye");
            string xsltPath = Path.Combine(workPath, "eirsaliye.xslt");
            string xmlPath = Path.Combine(workPath, "eirsaliye.xml");
            // Both the moduller/eirsaliye folder under the application base directory and its
            // eirsaliye.xslt must exist; eirsaliye.xml in the same folder is rewritten on every
            // print.
            if (!Directory.Exists(workPath) || !File.Exists(xsltPath)) {
                FormExtensions.ShowWarning(this, "Gerekli dosyalar mevcut değil", "Dikkat");
                return;
            }
            // The slip time is rebuilt from its stored date plus FTIME, so the square code uses
            // the posting time, not the moment of printing.
            var ficheTime = ficheModel.DATE_.Date.Add(ficheModel.FTIME.ToLogoTime());
            var firmaVergiNo = Modules.Sunset.Data.SunsetParameters.FirmaVergiNo;
            var squareCode = DispatchSquareCodeCreator.Create(model, ficheTime, ficheModel.FICHENO, firmaVergiNo);
            // One QR image encodes the slip GUID and the other the square code text; both are
            // passed on as base64 PNG data.
            var base64EttnBarcode = QRCodeBase64Converter.Convert(ficheModel.GUID);
            var base64BetonBarcode = QRCodeBase64Converter.Convert(squareCode);
            // ToEXml gets the firm record and three additional document references: the two
            // barcodes and an ADRES entry whose file name and id are the shipping address title,
            // which is null when the slip has no address.
            var xml = ficheModel
                .ToEXml(Program.CAPIFIRM,
                    new AdditionalDocumentReference[] {
                        new AdditionalDocumentReference() {
                            DataBase64 = base64EttnBarcode,
                            DocumentType = "BARCODE",
                            FileName = "ettn_barcode.png",
                            Id = ficheModel.GUID,
                            IssueDate = ficheModel.DATE_.ToString("yyy-MM-dd"),
                            MimeCode = "image/png",
                        },
                        new AdditionalDocumentReference() {
                            DataBase64 = base64BetonBarcode,
                            DocumentType = "BARCODE",
                            FileName = "beton_barcode.png",
                            Id = "BETON_BARCODE",
                            IssueDate = ficheModel.DATE_.ToString("yyy-MM-dd"),
                            MimeCode = "image/png",
                        },
                        new AdditionalDocumentReference() {
                            DataBase64 = string.Empty,
                            DocumentType = "ADRES",
                            FileName = ficheModel.SHIPINFO?.TITLE,
                            Id = ficheModel.SHIPINFO?.TITLE,
                            IssueDate = ficheModel.DATE_.ToString("yyy-MM-dd"),
                            MimeCode = "text/plain",
                        },
                    }
                );
            // The cac and cbc namespaces are read from the prefixes declared on the root element,
            // so the added square code element uses the same namespaces as the generated document.
            XNamespace cac = xml.Document.Elements().First().GetNamespaceOfPrefix("cac");
            XNamespace cbc = xml.Document.Elements().First().GetNamespaceOfPrefix("cbc");
            XElement squareCodeXml = DispatchSquareCodeCreator.CreateXml(cac, cbc, model);
            xml.Document.Elements().FirstOrDefault()?.Add(squareCodeXml); //xsltde bulamadığı için main document un altına ekliyoruz
            // XDocument.ToString leaves out the XML declaration, so it is written in front by
            // hand.
            File.WriteAllText(xmlPath, xml.Declaration.ToString() + Environment.NewLine + xml.ToString(), Encoding.UTF8);
            var frm = new FormViewXslt();
            // The viewer gets file paths, not content, so the XML must already be on disk.
            frm.LoadHtml(xsltPath, xmlPath);
            frm.ShowDialog();
        }

        /// <summary>
        /// Repeats the last query with its stored filter and no dialog; before any successful load
        /// it does nothing.
        /// </summary>
        private void btnYenile_ItemClick(object sender, ItemClickEventArgs e) {
            if (_options != null)
                LoadData(_options);
        }

        /// <summary>
        /// Runs the same building and posting steps as SaveToLogoDB, but against whatever firm and
        /// period the Program contexts hold when called; the transfer button sets them to the
        /// second company first. It differs in reading the wholesale sales dispatch template, in
        /// skipping the LASTASGND gap check, in using the Cari warehouse and workplace parameters,
        /// and in tracking postings through STFICHEREF2.
        /// </summary>
        private void SaveToLogoDBCari() {
            var rows = gridView1.GetSelectedRows();
            if (rows.Length == 0) {
                FormExtensions.ShowWarning(this, "İrsaliye seçmelisiniz", "Dikkat");
                return;
            }
            // Toptan satış irsaliyesi numara şablonu
            var settings = new E_DONUSUM.Data.SettingsService();
            // The template comes from the ToptanSatisIrsaliyesi setting; a value of zero or less,
            // or a template without LASTASGND, sends the user to the settings form.
            int ldocNumberRef = settings.Read().FicheNumbers.ToptanSatisIrsaliyesi;
            L_LDOCNUM ldocNumber = ldocNumberRef > 0 ? Program.LogoContext.LDOCNUM.ReferansIleBul(ldocNumberRef) : null;
            // birşey seçili gelmemiş veya ayarlar bilgisi boşsa ayarlar sayfasına yönlendir
            if (ldocNumber == null || string.IsNullOrWhiteSpace(ldocNumber.LASTASGND)) {
                FormExtensions.ShowWarning(this, "Fiş şablon ayarları yapılmalıdır. E-İrsaliye numara şablonu bulunamadı.", "Dikkat");
                var frm = new E_DONUSUM.Forms.SettingsForm();
                frm.ShowDialog();
                return;
            }
            var textHelper = new Logo.Core.Text.TextHelper();
            string firmaVergiNo = Modules.Sunset.Data.SunsetParameters.FirmaVergiNo;
            var cariHesapEslestirmeAlaniSunset = Modules.Sunset.Data.SunsetParameters.CariHesapEslestirmeAlaniSunset;
            var cariHesapEslestirmeAlaniLogo = Modules.Sunset.Data.SunsetParameters.CariHesapEslestirmeAlaniLogo;
            var malzemeEslestirmeAlaniSunset = Modules.Sunset.Data.SunsetParameters.MalzemeEslestirmeAlaniSunset;
            var malzemeEslestirmeAlaniLogo = Modules.Sunset.Data.SunsetParameters.MalzemeEslestirmeAlaniLogo;
            // İrsaliye no için ayarlan fiş no şablonuna göre otomatik numara veriyoruz
            string ficheno = ldocNumber.FIRSTNUM == textHelper.IncrementText(ldocNumber.LASTASGND) ? ldocNumber.FIRSTNUM : ldocNumber.LASTASGND;
            var fiches = new List<LG_FFF_PP_STFICHE>();
            var models = new Dictionary<LG_FFF_PP_STFICHE, SUNSET_IRSALIYELER>();
            var unrecords = new List<string>();
            for (int i = 0; i < rows.Length; i++) {
                var dispatch = (SUNSET_IRSALIYELER)gridView1.GetRow(rows[i]);
                // A positive STFICHEREF2 marks a note already posted to the second company;
                // STFICHEREF1 is not looked at here, so one note can be posted to both companies.
                if (dispatch.STFICHEREF2 != null && dispatch.STFICHEREF2 > 0) {
                    // irsaliye daha önce işlenmiş
                    unrecords.Add($"{dispatch.IRSALIYE_NO} numaralı irsaliye zaten Logo'ya işlenmiş. Logo Referansı: {dispatch.STFICHEREF2.Value}");
                    continue;
                }
                LG_FFF_CLCARD clCard = null;
                LG_FFF_ITEMS logoItem = null;
                // Cari hesap bilgileri
                if (dispatch.MUSTERI != null) {
                    string cariKodu = dispatch.MUSTERI.CARINO; // default
                    switch (cariHesapEslestirmeAlaniSunset) {
                        case Modules.Sunset.Data.SunsetCariHesapEslestirmeAlaniSunset.CariHesapNo:
                            cariKodu = dispatch.MUSTERI.CARINO;
                            break;
                        case Modules.Sunset.Data.SunsetCariHesapEslestirmeAlaniSunset.CariHesapUnvani:
                            cariKodu = dispatch.MUSTERI.CARINO; // SUNSET_CARILER tablosunda carihesap unvan bilgisi şuan yok
                            break;
                        default:
                            FormExtensions.ShowError(this, $"'{cariHesapEslestirmeAlaniSunset}', cari hesap eşleştirme alanı olarak tanımlı değil (Sunset)", "Hata");
                            return;
                    }
                    switch (cariHesapEslestirmeAlaniLogo) {
                        case Modules.Sunset.Data.SunsetCariHesapEslestirmeAlaniLogo.Kod:
                            // Customer and item lookups go through Program.FirmContext, so when
                            // called from the transfer button they search the second company's
                            // cards.
                            clCard = Program.FirmContext.CLCARD.KodIleBul(cariKodu).FirstOrDefault();
                            break;
                        case Modules.Sunset.Data.SunsetCariHesapEslestirmeAlaniLogo.EIsKodu:
                            clCard = Program.FirmContext.CLCARD.EIsKoduIleBul(cariKodu).FirstOrDefault();
                            break;
                        default:
                            FormExtensions.ShowError(this, $"'{cariHesapEslestirmeAlaniLogo}', cari hesap eşleştirme alanı olarak tanımlı değil (Logo)", "Hata");
                            return;
                    }
                    if (clCard == null) {
                        // Logo'da cari hesap bulunamadı
                        unrecords.Add($"'{dispatch.MUSTERI.CARINO}' numaralı cari için Logo'da eşleşme bulunamadı. İrsaliye No: {dispatch.IRSALIYE_NO}");
                        continue;
                    }
                }
                // A note without BETON_KODU aborts the whole second-company batch before any slip
                // is posted.
                if (dispatch.BETON_KODU == null) {
                    FormExtensions.ShowError(this, $"Malzeme Kodu bulunamadı.", "Hata");
                    return;
                }
                string malzemeKodu = dispatch.BETON_KODU.Trim(); // default
                switch (malzemeEslestirmeAlaniSunset) {
                    case Modules.Sunset.Data.SunsetMalzemeEslestirmeAlaniSunset.ReceteNo: {
                            if (dispatch.RECETE_ID != null && dispatch.RECETE_ID > 0) {
                                malzemeKodu = new Data.SunsetDatabase().Recete.ReferansIleBul(dispatch.RECETE_ID.Value)?.RECETE_NO;
                            }
                            else {
                                FormExtensions.ShowError(this, $"Reçete bulunamadı. İrsaliye No: {dispatch.IRSALIYE_NO}. Reçete Id: {dispatch.RECETE_ID}", "Hata");
                                return;
                            }
                            if (malzemeKodu == null) {
                                FormExtensions.ShowError(this, $"Reçete bulunamadı. İrsaliye No: {dispatch.IRSALIYE_NO}. Reçete Id: {dispatch.RECETE_ID.Value}", "Hata");
                                return;
                            }
                            break;
                        }
                    case Modules.Sunset.Data.SunsetMalzemeEslestirmeAlaniSunset.ReceteAdi:
                        malzemeKodu = dispatch.BETON_KODU.Trim();
                        break;
                    default:
                        FormExtensions.ShowError(this, $"'{malzemeEslestirmeAlaniSunset}', malzeme eşleştirme alanı olarak tanımlı değil (Sunset)", "Hata");
                        return;
                }
                switch (malzemeEslestirmeAlaniLogo) {
                    case Modules.Sunset.Data.SunsetMalzemeEslestirmeAlaniLogo.Kod:
                        logoItem = Program.FirmContext.ITEMS.KodIleBul(malzemeKodu);
                        break;
                    case Modules.Sunset.Data.SunsetMalzemeEslestirmeAlaniLogo.Aciklama:
                        logoItem = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel { Name = malzemeKodu }).FirstOrDefault();
                        break;
                    case Modules.Sunset.Data.SunsetMalzemeEslestirmeAlaniLogo.Aciklama2:
                        logoItem = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel { Name3 = malzemeKodu }).FirstOrDefault();
                        break;
                    case Modules.Sunset.Data.SunsetMalzemeEslestirmeAlaniLogo.Aciklama3:
                        logoItem = Program.FirmContext.ITEMS.FiltreIleBul(new ItemFilterModel { Name4 = malzemeKodu }).FirstOrDefault();
                        break;
                    default:
                        FormExtensions.ShowError(this, $"'{malzemeEslestirmeAlaniLogo}', malzeme eşleştirme alanı olarak tanımlı değil (Logo)", "Hata");
                        return;
                }
                if (logoItem == null) {
                    // Logo'da stok karta malzeme bulunamadı
                    unrecords.Add($"{dispatch.BETON_KODU} kodunda bir malzeme bulunamadı. İrsaliye No: {dispatch.IRSALIYE_NO}");
                    continue;
                }
                var unitSetLines = Program.FirmContext.UNITSETL.BirimSetiReferansiIleBul(logoItem.UNITSETREF);
                var mainUnitLine = unitSetLines?.FirstOrDefault(x => x.MAINUNIT == 1);
                if (mainUnitLine == null) {
                    unrecords.Add($"{logoItem.CODE} kodundaki malzeme için ana birim bulunamadı. İrsaliye No: {dispatch.IRSALIYE_NO}");
                    continue;
                }
                // Cari hesabın tanımında yoksa, Sunset'ten geldi ise öncelikle şantiye id null veya -1 olabiliyor onu kontrol edip işlemeden geçebiliriz
                // Cari hesabın tanımlarından uygun olan şantiyeyi getirip ardından da stok fiş bilgisini oluşturup oradaki carinin sevkiyat bilgilerine şantiyeyi işaret ettiriyoruz
                var shipinfoList = clCard != null ? Program.FirmContext.SHIPINFO.CariKartReferansiIleBul(clCard.LOGICALREF) : new List<LG_FFF_SHIPINFO>();
                var shipInfo = shipinfoList.FirstOrDefault(x => dispatch.SANTIYE_ID.HasValue && x.CODE == dispatch.SANTIYE_ID.Value.ToString());
                // A missing address is created in the current firm context, so the second company
                // gets its own address card for the site.
                if (shipInfo == null && clCard != null && dispatch.SANTIYE_ID > 0) {
                    var santiye = new Data.SunsetDatabase().Santiye.FindById(dispatch.SANTIYE_ID.Value);
                    if (santiye != null) {
                        shipInfo = new LG_FFF_SHIPINFO() {
                            CLIENTREF = clCard.LOGICALREF,
                            CODE = dispatch.SANTIYE_ID.Value.ToString(),
                            NAME = (santiye.ADI?.Substring(0, Math.Min(santiye.ADI.Length, 50))) ?? string.Empty,
                            ADDR1 = (santiye.ADI?.Substring(0, Math.Min(santiye.ADI.Length, 200))) ?? string.Empty,
                            TITLE = (santiye.ADI?.Substring(0, Math.Min(santiye.ADI.Length, 50))) ?? string.Empty,
                            COUNTRYCODE = "TR",
                            COUNTRY = "TÜRKİYE",
                            SHIPENDTIME1 = new TimeSpan(23, 59, 59).ToLogoInt32(),
                            POSTCODE = santiye.FAX?.Substring(0, Math.Min(santiye.FAX.Length, 5)) ?? string.Empty,
                            CITY = santiye.KENT,
                            TOWN = santiye.ILCE,
                        };
                        Program.FirmContext.SHIPINFO.Ekle(shipInfo);
                    }
                }
                // numara zaten kullanılmışsa bir sonraki boş fiş numarası kadar ilerliyoruz
                // bunun nedeni son fişden sonra fiş atlama ihtimali olduğu için
                // ancak son atamadan sonra eklemek gerekiyor, ondan önceki boşlukları kontrol etmiyoruz
                while (Program.PeriodContext.STFICHE.FisNumarasiIleBul(ficheno, STFICHE_TRCODE.Toptan_Satis_Irsaliyesi) != null) {
                    // fiş numarasınnı artırıyoruz
                    ficheno = textHelper.IncrementText(ficheno);
                }
                // stok fiş oluşturma
                var now = DateTime.Now;
                // SOURCEINDEX and BRANCH come from the CariAmber and CariIsYeri parameters;
                // short.Parse throws on text that is not a whole number, and in the combined
                // transfer that exception is shown and the contexts are restored.
                var fiche = new LG_FFF_PP_STFICHE() {
                    GRPCODE = STFICHE_GRPCODE.Satis,
                    TRCODE = STFICHE_TRCODE.Toptan_Satis_Irsaliyesi,
                    IOCODE = IOCODE.Cikis_Fisi,
                    DATE_ = now.Date,
                    FTIME = now.TimeOfDay.ToLogoInt32(),
                    SHIPDATE = now.Date,
                    SHIPTIME = now.TimeOfDay.ToLogoInt32(),
                    FICHENO = ficheno,
                    CLIENTREF = clCard?.LOGICALREF ?? 0,
                    GUID = Guid.NewGuid().ToString().ToUpper(),
                    DOCDATE = now.Date,
                    DOCTIME = now.TimeOfDay.ToLogoInt32(),
                    EDESPATCH = 1,
                    SHIPINFOREF = shipInfo?.LOGICALREF ?? 0,
                    SHPAGNCOD = Modules.Sunset.Data.SunsetParameters.TasiyiciKodu,
                    SOURCEINDEX = short.Parse(Modules.Sunset.Data.SunsetParameters.CariAmber),
                    BRANCH = short.Parse(Modules.Sunset.Data.SunsetParameters.CariIsYeri),
                    EINVOICE = (int?)clCard?.ACCEPTEINV == 1
                        ? INVOICE_EINVOICE.E_Fatura
                        : ((int?)clCard?.ACCEPTEINV == 0
                            ? INVOICE_EINVOICE.E_Arsiv
                            : INVOICE_EINVOICE.Normal
                        ),
                    STLINES = new List<LG_FFF_PP_STLINE>(),
                };
                // The driver name is split as in SaveToLogoDB: the last word becomes the surname,
                // the rest the name.
                var driverNameParts = (dispatch.KAMYON_SOFOR ?? string.Empty).Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                var driverName = string.Join(" ", driverNameParts.Take(Math.Max(driverNameParts.Length - 1, 1))); // ad
                var driverSurname = driverNameParts.Length > 1 ? driverNameParts.Last() : string.Empty; // soyad
                var soforBilgisi = dispatch.SOFOR_ID.HasValue ? new Data.SunsetDatabase().Soferler.SoforBilgiGetir(dispatch.SOFOR_ID.Value) : null;
                fiche.EINVOICEDET = new LG_FFF_PP_EINVOICEDET() {
                    DRIVERNAME1 = driverName,
                    DRIVERSURNAME1 = driverSurname,
                    PLATENUM1 = dispatch.KAMYON_PLAKA,
                    DRIVERTCKNO1 = soforBilgisi?.TELEFON1, // sunsetten gelen telefon no
                };
                fiche.STLINES.Add(new LG_FFF_PP_STLINE() {
                    STOCKREF = logoItem.LOGICALREF,
                    LINETYPE = STLINE_LINETYPE.Malzeme,
                    TRCODE = (short)fiche.TRCODE,
                    DATE_ = fiche.DATE_,
                    FTIME = fiche.FTIME,
                    IOCODE = IOCODE.Cikis,
                    STFICHELNNO = 1,
                    CLIENTREF = fiche.CLIENTREF,
                    AMOUNT = (double)(dispatch.NET_MIKTAR ?? 0),
                    UOMREF = mainUnitLine.LOGICALREF,
                    USREF = mainUnitLine.UNITSETREF,
                    UINFO1 = 1,
                    UINFO2 = 1,
                    VAT = logoItem.VAT, // Bu bilgi Logo'da eşleşen stok karttan alınıyor
                    YEAR_ = (short)fiche.DATE_.Year,
                    MONTH_ = (short)fiche.DATE_.Month,
                    GUID = Guid.NewGuid().ToString().ToUpper(),
                });
                fiche.DetayliBilgi = new LG_FFF_PP_PERDOC {
                    INFOTYP = PERDOC_INFOTYP.EDespatchInformation,
                    DOCTYP = 3,
                    DOCNR = 1
                };
                // karekod
                string squareCodeXmlStr = DispatchSquareCodeCreator.Create(dispatch, now, fiche.FICHENO, firmaVergiNo);
                fiche.DetayliBilgi.SetDataAsString(squareCodeXmlStr);
                fiches.Add(fiche);
                models.Add(fiche, dispatch);
                // Moving on after each slip keeps this batch's numbers distinct, since the
                // database check does not see slips not yet posted.
                ficheno = textHelper.IncrementText(ficheno);
            }
            if (unrecords.Count > 0) {
                var fInfo = new InfoForm();
                fInfo.SetInformation(string.Join(Environment.NewLine, unrecords));
                fInfo.ShowDialog();
                if (fiches.Count == 0) {
                    FormExtensions.ShowWarning(this, "Seçilenler arasında işlenebilecek irsaliye bulunmuyor", "Dikkat");
                    return;
                }
                if (!FormExtensions.AskQuestion(this, $"{fiches.Count}/{rows.Length} adet irsaliye Logo'ya işlenebilir?{Environment.NewLine}Devam etmek istiyor musunuz?", "Dikkat"))
                    return;
                Program.Logger.Log($"{fiches.Count}/{rows.Length} adet irsaliye Logo'ya işlenmesi için devam ediliyor.");
            }
            else {
                if (!FormExtensions.AskQuestion(this, $"{fiches.Count} adet irsaliye Logo'ya işlensin mi?", "Dikkat"))
                    return;
            }
            var db = new Data.SunsetDatabase();
            Program.Logger.Log($"{fiches.Count} adet irsaliye Logo'ya işleniyor.");
            foreach (var fiche in fiches) {
                var dispatch = models[fiche];
                Program.Logger.Log($"{fiche.FICHENO} numaralı irsaliye Logo'ya işleniyor. İrsaliye No: {dispatch.IRSALIYE_NO}");
                // Each slip is added in the current period context with the wholesale template
                // reference; its LOGICALREF is then stored in STFICHEREF2, which the Durum Cari
                // column reads.
                Program.PeriodServiceContext.Dispatch.Ekle(fiche, ldocNumberRef);
                Program.Logger.Log($"[{fiche.LOGICALREF}] {fiche.FICHENO} numaralı irsaliye Logo'ya işlendi. İrsaliye No: {dispatch.IRSALIYE_NO}");
                // record irsaliye yaz
                dispatch.STFICHEREF2 = fiche.LOGICALREF;
                db.Irsaliye.UpdateSTFICHEREF2(dispatch.ID, fiche.LOGICALREF);
            }
            Program.Logger.Log($"{fiches.Count} adet irsaliye Logo'ya işlendi.");
            FormExtensions.ShowInfo(this, $"{fiches.Count} adet irsaliye Logo'ya işlendi", "Bilgi");
            // RefreshData updates the Durum Cari column; the row colour is unchanged, since it
            // depends only on STFICHEREF1.
            gridView1.RefreshData();
        }

        /// <summary>
        /// Points the whole program at another Logo firm and period: it writes the numbers to
        /// LogoDbSettings, finds the matching firm and period records, and rebuilds the firm,
        /// period and service contexts from them. First throws if the firm, or the firm and period
        /// pair, is not listed, by which point LogoDbSettings has already been changed. The period
        /// context comes from the new firm context, so the firm must be set first.
        /// </summary>
        public void ProgramBilgileriniAyarla(int firmNumber, int periodNumber) {

            E_DONUSUM.Data.LogoDbSettings.FirmNumber = firmNumber;
            E_DONUSUM.Data.LogoDbSettings.PeriodNumber = periodNumber;
            var capiList = Program.LogoContext.CAPIFIRM.Listele();
            var capiPeriodList = Program.LogoContext.CAPIPERIOD.Listele();
            Program.CAPIFIRM = capiList.First(x => x.NR == E_DONUSUM.Data.LogoDbSettings.FirmNumber);
            Program.CAPIPERIOD = capiPeriodList.First(x => x.FIRMNR == E_DONUSUM.Data.LogoDbSettings.FirmNumber && x.NR == E_DONUSUM.Data.LogoDbSettings.PeriodNumber);
            Program.FirmContext = Program.LogoContext.GetFirmContext(Program.CAPIFIRM.NR);
            Program.PeriodContext = Program.FirmContext.GetPeriodContext(Program.CAPIPERIOD.NR);
            // The service contexts wrap the new data contexts, so posting through
            // PeriodServiceContext, such as Dispatch.Ekle, then writes into the chosen period.
            Program.FirmServiceContext = new FirmServiceContext(Program.FirmContext);
            Program.PeriodServiceContext = new PeriodServiceContext(Program.PeriodContext);

        }

        /// <summary>
        /// Shows slip numbers for notes posted to the second company (STFICHEREF2). The lookup runs
        /// in the second company's firm and period from the Sunset parameters.
        /// </summary>
        private void btnLogoFisNoGosterCari_ItemClick(object sender, ItemClickEventArgs e) {
            var rows = gridView1.GetSelectedRows();
            if (rows.Length == 0) {
                FormExtensions.ShowWarning(this, "İrsaliye seçmelisiniz", "Dikkat");
                return;
            }
            // Only notes with a positive STFICHEREF2 are listed; the others are dropped without a
            // message.
            var models = rows.Select(x => (SUNSET_IRSALIYELER)gridView1.GetRow(x))
                .Where(x => x.STFICHEREF2.HasValue && x.STFICHEREF2.Value > 0)
                .ToList();
            if (models.Count == 0) {
                FormExtensions.ShowWarning(this, "Seçili irsaliyeler içinde Logo'ya işlenen bir kayıt bulunmuyor", "Dikkat");
                return;
            }
            // The second company's period context is built locally, so the static Program contexts
            // stay on the current company; a reference with no slip there is shown as "Silinmiş".
            var period = Program.LogoContext.GetFirmContext(Modules.Sunset.Data.SunsetParameters.FirmNumber).GetPeriodContext(Modules.Sunset.Data.SunsetParameters.PeriodNumber);
            var lines = models.Select(x => $"İrsaliye No: {x.IRSALIYE_NO} → Logo Fiş No: {period.STFICHE.ReferansIleBul(x.STFICHEREF2.Value)?.FICHENO ?? "Silinmiş"}")
                .ToList();
            var fInfo = new InfoForm();
            fInfo.SetInformation(string.Join(Environment.NewLine, lines));
            fInfo.ShowDialog();
        }
    }
}
