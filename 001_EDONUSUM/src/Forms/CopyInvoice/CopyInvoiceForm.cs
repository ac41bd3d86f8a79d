/*
 * Copies existing invoices as new ones: the user filters and selects invoices, the form reloads
 * each one in full, rewrites it as a new record and inserts it through
 * Program.PeriodServiceContext.Invoice.Ekle. Control runs in three stages: btnFaturalariListele
 * fills the grid from a filter, btnFaturalariHazirla stores the selected references and runs Init,
 * and btnLogoyaAktar saves. Between preparing and saving, the number, date and description buttons
 * edit the prepared objects in place. Every stage shares _faturalar, its paper, e-invoice and
 * e-archive subsets and _faturaReferanslari, so preparing must run before any edit or save.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using E_DONUSUM.Data;
using E_DONUSUM.Models;
using Logo.Core.Extensions;
using Logo.Core.Text;
using Logo.Models;
using Logo.Models.Filter;

namespace E_DONUSUM.Forms.CopyInvoice
{
    public partial class CopyInvoiceForm : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// Complete invoice objects loaded by FaturalariAl; every preparing step, manual edit and
        /// the save work on these objects in place, and after preparing the grid is bound to this
        /// list.
        /// </summary>
        private readonly List<LG_FFF_PP_INVOICE> _faturalar;
        /// <summary>
        /// Paper invoices; this list and the two below are subsets of _faturalar holding the same
        /// object references, so numbering an item here renumbers the invoice in _faturalar. All
        /// three are filled only in FaturalariAl.
        /// </summary>
        private readonly List<LG_FFF_PP_INVOICE> _kagitFaturalar;
        /// <summary>
        /// An invoice lands here when its client has ACCEPTEINV 1 even if its own EINVOICE is NONE.
        /// </summary>
        private readonly List<LG_FFF_PP_INVOICE> _efaturalar;
        /// <summary>
        /// Holds both EARCHIVE and EINVOICE_IMPORT_OUTGOING_PURCHASE invoices; EArsivNumarala and
        /// EArsivInternetNumarala split it again by EINVOICE.
        /// </summary>
        private readonly List<LG_FFF_PP_INVOICE> _earsivler;
        private readonly TextHelper _textHelper;
        /// <summary>
        /// Messages for invoices that failed during the last save; cleared at the start of each
        /// save.
        /// </summary>
        private readonly List<string> _errors;
        /// <summary>
        /// LOGICALREF values of the rows selected in btnFaturalariHazirla; FaturalariAl reloads
        /// from these, so they must be set before Init runs.
        /// </summary>
        private int[] _faturaReferanslari;
        /// <summary>
        /// Set to true by FaturaTarihleriniDegistir after it has dated every invoice and reset to
        /// false at the start of Init; btnLogoyaAktar asks for confirmation when it is false.
        /// </summary>
        private bool _faturaTarihiDegistirildiMi;

        public CopyInvoiceForm()
        {
            InitializeComponent();
            _faturalar = new List<LG_FFF_PP_INVOICE>();
            _kagitFaturalar = new List<LG_FFF_PP_INVOICE>();
            _efaturalar = new List<LG_FFF_PP_INVOICE>();
            _earsivler = new List<LG_FFF_PP_INVOICE>();
            _textHelper = new TextHelper();
            _errors = new List<string>();
        }

        /// <summary>
        /// Only an OK result from the filter dialog loads anything. The grid is bound to the raw
        /// query result, not to _faturalar. CLCARD is attached for each invoice with CLIENTREF
        /// above 0 so the CLCARD.CODE and CLCARD.DEFINITION_ columns have values; an invoice with
        /// CLIENTREF 0 shows them empty.
        /// </summary>
        private void btnFaturalariListele_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var filterForm = new InvoiceFilterForm();
            filterForm.LoadSettings(2);
            filterForm.ShowDialog();
            if (filterForm.DialogResult == DialogResult.OK)
            {
                InvoiceFilterModel filterModel = filterForm.FilterModel;

                var invoices = Program.PeriodContext.INVOICE.FiltreIleBul(filterModel);
                foreach (LG_FFF_PP_INVOICE invoice in invoices)
                {
                    if (invoice.CLIENTREF > 0) invoice.CLCARD = Program.FirmContext.CLCARD.ReferansIleBul(invoice.CLIENTREF);
                }
                gcFaturalar.DataSource = invoices;
                gcFaturalar.RefreshDataSource();

                // Turns multi-select back on after an earlier prepare switched it off. The edit
                // and save buttons are disabled, so a new list has to be prepared again before
                // anything can be changed or saved.
                gvFaturalar.OptionsSelection.MultiSelect = true;
                btnFaturalariHazirla.Enabled = true;
                btnFaturaNumarasiDegistir.Enabled =
                    beiFaturaTarihi.Enabled =
                        btnFaturaTarihiniDegistir.Enabled =
                            btnFaturaAciklamasiGir.Enabled =
                                btnLogoyaAktar.Enabled = false;
            }
        }

        private void btnFaturalariHazirla_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var rows = gvFaturalar.GetSelectedRows();
            if (rows.Length == 0)
            {
                this.ShowWarning("Fatura seçmelisiniz");
                return;
            }

            // The count in the question is the number of checked rows, e.g. 3 selected rows give
            // "3 adet fatura".
            if (!this.AskQuestion(string.Format("{0} adet fatura kopyalamak için hazırlanacaktır. Devam etmek istiyor musunuz?", rows.Length))) return;

            var settingsService = new SettingsService();
            bool hasSettings = settingsService.HasSettings;
            // Without settings this only opens SettingsForm; preparing goes on whatever the user
            // does there, and each later step reads the settings again.
            if (!hasSettings)
            {
                this.ShowWarning("Fiş şablonları kaydı bulunamadı. Lütfen ayarlardan ilgili fiş şablonlarını seçiniz.");
                var frm = new SettingsForm();
                frm.ShowDialog();
            }

            var seciliFaturaReferanslari = new List<int>();
            // GetSelectedRows returns row handles; GetRow maps each one to its bound invoice. Only
            // LOGICALREF is kept because FaturalariAl reloads the complete invoice.
            foreach (int rowHandle in rows)
            {
                var fatura = (LG_FFF_PP_INVOICE)gvFaturalar.GetRow(rowHandle);
                seciliFaturaReferanslari.Add(fatura.LOGICALREF);
            }
            _faturaReferanslari = seciliFaturaReferanslari.ToArray();

            // From here the grid is bound to _faturalar and the selection no longer matters: the
            // save takes every prepared invoice.
            gvFaturalar.OptionsSelection.MultiSelect = false;
            btnFaturalariHazirla.Enabled = false;
            // The copies are prepared before the buttons that change or save them are enabled,
            // because the preparing loop lets the window take clicks.
            Init();
            btnFaturaNumarasiDegistir.Enabled =
                beiFaturaTarihi.Enabled =
                    btnFaturaTarihiniDegistir.Enabled =
                        btnFaturaAciklamasiGir.Enabled =
                            btnLogoyaAktar.Enabled = true;
        }

        /// <summary>
        /// The order of the steps matters. FaturalariAl must run first, because every later step
        /// walks _faturalar and the numbering reads the subsets it fills. Removing material lines
        /// recomputes NETTOTAL and TRNET before FaturaTarihleriniDegistir copies them into the new
        /// payment transaction. Calling Init again reloads from the database and drops all manual
        /// edits.
        /// </summary>
        private void Init()
        {
            _faturaTarihiDegistirildiMi = false;
            var settingsService = new SettingsService();
            // Gives the date editor a non-null value, so FaturaTarihleriniDegistir dates the
            // copies with the current moment by default.
            beiFaturaTarihi.EditValue = DateTime.Now;
            FaturalariAl();
            if (settingsService.FaturaKopyalamaSadeceHizmetSatirlari)
            {
                FaturalardanMalzemeleriCikar();
            }
            MuhasebelestirilmisBilgisiKaldir();
            FaturaTarihleriniDegistir();
            YeniFisNumarasiTanimla();
            YeniGUIDTanimla();
            EFaturaStatuleriniTanimla();
        }

        /// <summary>
        /// Clearing all four lists makes a repeated prepare start empty instead of appending. Each
        /// pass updates the status caption and calls DoEvents so the progress stays visible. A
        /// reference that no longer resolves is logged and skipped, and a single warning with the
        /// count follows after the grid is rebound.
        /// </summary>
        private void FaturalariAl()
        {
            _faturalar.Clear();
            _kagitFaturalar.Clear();
            _efaturalar.Clear();
            _earsivler.Clear();
            var missingReferences = new List<int>();
            for (int i = 0; i < _faturaReferanslari.Length; i++)
            {
                lblInfo.Caption = string.Format("{0}/{1} fatura okundu", i + 1, _faturaReferanslari.Length);
                Application.DoEvents();

                int faturaReferansi = _faturaReferanslari[i];
                var fatura = Program.PeriodServiceContext.Invoice.FaturaBul(faturaReferansi, true, true, true, true, true, true, true);
                if (fatura == null)
                {
                    missingReferences.Add(faturaReferansi);
                    Program.Logger.Log(faturaReferansi + " referanslı fatura bulunamadı!");
                    continue;
                }
                _faturalar.Add(fatura);

                // The payment plan and its lines are attached here because
                // FaturaTarihleriniDegistir builds a payment transaction only for a plan with
                // exactly one line. A missing CLCARD or a PAYMENTREF of 0 skips the lookup.
                if (fatura.CLCARD?.PAYMENTREF > 0)
                {
                    fatura.CLCARD.PAYPLAN = Program.FirmContext.PAYPLANS.ReferansIleBul(fatura.CLCARD.PAYMENTREF);
                    if (fatura.CLCARD.PAYPLAN != null)
                    {
                        fatura.CLCARD.PAYPLAN.PAYLINES = Program.FirmContext.PAYLINES.OdemePlaniReferansiIleBul(fatura.CLCARD.PAYPLAN.LOGICALREF);
                    }
                }
            }

            // Paper means EINVOICE NONE with a client that has no ACCEPTEINV 1. For example, a
            // NONE invoice whose client has ACCEPTEINV 1 goes to _efaturalar. In the e-archive
            // filter && binds before ||, so every EINVOICE_IMPORT_OUTGOING_PURCHASE invoice enters
            // _earsivler whatever the client's ACCEPTEINV is.
            _kagitFaturalar.AddRange(_faturalar.Where(x => x.EINVOICE == INVOICE_EINVOICE.NONE && (x.CLCARD == null || x.CLCARD.ACCEPTEINV != 1)));
            _efaturalar.AddRange(_faturalar.Where(x => x.CLCARD?.ACCEPTEINV == 1 || x.EINVOICE == INVOICE_EINVOICE.EINVOICE));
            _earsivler.AddRange(_faturalar.Where(x => x.CLCARD?.ACCEPTEINV == 0 && x.EINVOICE == INVOICE_EINVOICE.EARCHIVE || x.EINVOICE == INVOICE_EINVOICE.EINVOICE_IMPORT_OUTGOING_PURCHASE));

            Program.Logger.Log(_faturalar.Count + " adet fatura kopyalanmak için listelendi");
            lblInfo.Caption = string.Format("{0} adet fatura listelendi", _faturalar.Count);
            gcFaturalar.DataSource = _faturalar;
            gcFaturalar.RefreshDataSource();
            if (missingReferences.Count > 0)
            {
                this.ShowWarning(string.Format("{0} adet fatura bulunamadı", missingReferences.Count));
            }
        }

        /// <summary>
        /// Keeps only SERVICE lines, drops the stock fiche and rebuilds the totals from the
        /// remaining lines. Example: lines with VATMATRAH 600 and 400 and VATAMNT 108 and 72 give
        /// TOTALVAT 180, TOTALDISCOUNTED and GROSSTOTAL 1000, and NETTOTAL 1180.
        /// </summary>
        private void FaturalardanMalzemeleriCikar()
        {
            foreach (var fatura in _faturalar)
            {
                fatura.STFICHE = null;
                fatura.STLINES = fatura.STLINES.Where(x => x.LINETYPE == STLINE_LINETYPE.SERVICE).ToList();
                fatura.TOTALVAT = fatura.STLINES.Sum(x => x.VATAMNT);
                fatura.TOTALDISCOUNTED = fatura.STLINES.Sum(x => x.VATMATRAH);
                fatura.GROSSTOTAL = fatura.TOTALDISCOUNTED;
                fatura.NETTOTAL = fatura.GROSSTOTAL + fatura.TOTALVAT;
                // TRCURR 0 means no transaction currency, so TRNET equals NETTOTAL; otherwise it
                // is divided by the rate, e.g. 1180 / 5.9 = 200, and a zero rate gives 0.
                fatura.TRNET = fatura.TRCURR == 0 ? fatura.NETTOTAL : (fatura.TRRATE == 0 ? 0 : fatura.NETTOTAL / fatura.TRRATE);
                // A REPORTRATE of 0 makes REPORTNET equal NETTOTAL; otherwise the total is divided
                // by the rate, e.g. 1180 at rate 2 gives 590.
                fatura.REPORTNET = fatura.REPORTRATE == 0 ? fatura.NETTOTAL : fatura.NETTOTAL / fatura.REPORTRATE;
                // The client line is aligned with the new NETTOTAL. REPORTRATE is forced to 1, so
                // REPORTNET is simply AMOUNT.
                if (fatura.CLFLINE != null)
                {
                    fatura.CLFLINE.AMOUNT = fatura.NETTOTAL;
                    fatura.CLFLINE.TRNET = fatura.CLFLINE.TRRATE == 0 ? 0 : fatura.NETTOTAL / fatura.CLFLINE.TRRATE;
                    fatura.CLFLINE.REPORTRATE = 1;
                    fatura.CLFLINE.REPORTNET = fatura.CLFLINE.AMOUNT;
                }
                if (fatura.STLINES != null)
                {
                    // Line numbers run from 1 again after filtering, so removed material lines
                    // leave no gaps: remaining lines that were 2 and 5 become 1 and 2.
                    for (int i = 0; i < fatura.STLINES.Count; i++)
                    {
                        fatura.STLINES[i].INVOICELNNO = (short)(i + 1);
                    }
                }
                if (fatura.PAYTRANS != null)
                {
                    // Only a single payment transaction is given the new total; invoices with
                    // several transactions keep them as they are.
                    if (fatura.PAYTRANS.Count == 1)
                    {
                        fatura.PAYTRANS[0].TOTAL = fatura.NETTOTAL;
                        fatura.PAYTRANS[0].TRNET = 0;
                        fatura.PAYTRANS[0].PAYTRNET = 0;
                        fatura.PAYTRANS[0].NETTOTAL = 0;
                    }
                }
            }
        }

        /// <summary>
        /// Clears the accounted flag on the invoice and its stock fiche, so the copies are inserted
        /// as not yet accounted.
        /// </summary>
        private void MuhasebelestirilmisBilgisiKaldir()
        {
            foreach (var fatura in _faturalar)
            {
                fatura.ACCOUNTED = 0;
                if (fatura.STFICHE != null)
                {
                    fatura.STFICHE.ACCOUNTED = 0;
                }
            }
        }

        /// <summary>
        /// With no date picked this warns and returns without touching any invoice or the flag.
        /// Otherwise the same date and time value from ToLogoInt32 go to the invoice, its DOCDATE,
        /// stock fiche, every line and the client line.
        /// </summary>
        private void FaturaTarihleriniDegistir()
        {
            if (beiFaturaTarihi.EditValue == null)
            {
                this.ShowWarning("Tarih seçmelisiniz");
                return;
            }
            var yeniTarih = (DateTime)beiFaturaTarihi.EditValue;
            var date = yeniTarih.Date;
            var time = yeniTarih.TimeOfDay.ToLogoInt32();

            foreach (var fatura in _faturalar)
            {
                fatura.DATE_ = date;
                fatura.TIME_ = time;
                fatura.DOCDATE = date;
                if (fatura.STFICHE != null)
                {
                    fatura.STFICHE.DATE_ = date;
                    fatura.STFICHE.FTIME = time;
                }
                fatura.STLINES?.ForEach(x => { x.DATE_ = date; x.FTIME = time; });
                if (fatura.CLFLINE != null)
                {
                    fatura.CLFLINE.DATE_ = date;
                    fatura.CLFLINE.FTIME = time;
                }
                // Existing payment transactions and PAYDEFREF are dropped on every run. Running
                // this again therefore rebuilds the plan-based transaction from the new date
                // instead of keeping one built for the old date.
                if (fatura.PAYTRANS != null)
                {
                    fatura.PAYDEFREF = 0;
                    fatura.PAYTRANS = null;
                }
                // Only a plan with exactly one line produces a transaction. Its TOTAL is the
                // current NETTOTAL, and PROCDATE and DISCDUEDATE stay on the invoice date.
                if (fatura.CLCARD?.PAYPLAN?.PAYLINES?.Count == 1)
                {
                    fatura.PAYDEFREF = fatura.CLCARD.PAYMENTREF;
                    var payTrans = new LG_FFF_PP_PAYTRANS();
                    payTrans.CARDREF = fatura.CLCARD.LOGICALREF;
                    payTrans.MODULENR = MODULENR.BORC_ALACAK;
                    payTrans.TRCODE = (short)fatura.TRCODE;
                    payTrans.PAYNO = 1;
                    payTrans.TRCURR = fatura.TRCURR;
                    payTrans.TRRATE = fatura.TRRATE;
                    // TRNET is copied only when a transaction rate exists; with a rate of 0 it is
                    // 0.
                    payTrans.TRNET = payTrans.TRRATE == 0 ? 0 : fatura.TRNET;
                    payTrans.TOTAL = fatura.NETTOTAL;
                    payTrans.PROCDATE = fatura.DATE_;
                    payTrans.DATE_ = fatura.DATE_;
                    payTrans.PAYMENTTYPE = fatura.CLCARD.PAYPLAN.PAYLINES[0].PAYMENTTYPE;
                    // The due date is shifted by days, then months, then years from the plan line.
                    // For example, 15.03 with DAY_ "20" and MOUNTH "1" becomes 04.04 and then
                    // 04.05. Non-numeric text makes int.Parse throw.
                    if (!string.IsNullOrWhiteSpace(fatura.CLCARD.PAYPLAN.PAYLINES[0].DAY_)) payTrans.DATE_ = payTrans.DATE_.AddDays(int.Parse(fatura.CLCARD.PAYPLAN.PAYLINES[0].DAY_));
                    if (!string.IsNullOrWhiteSpace(fatura.CLCARD.PAYPLAN.PAYLINES[0].MOUNTH)) payTrans.DATE_ = payTrans.DATE_.AddMonths(int.Parse(fatura.CLCARD.PAYPLAN.PAYLINES[0].MOUNTH));
                    if (!string.IsNullOrWhiteSpace(fatura.CLCARD.PAYPLAN.PAYLINES[0].YEAR_)) payTrans.DATE_ = payTrans.DATE_.AddYears(int.Parse(fatura.CLCARD.PAYPLAN.PAYLINES[0].YEAR_));
                    payTrans.DISCDUEDATE = payTrans.PROCDATE;
                    fatura.PAYTRANS = new List<LG_FFF_PP_PAYTRANS>() { payTrans };
                }
            }
            _faturaTarihiDegistirildiMi = true;
            Program.Logger.Log("Fatura tarihleri '" + date.ToString("dd.MM.yyyy HH:mm") + "' olarak değiştirildi");
            gvFaturalar.RefreshData();
        }

        /// <summary>
        /// Picks a starting number for each category: the LASTASGND of the LDOCNUM record when the
        /// settings give a reference above 0, otherwise the FICHENO of the last added invoice of
        /// that kind, otherwise "0000000001". The category numbering methods then run, followed by
        /// the stock fiches.
        /// </summary>
        private void YeniFisNumarasiTanimla()
        {
            var service = new SettingsService();
            bool hasSettings = service.HasSettings;
            var settings = service.Read();

            #region Numaraları başlat

            int efaturaLDOCNUMReferansi = settings.FicheNumbers.EFatura;
            int earsivLDOCNUMReferansi = settings.FicheNumbers.EArsiv;
            int earsivInternetLDOCNUMReferansi = settings.FicheNumbers.EArsivInternet;
            var kagitFaturaLDOCNUMReferanslari = new Dictionary<INVOICE_TRCODE, int>();
            var kagitFaturaNumaralari = new Dictionary<INVOICE_TRCODE, string>();
            // Distinct TRCODE values of the paper invoices; each type gets its own starting
            // number.
            var invoiceTypes = _kagitFaturalar.GroupBy(x => x.TRCODE).Select(x => x.Key).ToList();

            if (hasSettings)
            {
                efaturaLDOCNUMReferansi = settings.FicheNumbers.EFatura;
                earsivLDOCNUMReferansi = settings.FicheNumbers.EArsiv;
                earsivInternetLDOCNUMReferansi = settings.FicheNumbers.EArsivInternet;

                foreach (var ficheTypeValue in invoiceTypes)
                {
                    var ficheTypeName = ficheTypeValue.ToString();
                    // Reflection requires FicheNumbers to have an int property named exactly like
                    // the enum member's ToString(). GetProperty returns null for a missing name,
                    // and the chained GetValue call then throws.
                    var referans = (int)settings.FicheNumbers.GetType().GetProperty(ficheTypeName).GetValue(settings.FicheNumbers);
                    kagitFaturaLDOCNUMReferanslari.Add(ficheTypeValue, referans);
                }
            }

            // A type without a template reference above 0 starts from the FICHENO of its last
            // added paper invoice, or "0000000001" when there is none.
            invoiceTypes.ForEach(x => { if (kagitFaturaLDOCNUMReferanslari.ContainsKey(x) && kagitFaturaLDOCNUMReferanslari[x] > 0) kagitFaturaNumaralari.Add(x, Program.LogoContext.LDOCNUM.ReferansIleBul(kagitFaturaLDOCNUMReferanslari[x]).LASTASGND); else kagitFaturaNumaralari.Add(x, Program.PeriodContext.INVOICE.SonEklenenKagitFaturayiAl(x)?.FICHENO ?? "0000000001"); });
            LG_FFF_PP_INVOICE efaturaSon = Program.PeriodContext.INVOICE.SonEklenenEFaturayiAl();
            LG_FFF_PP_INVOICE earsivSon = Program.PeriodContext.INVOICE.SonEklenenEArsiviAl();
            LG_FFF_PP_INVOICE earsivInternetSon = Program.PeriodContext.INVOICE.SonEklenenEArsivInternetiAl();
            string efaturaNumarasi = efaturaSon?.FICHENO ?? "0000000001";
            string earsivNumarasi = earsivSon?.FICHENO ?? "0000000001";
            string earsivInternetNumarasi = earsivInternetSon?.FICHENO ?? "0000000001";
            // For the e-documents, the template's LASTASGND replaces the last-invoice number only
            // when the LDOCNUM lookup finds a record; otherwise the value from above stays.
            if (hasSettings)
            {
                if (settings.FicheNumbers.EFatura > 0)
                {
                    efaturaNumarasi = Program.LogoContext.LDOCNUM.ReferansIleBul(settings.FicheNumbers.EFatura)?.LASTASGND ?? efaturaNumarasi;
                }
                if (settings.FicheNumbers.EArsiv > 0)
                {
                    earsivNumarasi = Program.LogoContext.LDOCNUM.ReferansIleBul(settings.FicheNumbers.EArsiv)?.LASTASGND ?? earsivNumarasi;
                }
                if (settings.FicheNumbers.EArsivInternet > 0)
                {
                    earsivInternetNumarasi = Program.LogoContext.LDOCNUM.ReferansIleBul(settings.FicheNumbers.EArsivInternet)?.LASTASGND ?? earsivInternetNumarasi;
                }
            }
            #endregion Numaraları başlat

            KagitFaturaNumarala(kagitFaturaNumaralari);
            EFaturaNumarala(efaturaNumarasi);
            EArsivNumarala(earsivNumarasi);
            EArsivInternetNumarala(earsivInternetNumarasi);

            // INVNO is copied after numbering so each stock fiche carries its invoice's new
            // FICHENO; done earlier, it would copy the old numbers.
            _faturalar.ForEach(x => { if (x.STFICHE != null) { x.STFICHE.INVNO = x.FICHENO; } });

            #region Stok fişleri numaraları

            var stokFisiNumaralari = new Dictionary<STFICHE_TRCODE, string>();
            var stokFisiLDOCNUMReferanslari = new Dictionary<STFICHE_TRCODE, int>();

            // Stock fiches follow the same per-type scheme, keyed by STFICHE TRCODE and numbered
            // through KullanilabilirIrsaliyeNumarasiUret.
            var stokFisleri = _faturalar.Where(x => x.STFICHE != null).Select(x => x.STFICHE).ToList();
            var ficheTypeValues = stokFisleri.GroupBy(x => x.TRCODE).Select(x => x.Key).ToList();

            if (service.HasSettings)
            {
                foreach (var ficheTypeValue in ficheTypeValues)
                {
                    var ficheTypeName = ficheTypeValue.ToString();
                    var referans = (int)settings.FicheNumbers.GetType().GetProperty(ficheTypeName).GetValue(settings.FicheNumbers);
                    stokFisiLDOCNUMReferanslari.Add(ficheTypeValue, referans);
                }
            }

            ficheTypeValues.ForEach(x => { if (stokFisiLDOCNUMReferanslari.ContainsKey(x) && stokFisiLDOCNUMReferanslari[x] > 0) stokFisiNumaralari.Add(x, Program.LogoContext.LDOCNUM.ReferansIleBul(stokFisiLDOCNUMReferanslari[x]).LASTASGND); else stokFisiNumaralari.Add(x, Program.PeriodContext.STFICHE.SonEklenenStokFisiniAl(x)?.FICHENO ?? "0000000001"); });

            StokFisiNumarala(stokFisleri, stokFisiNumaralari);

            #endregion Stok fişleri numaraları
        }

        /// <summary>
        /// One sequence for all paper invoices, whatever their TRCODE, used by the manual number
        /// change. Each invoice gets the number KullanilabilirFaturaNumarasiUret returns for the
        /// current start, and the next start is IncrementText of that number.
        /// </summary>
        private void KagitFaturaNumarala(string baslangicNo)
        {
            foreach (var fatura in _kagitFaturalar)
            {
                fatura.FICHENO = Program.PeriodContext.INVOICE.KullanilabilirFaturaNumarasiUret(baslangicNo, fatura.TRCODE);
                baslangicNo = _textHelper.IncrementText(fatura.FICHENO);
            }
        }

        /// <summary>
        /// The dictionary is updated in place, so two invoices of one type continue one sequence
        /// while every other type keeps its own. Every TRCODE in _kagitFaturalar must be a key or
        /// the indexer throws; YeniFisNumarasiTanimla adds one key per distinct type.
        /// </summary>
        private void KagitFaturaNumarala(Dictionary<INVOICE_TRCODE, string> numaralar)
        {
            foreach (var fatura in _kagitFaturalar)
            {
                string baslangicNo = numaralar[fatura.TRCODE];
                fatura.FICHENO = Program.PeriodContext.INVOICE.KullanilabilirFaturaNumarasiUret(baslangicNo, fatura.TRCODE);
                numaralar[fatura.TRCODE] = _textHelper.IncrementText(fatura.FICHENO);
            }
        }

        /// <summary>
        /// Numbers every invoice in _efaturalar, whatever its EINVOICE value, through the overload
        /// that takes no TRCODE.
        /// </summary>
        private void EFaturaNumarala(string baslangicNo)
        {
            foreach (var fatura in _efaturalar)
            {
                fatura.FICHENO = Program.PeriodContext.INVOICE.KullanilabilirFaturaNumarasiUret(baslangicNo);
                baslangicNo = _textHelper.IncrementText(fatura.FICHENO);
            }
        }

        /// <summary>
        /// Only EARCHIVE invoices of _earsivler take part here.
        /// </summary>
        private void EArsivNumarala(string baslangicNo)
        {
            foreach (var fatura in _earsivler.Where(x => x.EINVOICE == INVOICE_EINVOICE.EARCHIVE))
            {
                fatura.FICHENO = Program.PeriodContext.INVOICE.KullanilabilirFaturaNumarasiUret(baslangicNo);
                baslangicNo = _textHelper.IncrementText(fatura.FICHENO);
            }
        }

        /// <summary>
        /// Only EINVOICE_IMPORT_OUTGOING_PURCHASE invoices of _earsivler take part here.
        /// </summary>
        private void EArsivInternetNumarala(string baslangicNo)
        {
            foreach (var fatura in _earsivler.Where(x => x.EINVOICE == INVOICE_EINVOICE.EINVOICE_IMPORT_OUTGOING_PURCHASE))
            {
                fatura.FICHENO = Program.PeriodContext.INVOICE.KullanilabilirFaturaNumarasiUret(baslangicNo);
                baslangicNo = _textHelper.IncrementText(fatura.FICHENO);
            }
        }

        /// <summary>
        /// Same pattern as the per-type paper numbering; every fiche TRCODE must be a key in
        /// numaralar.
        /// </summary>
        private void StokFisiNumarala(List<LG_FFF_PP_STFICHE> fisler, Dictionary<STFICHE_TRCODE, string> numaralar)
        {
            foreach (var fis in fisler)
            {
                string baslangicNo = numaralar[fis.TRCODE];
                fis.FICHENO = Program.PeriodContext.STFICHE.KullanilabilirIrsaliyeNumarasiUret(baslangicNo, fis.TRCODE);
                numaralar[fis.TRCODE] = _textHelper.IncrementText(fis.FICHENO);
            }
        }

        /// <summary>
        /// Every required number is checked before any renumbering, so one blank input cancels
        /// without changing anything. The e-archive input reaches only EARCHIVE invoices through
        /// EArsivNumarala's filter, and paper invoices share the single KagitFaturaNumarala(string)
        /// sequence.
        /// </summary>
        private void btnFaturaNumarasiDegistir_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            if (_faturalar.Count == 0)
            {
                this.ShowWarning("Fatura bulunamadı");
                return;
            }
            var frm = new FicheNumbersInputForm();
            frm.ShowDialog();
            if (frm.DialogResult == DialogResult.OK)
            {
                if (_efaturalar.Count > 0 && string.IsNullOrWhiteSpace(frm.FaturaNumarasiEFatura))
                {
                    this.ShowError("E-fatura numerası girmediğiniz için işlem iptal edildi.");
                    return;
                }
                if (_earsivler.Count > 0 && string.IsNullOrWhiteSpace(frm.FaturaNumarasiEArsiv))
                {
                    this.ShowError("E-arşiv numerası girmediğiniz için işlem iptal edildi.");
                    return;
                }
                if (_kagitFaturalar.Count > 0 && string.IsNullOrWhiteSpace(frm.FaturaNumarasiKagit))
                {
                    this.ShowError("Kağıt fatura numerası girmediğiniz için işlem iptal edildi.");
                    return;
                }
                if (_efaturalar.Count > 0) EFaturaNumarala(frm.FaturaNumarasiEFatura);
                if (_earsivler.Count > 0) EArsivNumarala(frm.FaturaNumarasiEArsiv);
                if (_kagitFaturalar.Count > 0) KagitFaturaNumarala(frm.FaturaNumarasiKagit);
                gvFaturalar.RefreshData();
            }
        }

        /// <summary>
        /// Gives the invoice, each line, the stock fiche and the client line new GUIDs, so the
        /// copies do not carry the GUIDs of the source records.
        /// </summary>
        private void YeniGUIDTanimla()
        {
            foreach (var fatura in _faturalar)
            {
                fatura.GUID = YeniGUIDUret();
                if (fatura.STLINES != null) fatura.STLINES.ForEach(x => x.GUID = YeniGUIDUret());
                if (fatura.STFICHE != null) fatura.STFICHE.GUID = YeniGUIDUret();
                if (fatura.CLFLINE != null) fatura.CLFLINE.GUID = YeniGUIDUret();
            }
        }

        /// <summary>
        /// The one-millisecond sleep runs before every GUID, so an invoice with 50 lines adds at
        /// least about 53 ms.
        /// </summary>
        private string YeniGUIDUret()
        {
            System.Threading.Thread.Sleep(1);
            return Guid.NewGuid().ToString().ToUpper();
        }

        /// <summary>
        /// Clears ESTATUS and sets the e-invoice and e-archive details to WAITING, so the copies
        /// start as not yet sent.
        /// </summary>
        private void EFaturaStatuleriniTanimla()
        {
            foreach (var fatura in _faturalar)
            {
                fatura.ESTATUS = 0;
                if (fatura.EINVOICEDET != null)
                {
                    fatura.EINVOICEDET.ESTATUS = EINVOICESTATUS.WAITING;
                }
                if (fatura.EARCHIVEDET != null)
                {
                    fatura.EARCHIVEDET.EARCHIVESTATUS = EARCHIVESTATUS.WAITING;
                }
            }
        }

        /// <summary>
        /// Applies the date currently in the editor to every prepared invoice again, which also
        /// rebuilds the payment transactions.
        /// </summary>
        private void btnFaturaTarihiniDegistir_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            if (!this.AskQuestion("Fatura tarihleri değiştirilsin mi?")) return;
            FaturaTarihleriniDegistir();
        }

        /// <summary>
        /// The same text goes to every invoice. GetSplittedText(4, 50) must return at least four
        /// parts, because parts[0] to parts[3] are read.
        /// </summary>
        private void btnFaturaAciklamasiGir_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var aciklamaForm = new InputInvoiceInfoForm();
            aciklamaForm.ShowDialog();
            if (aciklamaForm.DialogResult == DialogResult.OK)
            {
                var parts = aciklamaForm.GetSplittedText(4, 50);
                _faturalar.ForEach(x =>
                {
                    x.GENEXP1 = parts[0];
                    x.GENEXP2 = parts[1];
                    x.GENEXP3 = parts[2];
                    x.GENEXP4 = parts[3];
                });
                gvFaturalar.RefreshData();
            }
        }

        private void btnLogoyaAktar_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            if (_faturalar.Count == 0)
            {
                this.ShowWarning("Fatura bulunamadı");
                return;
            }

            var settingsService = new SettingsService();
            bool hasSettings = settingsService.HasSettings;
            // After the dialog the settings are checked again. The user can still continue without
            // them, and both templates then stay null for every invoice.
            if (!hasSettings && this.AskQuestion("Fiş numara şablon ayarları kaydedilmedi. Şimdi kaydetmek ister misiniz?"))
            {
                var frm = new SettingsForm();
                frm.ShowDialog();
            }
            hasSettings = settingsService.HasSettings;
            if (!hasSettings && !this.AskQuestion("Fiş numara şablon ayarları kaydedilmedi. Yine de faturaları kopyalamak istiyor musunuz?"))
            {
                return;
            }
            Settings settings = settingsService.Read();

            if (!this.AskQuestion(string.Format("{0} adet fatura kopyalanacaktır. Devam etmek istiyor musunuz?", _faturalar.Count))) return;
            if (!_faturaTarihiDegistirildiMi)
            {
                if (!this.AskQuestion("Faturaların tarihini değiştirmediniz!" + Environment.NewLine + "Devam etmek istiyor musunuz?")) return;
                Program.Logger.Log("Fatura tarihi 'değiştirmeden' kopyalama işlemi onaylandı");
            }
            Program.Logger.Log(_faturalar.Count + " adet fatura kopyalanıyor");

            _errors.Clear();
            // Saved in FICHENO string order, so zero-padded numbers sort numerically, e.g.
            // "0000000009" before "0000000010"; i is the position in this order and appears in the
            // logs.
            var faturalar = _faturalar.OrderBy(x => x.FICHENO).ToArray();
            for (int i = 0; i < faturalar.Length; i++)
            {
                lblInfo.Caption = string.Format("{0}/{1} kopyalanıyor", i + 1, faturalar.Length);
                Application.DoEvents();

                var fatura = faturalar[i];
                // Each invoice has its own try, so a failure is logged and collected and the loop
                // goes on; invoices saved before it stay saved.
                try
                {
                    int? fisNumaraSablonu = null;
                    int? irsaliyeNumaraSablonu = null;
                    if (hasSettings)
                    {
                        // An EINVOICE value outside these four cases leaves the invoice template
                        // null.
                        switch (fatura.EINVOICE)
                        {
                            case INVOICE_EINVOICE.NONE:
                                fisNumaraSablonu = settings.FicheNumbers.FaturaTuruIleBul(fatura.TRCODE);
                                break;
                            case INVOICE_EINVOICE.EINVOICE:
                                fisNumaraSablonu = settings.FicheNumbers.EFatura;
                                break;
                            case INVOICE_EINVOICE.EARCHIVE:
                                fisNumaraSablonu = settings.FicheNumbers.EArsiv;
                                break;
                            case INVOICE_EINVOICE.EINVOICE_IMPORT_OUTGOING_PURCHASE:
                                fisNumaraSablonu = settings.FicheNumbers.EArsivInternet;
                                break;
                        }
                        // The waybill template is looked up by the stock fiche type.
                        if (fatura.STFICHE != null) irsaliyeNumaraSablonu = settings.FicheNumbers.StokFisiTuruIleBul(fatura.STFICHE.TRCODE);
                    }

                    Program.PeriodServiceContext.Invoice.Ekle(fatura, fisNumaraSablonu, irsaliyeNumaraSablonu);
                    Program.Logger.Log(string.Format("[{0}]: [{1}] '{2}' numaralı fatura kaydedildi", i + 1, fatura.LOGICALREF, fatura.FICHENO));
                }
                catch (Exception ex)
                {
                    Program.Logger.Log(string.Format("[{0}]: [{1}] '{2}' numaralı fatura kaydedilemedi! Hata: {3}", i + 1, fatura.LOGICALREF, fatura.FICHENO, ex.Message));
                    _errors.Add(string.Format("[{0}]: [{1}] '{2}' numaralı fatura kaydedilemedi! Hata: {3}", i + 1, fatura.LOGICALREF, fatura.FICHENO, ex.Message));
                }
            }

            // The count compares failures with all prepared invoices, e.g. "2/10". The errors open
            // in a non-modal ErrorForm.
            if (_errors.Count > 0)
            {
                Program.Logger.Log(string.Format("{0}/{1} adet fatura kaydedilemedi", _errors.Count, _faturalar.Count));
                this.ShowError(string.Format("{0}/{1} adet fatura kaydedilemedi", _errors.Count, _faturalar.Count));
                var errorForm = new ErrorForm();
                errorForm.SetErrorsText(string.Join(Environment.NewLine, _errors));
                errorForm.Show();
            }
            else
            {
                Program.Logger.Log("Fatura kopyalama işlem tamamlandı");
                this.ShowInfo("İşlem tamamlandı");
            }
            lblInfo.Caption = "İşlem tamamlandı";
        }

        /// <summary>
        /// Draws a 1-based row number, right-aligned, in the 40-pixel indicator set in the
        /// designer; ImageIndex -1 removes the indicator icon. Rows with negative handles keep the
        /// default drawing.
        /// </summary>
        private void gvFaturalar_CustomDrawRowIndicator(object sender, DevExpress.XtraGrid.Views.Grid.RowIndicatorCustomDrawEventArgs e)
        {
            if (e.Info.IsRowIndicator && e.RowHandle >= 0)
            {
                e.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
                e.Info.DisplayText = (e.RowHandle + 1).ToString();
                e.Info.ImageIndex = -1;
            }
        }
    }
}
