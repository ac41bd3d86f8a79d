/*
 * Lists invoices from the period database in a grid, lets the user turn selected paper invoices
 * into e-archive or e-invoice records, assign new GUIDs and renumber them, and then writes the
 * changed invoices and their detail rows back through Program.PeriodContext. The list button fills
 * the grid with in-memory invoice objects that already carry their card and one detail record. The
 * status and GUID buttons change only those objects and refresh the grid, and nothing reaches the
 * database until the transfer button runs FaturaGuncelle for each selected invoice.
 * FaturayaIslemYapilabilirMi is the shared rule that the selection handler, the row colouring and
 * so every action use to decide which invoices may be touched. The constructor hides ribbon items
 * the licence does not cover, and the Shown handler may then open a default module.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Extensions;
using DevExpress.XtraBars.Ribbon;
using Logo.Core.Extensions;
using Logo.Core.Text;
using Logo.Models;
using Logo.Models.Filter;
using E_DONUSUM.Data;
using E_DONUSUM.Models;
using E_DONUSUM.Utils;
using DevExpress.XtraBars;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.Data;

namespace E_DONUSUM.Forms
{
    public partial class MainForm : RibbonForm
    {
        /// <summary>
        /// Pause in milliseconds after each new GUID in btnYeniGUIDUret_ItemClick, taken on the UI
        /// thread; with 20 selected invoices the loop sleeps 20 × 50 = 1000 ms in total.
        /// </summary>
        private const int GENERATE_GUID_WAIT_TIME = 50;

        /// <summary>
        /// Row text colours set by gridViewFaturalar_RowStyle: green for a paper invoice that may
        /// be converted, blue for an electronic invoice that FaturayaIslemYapilabilirMi still
        /// accepts, and purple with the bold font for any row it refuses.
        /// </summary>
        private static readonly Color ROW_TEXT_COLOR_EDITABLE = Color.DarkGreen;
        private static readonly Color ROW_TEXT_COLOR_EDITABLE_ONLYGUID = Color.DarkBlue;
        private static readonly Color ROW_TEXT_COLOR_NOT_EDITABLE = Color.Purple;
        /// <summary>The bold font of rows that may not be edited, made once at the first such row.</summary>
        private Font _boldFont;

        /// <summary>
        /// Fiche series settings read by FaturaGuncelle; this starts as an empty instance and is
        /// replaced from SettingsService at each transfer, so its counters only reflect saved
        /// settings after btnLogoyaAktar_ItemClick has run.
        /// </summary>
        private Settings _setting = new Settings();

        /// <summary>
        /// Status-column editors that gridViewFaturalar_CustomRowCellEdit swaps in per row; the
        /// paper one gets no items, while the other two list the enum values that
        /// CustomUnboundColumnData puts into that column.
        /// </summary>
        private readonly RepositoryItemImageComboBox _repositoryItemImageComboBoxKagitFaturaStatusu;
        private readonly RepositoryItemImageComboBox _repositoryItemImageComboBoxEFaturaStatusu;
        private readonly RepositoryItemImageComboBox _repositoryItemImageComboBoxEArsivStatusu;

        public MainForm()
        {
            // Must run first, since every following line writes to items the designer creates.
            InitializeComponent();

            Program.Logger.Log($"Program başlatıldı. Firma Numarası: {Program.CAPIFIRM.NR}. Dönem Numarası: {Program.CAPIPERIOD.NR}.");

            Text = Constants.FormTitle;
            
            // The status bar labels take the text of the firm and period objects, so their look
            // depends on how those types turn into strings.
            lblFirm.Caption = "Firma: " + Program.CAPIFIRM;
            lblPeriod.Caption = "Dönem: " + Program.CAPIPERIOD;
            lblDatabase.Caption = Program.Database;

            _repositoryItemImageComboBoxKagitFaturaStatusu = new RepositoryItemImageComboBox();

            _repositoryItemImageComboBoxEFaturaStatusu = new RepositoryItemImageComboBox();
            // Filled from the same enum types that the unbound status column returns, so a cell
            // value matches one of these items.
            _repositoryItemImageComboBoxEFaturaStatusu.AddEnum<EINVOICESTATUS>();

            _repositoryItemImageComboBoxEArsivStatusu = new RepositoryItemImageComboBox();
            _repositoryItemImageComboBoxEArsivStatusu.AddEnum<EARCHIVESTATUS>();

            // Runs last so that the visibility it sets is final before MainForm_Shown checks it
            // for the default module.
            LisansModulAyarla();
        }

        /// <summary>
        /// Shows or hides ribbon content by licence: the general page and the invoice grid need the
        /// main package, and each module button needs its own module. A group is hidden when all of
        /// its buttons are hidden, and the module page is hidden when all of its groups are. For
        /// example, with only invoice copying licensed the transfer group is hidden, the module
        /// group stays, so the page stays visible.
        /// </summary>
        private void LisansModulAyarla()
        {
            ribbonPageGenel.Visible = Lisans.LisansVarMi(Lisans.Modul.AnaPaket);
            gridControlFaturalar.Visible = Lisans.LisansVarMi(Lisans.Modul.AnaPaket);
            btnModulFaturaKopyala.Visibility = Lisans.LisansVarMi(Lisans.Modul.FaturaKopyalama) ? BarItemVisibility.Always : BarItemVisibility.Never;

            btnModulSunsetAktarim.Visibility = Lisans.LisansVarMi(Lisans.Modul.SunsetIrsaliyeAktarim) ? BarItemVisibility.Always : BarItemVisibility.Never;
            btnModulBelrevelAktarim.Visibility = Lisans.LisansVarMi(Lisans.Modul.BelrevelIrsaliyeAktarim) ? BarItemVisibility.Always : BarItemVisibility.Never;
            btnModulDeltaAktarim.Visibility = Lisans.LisansVarMi(Lisans.Modul.DeltaIrsaliyeAktarim) ? BarItemVisibility.Always : BarItemVisibility.Never;

            // The cast holds because the designer puts only BarButtonItem links into these groups;
            // any other link type added there would make Cast throw InvalidCastException.
            if (ribbonPageGroupModuller.ItemLinks.Cast<BarButtonItemLink>().All(x => x.Item.Visibility == BarItemVisibility.Never))
                ribbonPageGroupModuller.Visible = false;

            if (ribbonPageGroupAktarim.ItemLinks.Cast<BarButtonItemLink>().All(x => x.Item.Visibility == BarItemVisibility.Never))
                ribbonPageGroupAktarim.Visible = false;

            // Must follow the two group checks above, because it reads the Visible flags they set.
            if (ribbonPageModuller.Groups.All(x => !x.Visible))
                ribbonPageModuller.Visible = false;
        }

        /// <summary>
        /// Maximizes the window, then opens the module saved as default, but only when its button
        /// is visible, so a default module without a licence is skipped. The click handlers are
        /// called with null event args, which works because none of them reads e.
        /// </summary>
        private void MainForm_Shown(object sender, EventArgs e)
        {
            WindowState = FormWindowState.Maximized;

            switch (new SettingsService().VarsayilanModul)
            {
                case Modul.FaturaKopyalama when btnModulFaturaKopyala.Visibility == BarItemVisibility.Always:
                    btnModulFaturaKopyala_ItemClick(sender, null);
                    break;
                case Modul.SunsetAktarim when btnModulSunsetAktarim.Visibility == BarItemVisibility.Always:
                    btnModulSunsetAktarim_ItemClick(sender, null);
                    break;
                case Modul.BelrevelAktarim when btnModulBelrevelAktarim.Visibility == BarItemVisibility.Always:
                    btnModulBelrevelAktarim_ItemClick(sender, null);
                    break;
                case Modul.DeltaAktarim when btnModulDeltaAktarim.Visibility == BarItemVisibility.Always:
                    btnModulDeltaAktarim_ItemClick(sender, null);
                    break;
            }
        }

        /// <summary>
        /// Turns the grid's selected row handles into the bound invoice objects, in the order
        /// GetSelectedRows gives; the same objects stay in the DataSource list, so edits made to
        /// them show up after RefreshData. The result is an empty list when nothing is selected.
        /// </summary>
        private List<LG_FFF_PP_INVOICE> SeciliFaturalariAl()
        {
            int[] rowIndexes = gridViewFaturalar.GetSelectedRows();
            List<LG_FFF_PP_INVOICE> faturalar = new List<LG_FFF_PP_INVOICE>();

            foreach (int index in rowIndexes)
            {
                LG_FFF_PP_INVOICE fatura = (LG_FFF_PP_INVOICE) gridViewFaturalar.GetRow(index);
                faturalar.Add(fatura);
            }

            return faturalar;
        }
        
        /// <summary>
        /// Opens the filter dialog with sales invoice types ticked and, on OK, loads matching
        /// invoices, sorted by EINVOICE then DATE_. Each one is sorted into one of three lists:
        /// cancelled, without a card, or shown. Application.DoEvents lets the progress label
        /// repaint while the loop runs on the UI thread. For example, 10 results with 2 cancelled
        /// and 1 having CLIENTREF 0 give 7 grid rows and two warnings.
        /// </summary>
        private void btnFaturalariListele_ItemClick(object sender, ItemClickEventArgs e)
        {
            InvoiceFilterForm frm = new InvoiceFilterForm();
            frm.SatisFaturaTurleriniIsaretle();
            frm.ShowDialog();

            if (frm.DialogResult == DialogResult.OK)
            {
                InvoiceFilterModel filter = frm.FilterModel;

                List<LG_FFF_PP_INVOICE> sonuc = Program.PeriodContext.INVOICE.FiltreIleBul(filter);
                sonuc = sonuc.OrderBy(x => x.EINVOICE).ThenBy(x => x.DATE_).ToList();
                
                List<LG_FFF_PP_INVOICE> faturalar = new List<LG_FFF_PP_INVOICE>();
                List<LG_FFF_PP_INVOICE> carisizFaturalar = new List<LG_FFF_PP_INVOICE>();
                List<LG_FFF_PP_INVOICE> iptalFaturalari = new List<LG_FFF_PP_INVOICE>();
                int index = 0;

                foreach (var item in sonuc)
                {
                    index++;
                    lblInfo.Caption = $"Yükleniyor: {index}/{sonuc.Count}";
                    Application.DoEvents();

                    // Cancelled invoices are dropped before any card lookup, so they never reach
                    // the grid or the later actions.
                    if (item.CANCELLED == 1)
                    {
                        iptalFaturalari.Add(item);
                        Program.Logger.Log($"'{item.FICHENO}' numaralı fatura iptal edildiği için listeye alınmadı");
                        continue;
                    }

                    // A CLIENTREF of 0 or less means no card to look up; a positive reference
                    // whose lookup returns null also ends up among the invoices without a card.
                    if (item.CLIENTREF > 0)
                    {
                        item.CLCARD = Program.FirmContext.CLCARD.ReferansIleBul(item.CLIENTREF);

                        // Only one detail is loaded per invoice, chosen by the card's taxpayer
                        // status: the e-archive detail for a non-taxpayer and the e-invoice detail
                        // for a taxpayer. The status buttons and FaturaGuncelle read the same one,
                        // and the status buttons create it when it is still null.
                        if (item.CLCARD != null && !item.CLCARD.EFaturaMukellefiMi())
                        {
                            item.EARCHIVEDET = Program.PeriodContext.EARCHIVEDET.FaturaReferansiIleBul(item.LOGICALREF);
                            faturalar.Add(item);
                        }
                        else if (item.CLCARD != null && item.CLCARD.EFaturaMukellefiMi())
                        {
                            item.EINVOICEDET = Program.PeriodContext.EINVOICEDET.FaturaReferansiIleBul(item.LOGICALREF);
                            faturalar.Add(item);
                        }
                        else if (item.CLCARD == null)
                        {
                            carisizFaturalar.Add(item);
                        }
                    }
                    else
                    {
                        carisizFaturalar.Add(item);
                    }
                }

                lblInfo.Caption = $"Listelenen fatura adedi: {faturalar.Count}";
                Application.DoEvents();

                // Replaces the whole data source, so objects edited on the previous list but not
                // yet transferred are no longer reachable from the grid.
                gridControlFaturalar.DataSource = faturalar;

                Application.DoEvents();

                if (iptalFaturalari.Count > 0)
                {
                    this.ShowWarning($"{iptalFaturalari.Count} adet iptal edilen fatura listelenmedi", "Dikkat");
                    Program.Logger.Log($"{iptalFaturalari.Count} adet iptal edilen fatura listelenmedi");
                }

                if (carisizFaturalar.Count > 0)
                {
                    this.ShowWarning($"{carisizFaturalar.Count} adet fatura carisi olmadığı için listelenmedi", "Dikkat");
                    Program.Logger.Log($"{carisizFaturalar.Count} adet fatura carisi olmadığı için listelenmedi");
                }

                this.ShowInfo($"{faturalar.Count} adet fatura listelendi", "Bilgi");
                Program.Logger.Log($"{faturalar.Count} adet fatura listelendi");
            }
        }

        /// <summary>
        /// Gives each selected invoice a new upper-case GUID after confirmation. The change is made
        /// only on the in-memory objects, and this handler writes nothing to the database.
        /// </summary>
        private void btnYeniGUIDUret_ItemClick(object sender, ItemClickEventArgs e)
        {
            List<LG_FFF_PP_INVOICE> faturalar = SeciliFaturalariAl();

            if (faturalar.Count == 0)
            {
                this.ShowWarning("GUID üretilecek faturaları seçmelisiniz", "Dikkat");
                return;
            }

            var onay = this.AskQuestion($"{faturalar.Count} adet faturanın GUID değeri yeniden üretilecektir.{Environment.NewLine}Devam etmek istiyor musunuz?", "Dikkat");

            if (onay)
            {
                int index = 0;
                foreach (var fatura in faturalar)
                {
                    index++;
                    lblInfo.Caption = $"Yeni GUID atanıyor: {index}/{faturalar.Count}";
                    Application.DoEvents();

                    var guid = Guid.NewGuid().ToString().ToUpper();

                    Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı faturanın GUID değeri '{fatura.GUID}' iken '{guid}' olarak yeniden üretildi");
                    fatura.GUID = guid;
                    // The wait runs once per invoice, so the total delay grows with the selection
                    // size.
                    Thread.Sleep(GENERATE_GUID_WAIT_TIME);
                }

                lblInfo.Caption = $"GUID atanan fatura adedi: {faturalar.Count}";
                Application.DoEvents();

                // Needed so the GUID column shows the new values, because the objects were changed
                // outside the grid.
                gridViewFaturalar.RefreshData();

                Program.Logger.Log($"{faturalar.Count} adet faturanın GUID değeri yeniden üretildi");
                this.ShowInfo($"{faturalar.Count} adet faturanın GUID değeri yeniden üretildi", "Bilgi");
            }
        }

        /// <summary>
        /// Converts selected paper invoices of non-taxpayer cards to e-archive. Example: 5
        /// selected, with 3 paper invoices of non-taxpayers, 1 paper invoice of a taxpayer and 1
        /// already electronic, gives 3 to process and 1 in filtrelenmeyenFaturalar. The prompt then
        /// names 5, 3 and the 1 other, and the taxpayer's paper invoice is counted only in the
        /// total.
        /// </summary>
        private void btnEArsivStatuGuncelle_ItemClick(object sender, ItemClickEventArgs e)
        {
            List<LG_FFF_PP_INVOICE> faturalar = SeciliFaturalariAl();

            if (faturalar.Count == 0)
            {
                this.ShowWarning("Fatura seçmelisiniz", "Dikkat");
                return;
            }

            List<LG_FFF_PP_INVOICE> filtrelenmisFaturalar = faturalar.Where(x => x.CLCARD != null && x.EINVOICE == INVOICE_EINVOICE.KagitFatura).ToList();
            List<LG_FFF_PP_INVOICE> filtrelenmeyenFaturalar = faturalar.Where(x => x.CLCARD != null && x.EINVOICE != INVOICE_EINVOICE.KagitFatura).ToList();

            List<LG_FFF_PP_INVOICE> eArsivKagitFaturalar = filtrelenmisFaturalar.Where(x => x.CLCARD != null && !x.CLCARD.EFaturaMukellefiMi()).ToList();
            if (eArsivKagitFaturalar.Count == 0)
            {
                this.ShowWarning("Seçili faturalar arasında herhangi bir e-arşiv mükellefine ait kağıt fatura bulunmamaktadır", "Dikkat");
                return;
            }

            // The question is skipped only when every selected invoice qualifies; a partial match
            // needs explicit consent.
            if (eArsivKagitFaturalar.Count != faturalar.Count)
            {
                string mesaj = $"Seçili {faturalar.Count} adet fatura içerisinde {eArsivKagitFaturalar.Count} adet kağıt fatura e-arşiv mükellefine aittir.";
                if (filtrelenmeyenFaturalar.Count > 0)
                    mesaj += Environment.NewLine + $"Diğer {filtrelenmeyenFaturalar.Count} adet fatura için fatura türünden dolayı statü güncelleme işlemi yapamazsınız!";
                mesaj += Environment.NewLine + $"{eArsivKagitFaturalar.Count} adet fatura için işlem yapmaya devam etmek istiyor musunuz?";

                var onay = this.AskQuestion(mesaj, "Dikkat");
                if (!onay)
                    return;
            }
            
            EArchiveParameterForm frm = new EArchiveParameterForm();
            frm.ShowDialog();

            if (frm.DialogResult == DialogResult.OK)
            {
                TextHelper textHelper = new TextHelper();

                // With renumbering on, the start number from the dialog is first passed through
                // KullanilabilirFaturaNumarasiUret. Each invoice whose FICHENO differs then gets
                // that number and the current date and time, and the number moves on through
                // TextHelper.IncrementText and KullanilabilirFaturaNumarasiUret again.
                bool mevcutFisNumaralarininArtmasiniIste = frm.FisNoAtansinMi();
                var fisNo = frm.FisBaslangicNoDegerAl();
                fisNo = Program.PeriodContext.INVOICE.KullanilabilirFaturaNumarasiUret(fisNo);

                int index = 0;
                foreach (var fatura in eArsivKagitFaturalar)
                {
                    index++;
                    lblInfo.Caption = $"İşlem yapılıyor: {index}/{eArsivKagitFaturalar.Count}";
                    Application.DoEvents();

                    if (mevcutFisNumaralarininArtmasiniIste)
                    {
                        // An invoice that already holds the current number keeps its date and
                        // time, but the number still advances below, so the next invoice gets the
                        // following one.
                        if (fatura.FICHENO != fisNo)
                        {
                            DateTime tarihSu = DateTime.Now;
                            int zamanSu = tarihSu.TimeOfDay.ToLogoInt32();

                            Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura için fiş numarası '{fatura.FICHENO}' iken '{fisNo}' olarak değiştirildi ve tarih {fatura.DATE_} - {fatura.TIME_} iken {tarihSu} - {zamanSu} olarak güncellendi");
                            fatura.FICHENO = fisNo;
                            fatura.DATE_ = tarihSu.Date;
                            fatura.TIME_ = zamanSu;
                        }

                        fisNo = textHelper.IncrementText(fisNo);
                        fisNo = Program.PeriodContext.INVOICE.KullanilabilirFaturaNumarasiUret(fisNo);
                    }

                    if (fatura.EINVOICE == INVOICE_EINVOICE.KagitFatura)
                    {
                        Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı faturanın türü 'Kağıt Fatura' iken 'E-Arşiv Fatura' olarak değiştirildi");
                    }

                    fatura.EINVOICE = INVOICE_EINVOICE.EArsiv;
                    fatura.PROFILEID = INVOICE_PROFILEID.EARSIVFATURA;

                    // A detail made here has not been stored yet; FaturaGuncelle inserts a detail
                    // whose LOGICALREF is 0 and updates any other. STFREF falls back to 0 when no
                    // stock fiche is found for the invoice.
                    if (fatura.EARCHIVEDET == null)
                    {
                        fatura.STFICHE = Program.PeriodContext.STFICHE.FaturaReferansiIleBul(fatura.LOGICALREF);
                        
                        fatura.EARCHIVEDET = new LG_FFF_PP_EARCHIVEDET();
                        fatura.EARCHIVEDET.INVOICEREF = fatura.LOGICALREF;
                        fatura.EARCHIVEDET.STFREF = fatura.STFICHE?.LOGICALREF ?? 0;
                        fatura.EARCHIVEDET.INTPAYMENTTYPE = EARCHIVEDET_INTPAYMENTTYPE.Nakit;
                    }

                    // The dialog's send mode and dispatch flag are applied to every processed
                    // invoice, on new and on loaded details alike.
                    fatura.EARCHIVEDET.SENDMOD = frm.GonderimSekliDegerAl();
                    fatura.EARCHIVEDET.INSTEADOFDESP = frm.IrsaliyeYerineGecerDegerAl();
                    Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura için Gönderim Şekli: {fatura.EARCHIVEDET.SENDMOD} ve İrsaliye Yerine Geçer: {fatura.EARCHIVEDET.INSTEADOFDESP} olarak ayarlandı");
                }

                lblInfo.Caption = $"Tamamlanan işlem adedi: {eArsivKagitFaturalar.Count}";
                Application.DoEvents();

                gridViewFaturalar.RefreshData();

                this.ShowInfo($"{eArsivKagitFaturalar.Count} adet fatura için işlem tamamlandı", "Bilgi");
                Program.Logger.Log($"{eArsivKagitFaturalar.Count} adet fatura için işlem tamamlandı");
            }
        }
        
        /// <summary>
        /// Does the same for paper invoices of e-invoice taxpayer cards. Here the profile comes
        /// from the dialog and is copied to both the invoice and its e-invoice detail, and the
        /// dispatch flag is stored on the invoice itself, which is where CustomUnboundColumnData
        /// reads it for taxpayers.
        /// </summary>
        private void btnEFaturaStatuGuncelle_ItemClick(object sender, ItemClickEventArgs e)
        {
            List<LG_FFF_PP_INVOICE> faturalar = SeciliFaturalariAl();
            
            if (faturalar.Count == 0)
            {
                this.ShowWarning("Fatura seçmelisiniz", "Dikkat");
                return;
            }

            List<LG_FFF_PP_INVOICE> filtrelenmisFaturalar = faturalar.Where(x => x.CLCARD != null && x.EINVOICE == INVOICE_EINVOICE.KagitFatura).ToList();
            List<LG_FFF_PP_INVOICE> filtrelenmeyenFaturalar = faturalar.Where(x => x.CLCARD != null && x.EINVOICE != INVOICE_EINVOICE.KagitFatura).ToList();

            List<LG_FFF_PP_INVOICE> eFaturaFaturalar = filtrelenmisFaturalar.Where(x => x.CLCARD != null && x.CLCARD.EFaturaMukellefiMi()).ToList();
            if (eFaturaFaturalar.Count == 0)
            {
                this.ShowWarning("Seçili faturalar arasında herhangi bir e-fatura mükellefine ait fatura bulunmamaktadır", "Dikkat");
                return;
            }

            if (eFaturaFaturalar.Count != faturalar.Count)
            {
                string mesaj = $"Seçili {faturalar.Count} adet fatura içerisinden {eFaturaFaturalar.Count} adet fatura e-fatura mükellefine aittir.";
                if (filtrelenmeyenFaturalar.Count > 0)
                    mesaj += Environment.NewLine + $"Diğer {filtrelenmeyenFaturalar.Count} adet fatura için fatura türünden dolayı statü güncelleme işlemi yapamazsınız!";
                mesaj += Environment.NewLine + $"{eFaturaFaturalar.Count} adet fatura için işlem yapmaya devam etmek istiyor musunuz?";

                var onay = this.AskQuestion(mesaj, "Dikkat");
                if (!onay)
                    return;
            }

            EInvoiceParameterForm frm = new EInvoiceParameterForm();
            frm.ShowDialog();

            if (frm.DialogResult == DialogResult.OK)
            {
                TextHelper textHelper = new TextHelper();

                bool mevcutFisNumaralarininArtmasiniIste = frm.FisNoAtansinMi();
                var fisNo = frm.FisBaslangicNoDegerAl();
                fisNo = Program.PeriodContext.INVOICE.KullanilabilirFaturaNumarasiUret(fisNo);

                int index = 0;
                foreach (var fatura in eFaturaFaturalar)
                {
                    index++;
                    lblInfo.Caption = $"İşlem yapılıyor: {index}/{eFaturaFaturalar.Count}";
                    Application.DoEvents();

                    if (mevcutFisNumaralarininArtmasiniIste)
                    {
                        if (fatura.FICHENO != fisNo)
                        {
                            DateTime tarihSu = DateTime.Now;
                            int zamanSu = tarihSu.TimeOfDay.ToLogoInt32();

                            Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı faturanın fiş numarası '{fisNo}' olarak değiştirildi ve tarih {fatura.DATE_} - {fatura.TIME_} iken {tarihSu} - {zamanSu} olarak güncellendi");
                            fatura.FICHENO = fisNo;

                            fatura.DATE_ = tarihSu.Date;
                            fatura.TIME_ = zamanSu;
                        }

                        fisNo = textHelper.IncrementText(fisNo);
                        fisNo = Program.PeriodContext.INVOICE.KullanilabilirFaturaNumarasiUret(fisNo);
                    }

                    // Same insert-or-update rule as the e-archive case: this new detail goes
                    // through the insert branch of FaturaGuncelle.
                    if (fatura.EINVOICEDET == null)
                    {
                        fatura.EINVOICEDET = new LG_FFF_PP_EINVOICEDET();
                        fatura.EINVOICEDET.INVOICEREF = fatura.LOGICALREF;
                        fatura.STFICHE = Program.PeriodContext.STFICHE.FaturaReferansiIleBul(fatura.LOGICALREF);
                        fatura.EINVOICEDET.STFREF = fatura.STFICHE?.LOGICALREF ?? 0;
                    }

                    fatura.EINVOICE = INVOICE_EINVOICE.EFatura;
                    fatura.PROFILEID = frm.FaturaTuruDegerAl();
                    fatura.INSTEADOFDESP = frm.IrsaliyeYerineGecerDegerAl();
                    fatura.EINVOICEDET.PROFILEID = fatura.PROFILEID;
                }

                lblInfo.Caption = $"Tamamlanan işlem adedi: {eFaturaFaturalar.Count}";
                Application.DoEvents();

                gridViewFaturalar.RefreshData();

                this.ShowInfo($"{eFaturaFaturalar.Count} adet fatura için işlem tamamlandı", "Bilgi");
                Program.Logger.Log($"{eFaturaFaturalar.Count} adet fatura için işlem tamamlandı");
            }
        }

        /// <summary>
        /// Writes the selected invoices to the database. It checks in order: a non-empty selection,
        /// then the saved settings, then no duplicate FICHENO in the whole list, then a valid
        /// electronic number on each non-paper selected invoice, then the user's confirmation. Each
        /// invoice is then handled alone, and error messages are collected instead of stopping the
        /// run.
        /// </summary>
        private void btnLogoyaAktar_ItemClick(object sender, ItemClickEventArgs e)
        {
            List<LG_FFF_PP_INVOICE> faturalar = SeciliFaturalariAl();
            if (faturalar.Count == 0)
            {
                this.ShowWarning("Fatura seçmelisiniz", "Dikkat");
                return;
            }

            SettingsService settigsService = new SettingsService();
            // Declining or closing the settings form does not stop the transfer; Read below is
            // called anyway and supplies whatever settings exist.
            if (!settigsService.HasSettings)
            {
                var onay = this.AskQuestion("Fiş şablon ayarları kaydedilmedi. Şimdi kaydetmek ister misiniz?", "Dikkat");
                if (onay)
                {
                    SettingsForm frm = new SettingsForm();
                    frm.ShowDialog();
                }
            }

            _setting = settigsService.Read();

            // This cast relies on the list handler having set a List as DataSource, which is so
            // whenever rows can be selected, because an empty selection returned above.
            List<LG_FFF_PP_INVOICE> tumFaturalar = (List<LG_FFF_PP_INVOICE>) gridControlFaturalar.DataSource;
            // Checks the full listed set, not just the selection: if two listed invoices share
            // 'A1', the transfer is refused even when neither is selected.
            if (tumFaturalar.GroupBy(x => x.FICHENO).Any(x => x.Count() > 1))
            {
                this.ShowError("Tüm liste içinde birden fazla aynı fiş numaralı fatura bulunmaktadır. İşlem yapılamaz.", "Hata");
                return;
            }

            // Paper invoices skip the number check; only the first invoice that fails is reported.
            var uygunsuzNumaraliFatura = faturalar.FirstOrDefault(x => x.EINVOICE != INVOICE_EINVOICE.KagitFatura && !Program.PeriodContext.INVOICE.EFaturaNumarasiKontrolEt(x.FICHENO));
            if (uygunsuzNumaraliFatura != null)
            {
                this.ShowError($"[{uygunsuzNumaraliFatura.LOGICALREF}] '{uygunsuzNumaraliFatura.FICHENO}' numaralı fatura e-fatura/e-arşiv için uygun fiş numarasına sahip değil", "Hata");
                return;
            }

            List<LG_FFF_PP_INVOICE> eFaturalar = faturalar.Where(x => x.CLCARD != null && x.CLCARD.EFaturaMukellefiMi()).ToList();
            List<LG_FFF_PP_INVOICE> eArsivler = faturalar.Where(x => x.CLCARD != null && !x.CLCARD.EFaturaMukellefiMi()).ToList();

            var onayAlindi = this.AskQuestion($"{eFaturalar.Count} adet e-fatura ve {eArsivler.Count} adet e-arşiv faturası seçili.{Environment.NewLine}Logo'ya aktarmak istediğinize emin misiniz?", "Dikkat");
            if (!onayAlindi)
                return;

            Program.Logger.Log($"Faturalar Logo'ya aktarılıyor... E-Fatura: {eFaturalar.Count}, E-Arşiv: {eArsivler.Count}");
            List<string> errorMessages = new List<string>();

            // Union also removes any object present in both lists. Paper invoices with a card are
            // not filtered out here; whether they pass depends on the detail checks in
            // FaturaGuncelle.
            List<LG_FFF_PP_INVOICE> aktarilanFaturalar = eArsivler.Union(eFaturalar).ToList();

            int index = 0;
            // Invoices are written in FICHENO order, not in grid order.
            foreach (LG_FFF_PP_INVOICE fatura in aktarilanFaturalar.OrderBy(x => x.FICHENO))
            {
                index++;
                lblInfo.Caption = $"Faturalar güncelleniyor: {index}/{aktarilanFaturalar.Count}";
                Application.DoEvents();

                // Each invoice is written on its own, so a failure is only recorded, and invoices
                // written before it stay written.
                try
                {
                    FaturaGuncelle(fatura);
                }
                catch (Exception ex)
                {
                    errorMessages.Add(ex.Message);
                }
            }

            lblInfo.Caption = "Güncelleme işlemi tamamlandı";
            Application.DoEvents();

            if (errorMessages.Count > 0)
            {
                InfoForm frm = new InfoForm();
                frm.SetInformation(string.Join(Environment.NewLine, errorMessages));
                frm.ShowDialog();
            }

            this.ShowInfo("İşlem tamamlandı", "Bilgi");
            Program.Logger.Log("İşlem tamamlandı");
        }

        /// <summary>
        /// Writes one invoice header with the fiche series counter picked by its EINVOICE value,
        /// where any other value, such as paper, leaves 0. It then inserts or updates the detail
        /// picked by the card's taxpayer status, not by EINVOICE. Each write must affect exactly
        /// one row, and any other outcome throws so the caller records it. The header update is not
        /// undone when the detail step then fails.
        /// </summary>
        private void FaturaGuncelle(LG_FFF_PP_INVOICE fatura)
        {
            Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı e-fatura güncelleniyor. Cari kart referansı: {fatura.CLIENTREF}.");

            int fisSerileriSayac = 0;
            switch (fatura.EINVOICE)
            {
                case INVOICE_EINVOICE.EFatura:
                    fisSerileriSayac = _setting.FicheNumbers.EFatura;
                    break;
                case INVOICE_EINVOICE.EArsiv:
                    fisSerileriSayac = _setting.FicheNumbers.EArsiv;
                    break;
                case INVOICE_EINVOICE.EArsivInternet:
                    fisSerileriSayac = _setting.FicheNumbers.EArsivInternet;
                    break;
            }

            // Example: 1 affected row logs success; 0 means no matching row and 2 means the update
            // hit more than one row, and both throw.
            var etkilenenSatirSayisi = Program.PeriodContext.INVOICE.Guncelle(fatura, fisSerileriSayac);
            if (etkilenenSatirSayisi == 0)
            {
                Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura güncellenemedi.");
                throw new Exception($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura güncellenemedi.");
            }

            if (etkilenenSatirSayisi == 1)
            {
                Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura güncellendi.");
            }
            else if (etkilenenSatirSayisi > 1)
            {
                Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura için birden fazla etkilenen satır oldu.");
                throw new Exception($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura için birden fazla etkilenen satır oldu.");
            }

            // CLCARD cannot be null here, because the transfer builds its list only from invoices
            // with a card.
            if (fatura.CLCARD.EFaturaMukellefiMi())
            {
                if (fatura.EINVOICEDET == null)
                {
                    throw new Exception($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı faturanın detay bilgileri bulunmuyor. Faturanın statülerini güncellediğinizden emin olun.");
                }

                // A LOGICALREF of 0 marks a detail created by the status buttons and not yet
                // stored, so it is inserted; a loaded detail is updated.
                if (fatura.EINVOICEDET.LOGICALREF == 0)
                {
                    try
                    {
                        // The inner exception is kept on the rethrow, while only the message
                        // reaches the error list in the caller.
                        Program.PeriodContext.EINVOICEDET.Ekle(fatura.EINVOICEDET);
                    }
                    catch (Exception ex)
                    {
                        Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura detayı eklenemedi. {ex.Message}");
                        throw new Exception($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura detayı eklenemedi. {ex.Message}", ex);
                    }
                }
                else
                {
                    etkilenenSatirSayisi = Program.PeriodContext.EINVOICEDET.Guncelle(fatura.EINVOICEDET);
                    if (etkilenenSatirSayisi == 0)
                    {
                        Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura detay satırı güncellenemedi.");
                        throw new Exception($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura detay satırı güncellenemedi.");
                    }

                    if (etkilenenSatirSayisi == 1)
                    {
                        Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura detay satırı güncellendi.");
                    }
                    else if (etkilenenSatirSayisi > 1)
                    {
                        Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura detay satırı için birden fazla etkilenen satır oldu.");
                        throw new Exception($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura detay satırı için birden fazla etkilenen satır oldu.");
                    }
                }
            }
            else
            {
                // Non-taxpayer path: needs the e-archive detail that the list loaded or the
                // e-archive status button created.
                if (fatura.EARCHIVEDET == null)
                {
                    throw new Exception($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı faturanın detay bilgileri bulunmuyor. Faturanın statülerini güncellediğinizden emin olun.");
                }

                if (fatura.EARCHIVEDET.LOGICALREF == 0)
                {
                    try
                    {
                        Program.PeriodContext.EARCHIVEDET.Ekle(fatura.EARCHIVEDET);
                    }
                    catch (Exception ex)
                    {
                        Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura detayı eklenemedi. {ex.Message}");
                        throw new Exception($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura detayı eklenemedi. {ex.Message}", ex);
                    }
                }
                else
                {
                    etkilenenSatirSayisi = Program.PeriodContext.EARCHIVEDET.Guncelle(fatura.EARCHIVEDET);
                    if (etkilenenSatirSayisi == 0)
                    {
                        Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura detay satırı güncellenemedi.");
                        throw new Exception($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura detay satırı güncellenemedi.");
                    }

                    if (etkilenenSatirSayisi == 1)
                    {
                        Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura detay satırı güncellendi.");
                    }
                    else if (etkilenenSatirSayisi > 1)
                    {
                        Program.Logger.Log($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura detay satırı için birden fazla etkilenen satır oldu.");
                        throw new Exception($"[{fatura.LOGICALREF}] '{fatura.FICHENO}' numaralı fatura detay satırı için birden fazla etkilenen satır oldu.");
                    }
                }
            }
        }

        private void btnLisansBilgileri_ItemClick(object sender, ItemClickEventArgs e)
        {
            Program.LisansServisi.Hakkinda();
        }

        private void btnTheme_ItemClick(object sender, ItemClickEventArgs e)
        {
            ThemeForm frm = new ThemeForm();
            frm.ShowDialog();
        }

        private void btnProgramHakkinda_ItemClick(object sender, ItemClickEventArgs e)
        {
            AboutForm frm = new AboutForm();
            frm.ShowDialog();
        }

        /// <summary>
        /// Fills the three unbound columns from the bound invoice. The taxpayer column shows
        /// "E-Arşiv" when ACCEPTEINV is 0, "E-Fatura" when EFaturaMukellefiMi is true, and is
        /// otherwise empty. The dispatch column reads the flag where the status buttons store it:
        /// on the invoice for a taxpayer and on the e-archive detail otherwise. Its default of -1
        /// matches the check editor's grayed value.
        /// </summary>
        private void gridViewFaturalar_CustomUnboundColumnData(object sender, CustomColumnDataEventArgs e)
        {
            LG_FFF_PP_INVOICE fatura = (LG_FFF_PP_INVOICE) e.Row;

            if (e.Column == clmCariMukellefiyet)
            {
                e.Value = string.Empty;
                if (fatura.CLCARD != null)
                {
                    // The ACCEPTEINV test comes first, so when it is 0 the cell reads "E-Arşiv"
                    // without calling EFaturaMukellefiMi.
                    if (fatura.CLCARD.ACCEPTEINV == 0)
                    {
                        e.Value = "E-Arşiv";
                    }
                    else if (fatura.CLCARD.EFaturaMukellefiMi())
                    {
                        e.Value = "E-Fatura";
                    }
                }
            }

            if (e.Column == clmIrsaliyeYerineGecer)
            {
                int deger = -1;
                if (fatura.CLCARD != null)
                {
                    if (fatura.CLCARD.EFaturaMukellefiMi())
                    {
                        deger = fatura.INSTEADOFDESP;
                    }
                    else if (fatura.EARCHIVEDET != null)
                    {
                        deger = fatura.EARCHIVEDET.INSTEADOFDESP;
                    }
                }

                e.Value = deger;
            }

            if (e.Column == clmFaturaStatusu)
            {
                // ESTATUS is cast to the enum that fits the invoice type, so the per-row editor
                // from CustomRowCellEdit can match it; paper and other types get -1.
                switch (fatura.EINVOICE)
                {
                    case INVOICE_EINVOICE.EFatura:
                        e.Value = (EINVOICESTATUS) fatura.ESTATUS;
                        break;
                    case INVOICE_EINVOICE.EArsiv:
                    case INVOICE_EINVOICE.EArsivInternet:
                        e.Value = (EARCHIVESTATUS) fatura.ESTATUS;
                        break;
                    default:
                        e.Value = -1;
                        break;
                }
            }
        }

        /// <summary>
        /// Shows a 1-based row number in the indicator column; row handle 0 shows "1". Negative
        /// handles belong to non-data rows and keep their default drawing, and clearing ImageIndex
        /// removes the focus glyph.
        /// </summary>
        private void gridViewFaturalar_CustomDrawRowIndicator(object sender, RowIndicatorCustomDrawEventArgs e)
        {
            if (e.Info.IsRowIndicator && e.RowHandle >= 0)
            {
                e.Appearance.TextOptions.HAlignment = HorzAlignment.Center;
                e.Info.DisplayText = (e.RowHandle + 1).ToString();
                e.Info.ImageIndex = -1;
            }
        }

        /// <summary>
        /// Colours each data row. The selected look is copied first and the colours are laid over
        /// it; the third test then turns an accepted electronic invoice from green to blue.
        /// Example: a paper invoice with a card is green, an e-invoice with ESTATUS 0 is blue, and
        /// one with ESTATUS 3 is bold purple. HighPriority lets this style win over the grid's own
        /// selected and focused styles.
        /// </summary>
        private void gridViewFaturalar_RowStyle(object sender, RowStyleEventArgs e)
        {
            LG_FFF_PP_INVOICE item = (LG_FFF_PP_INVOICE)gridViewFaturalar.GetRow(e.RowHandle);
            if (item != null)
            {
                if (gridViewFaturalar.IsRowSelected(e.RowHandle))
                {
                    e.Appearance.Assign(gridViewFaturalar.PaintAppearance.SelectedRow);
                }

                if (FaturayaIslemYapilabilirMi(item))
                {
                    e.Appearance.ForeColor = ROW_TEXT_COLOR_EDITABLE;
                }
                else
                {
                    // Makes the bold font once from the first refused row's font and reuses it for
                    // every later refused row.
                    e.Appearance.Font = _boldFont ?? (_boldFont = new Font(e.Appearance.Font, FontStyle.Bold));
                    e.Appearance.ForeColor = ROW_TEXT_COLOR_NOT_EDITABLE;
                }

                if (item.EINVOICE != INVOICE_EINVOICE.KagitFatura && FaturayaIslemYapilabilirMi(item))
                {
                    e.Appearance.ForeColor = ROW_TEXT_COLOR_EDITABLE_ONLYGUID;
                }

                e.HighPriority = true;
            }
        }

        /// <summary>
        /// Undoes the selection of any row FaturayaIslemYapilabilirMi refuses, so a ticked purple
        /// row springs back and every button that uses SeciliFaturalariAl sees only accepted
        /// invoices. The loop goes over the array taken before any row is unselected.
        /// </summary>
        private void gridViewFaturalar_SelectionChanged(object sender, DevExpress.Data.SelectionChangedEventArgs e)
        {
            int[] satirlar = gridViewFaturalar.GetSelectedRows();

            foreach (int index in satirlar)
            {
                LG_FFF_PP_INVOICE item = (LG_FFF_PP_INVOICE)gridViewFaturalar.GetRow(index);
                if (!FaturayaIslemYapilabilirMi(item))
                {
                    gridViewFaturalar.UnselectRow(index);
                }
            }
        }

        /// <summary>
        /// Decides whether an invoice may be changed. Without a card, no; paper, yes; an e-invoice
        /// only while ESTATUS is 0; e-archive types only while their detail is missing or
        /// ReadyToSend; any other EINVOICE value, yes. Example: an e-archive invoice whose loaded
        /// detail has another status is refused, while one with no detail yet is accepted.
        /// </summary>
        private bool FaturayaIslemYapilabilirMi(LG_FFF_PP_INVOICE fatura)
        {
            if (fatura.CLCARD == null)
                return false;

            if (fatura.EINVOICE == INVOICE_EINVOICE.KagitFatura)
                return true;

            if (fatura.EINVOICE == INVOICE_EINVOICE.EFatura && fatura.ESTATUS != 0)
                return false;

            if (fatura.EINVOICE == INVOICE_EINVOICE.EArsiv || fatura.EINVOICE == INVOICE_EINVOICE.EArsivInternet)
            {
                if (fatura.EARCHIVEDET != null && fatura.EARCHIVEDET.EARCHIVESTATUS != EARCHIVESTATUS.ReadyToSend)
                    return false;
            }

            return true;
        }

        /// <summary>
        /// Gives each row's status cell the editor for its invoice type, so the same column shows
        /// e-invoice or e-archive status names. The null check skips handles that do not map to an
        /// invoice.
        /// </summary>
        private void gridViewFaturalar_CustomRowCellEdit(object sender, CustomRowCellEditEventArgs e)
        {
            LG_FFF_PP_INVOICE fatura = (LG_FFF_PP_INVOICE) gridViewFaturalar.GetRow(e.RowHandle);
            if (fatura == null)
                return;

            if (e.Column == clmFaturaStatusu)
            {
                switch (fatura.EINVOICE)
                {
                    case INVOICE_EINVOICE.EFatura:
                        e.RepositoryItem = _repositoryItemImageComboBoxEFaturaStatusu;
                        break;
                    case INVOICE_EINVOICE.EArsiv:
                    case INVOICE_EINVOICE.EArsivInternet:
                        e.RepositoryItem = _repositoryItemImageComboBoxEArsivStatusu;
                        break;
                    default:
                        e.RepositoryItem = _repositoryItemImageComboBoxKagitFaturaStatusu;
                        break;
                }
            }
        }

        private void btnModulFaturaKopyala_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Module forms open modally, so the main form waits until each one is closed.
            CopyInvoice.CopyInvoiceForm frm = new CopyInvoice.CopyInvoiceForm();
            frm.ShowDialog();
        }

        private void btnModulSunsetAktarim_ItemClick(object sender, ItemClickEventArgs e)
        {
            Modules.Sunset.Forms.FormSunsetDispatchList frm = new Modules.Sunset.Forms.FormSunsetDispatchList();
            frm.ShowDialog();
        }

        private void btnModulBelrevelAktarim_ItemClick(object sender, ItemClickEventArgs e)
        {
            Modules.Belrevel.Forms.FormBelrevelDispatchList frm = new Modules.Belrevel.Forms.FormBelrevelDispatchList();
            frm.ShowDialog();
        }

        /// <summary>
        /// The same settings form the transfer offers; changes made here are picked up when the
        /// next transfer reads the settings again.
        /// </summary>
        private void btnAyarlar_ItemClick(object sender, ItemClickEventArgs e)
        {
            SettingsForm frm = new SettingsForm();
            frm.ShowDialog();
        }

        private void btnModulDeltaAktarim_ItemClick(object sender, ItemClickEventArgs e)
        {
            Modules.Delta.Forms.FormDeltaDispatchList frm = new Modules.Delta.Forms.FormDeltaDispatchList();
            frm.ShowDialog();
        }
    }
}
