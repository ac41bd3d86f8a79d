namespace E_DONUSUM.Forms.CopyInvoice
{
    partial class CopyInvoiceForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CopyInvoiceForm));
            this.barManager1 = new DevExpress.XtraBars.BarManager(this.components);
            this.bar1 = new DevExpress.XtraBars.Bar();
            this.btnFaturalariListele = new DevExpress.XtraBars.BarLargeButtonItem();
            this.btnFaturalariHazirla = new DevExpress.XtraBars.BarLargeButtonItem();
            this.beiFaturaTarihi = new DevExpress.XtraBars.BarEditItem();
            this.deFaturaTarihi = new DevExpress.XtraEditors.Repository.RepositoryItemDateEdit();
            this.btnFaturaTarihiniDegistir = new DevExpress.XtraBars.BarLargeButtonItem();
            this.btnFaturaAciklamasiGir = new DevExpress.XtraBars.BarLargeButtonItem();
            this.btnLogoyaAktar = new DevExpress.XtraBars.BarLargeButtonItem();
            this.bar3 = new DevExpress.XtraBars.Bar();
            this.lblInfo = new DevExpress.XtraBars.BarStaticItem();
            this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
            this.repositoryItemTextEdit1 = new DevExpress.XtraEditors.Repository.RepositoryItemTextEdit();
            this.gcFaturalar = new DevExpress.XtraGrid.GridControl();
            this.gvFaturalar = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.clmTRCODE = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmFICHENO = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmDATE_ = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmCLCARDCODE = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmCLCARDDEFINITION_ = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmTOTALVAT = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmNETTOTAL = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmGENEXP1 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmGENEXP2 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmGENEXP3 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmGENEXP4 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.btnFaturaNumarasiDegistir = new DevExpress.XtraBars.BarLargeButtonItem();
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.deFaturaTarihi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.deFaturaTarihi.CalendarTimeProperties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemTextEdit1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gcFaturalar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvFaturalar)).BeginInit();
            this.SuspendLayout();
            // 
            // barManager1
            // 
            this.barManager1.Bars.AddRange(new DevExpress.XtraBars.Bar[] {
            this.bar1,
            this.bar3});
            this.barManager1.DockControls.Add(this.barDockControlTop);
            this.barManager1.DockControls.Add(this.barDockControlBottom);
            this.barManager1.DockControls.Add(this.barDockControlLeft);
            this.barManager1.DockControls.Add(this.barDockControlRight);
            this.barManager1.Form = this;
            this.barManager1.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
            this.btnLogoyaAktar,
            this.beiFaturaTarihi,
            this.btnFaturaTarihiniDegistir,
            this.lblInfo,
            this.btnFaturalariListele,
            this.btnFaturalariHazirla,
            this.btnFaturaAciklamasiGir,
            this.btnFaturaNumarasiDegistir});
            this.barManager1.MaxItemId = 10;
            this.barManager1.RepositoryItems.AddRange(new DevExpress.XtraEditors.Repository.RepositoryItem[] {
            this.repositoryItemTextEdit1,
            this.deFaturaTarihi});
            this.barManager1.StatusBar = this.bar3;
            // 
            // bar1
            // 
            this.bar1.BarName = "Tools";
            this.bar1.DockCol = 0;
            this.bar1.DockRow = 0;
            this.bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top;
            this.bar1.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, this.btnFaturalariListele, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, this.btnFaturalariHazirla, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, this.btnFaturaNumarasiDegistir, "", true, true, true, 0, null, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, this.beiFaturaTarihi, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, this.btnFaturaTarihiniDegistir, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, this.btnFaturaAciklamasiGir, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, this.btnLogoyaAktar, "", true, true, true, 0, null, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)});
            this.bar1.OptionsBar.AllowQuickCustomization = false;
            this.bar1.OptionsBar.DrawDragBorder = false;
            this.bar1.OptionsBar.UseWholeRow = true;
            this.bar1.Text = "Tools";
            // 
            // btnFaturalariListele
            // 
            this.btnFaturalariListele.Caption = "Faturaları Listele";
            this.btnFaturalariListele.Id = 6;
            this.btnFaturalariListele.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnFaturalariListele.ImageOptions.Image")));
            this.btnFaturalariListele.Name = "btnFaturalariListele";
            this.btnFaturalariListele.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnFaturalariListele_ItemClick);
            // 
            // btnFaturalariHazirla
            // 
            this.btnFaturalariHazirla.Caption = "Faturaları Hazırla";
            this.btnFaturalariHazirla.Enabled = false;
            this.btnFaturalariHazirla.Id = 7;
            this.btnFaturalariHazirla.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnFaturalariHazirla.ImageOptions.Image")));
            this.btnFaturalariHazirla.Name = "btnFaturalariHazirla";
            this.btnFaturalariHazirla.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnFaturalariHazirla_ItemClick);
            // 
            // beiFaturaTarihi
            // 
            this.beiFaturaTarihi.Caption = "Fatura Tarihi:";
            this.beiFaturaTarihi.Edit = this.deFaturaTarihi;
            this.beiFaturaTarihi.EditWidth = 125;
            this.beiFaturaTarihi.Enabled = false;
            this.beiFaturaTarihi.Id = 2;
            this.beiFaturaTarihi.Name = "beiFaturaTarihi";
            // 
            // deFaturaTarihi
            // 
            this.deFaturaTarihi.AllowNullInput = DevExpress.Utils.DefaultBoolean.True;
            this.deFaturaTarihi.AutoHeight = false;
            this.deFaturaTarihi.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.deFaturaTarihi.CalendarTimeProperties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.deFaturaTarihi.Mask.EditMask = "dd.MM.yyyy HH:mm";
            this.deFaturaTarihi.Mask.UseMaskAsDisplayFormat = true;
            this.deFaturaTarihi.Name = "deFaturaTarihi";
            // 
            // btnFaturaTarihiniDegistir
            // 
            this.btnFaturaTarihiniDegistir.Caption = "Fatura Tarihini Değiştir";
            this.btnFaturaTarihiniDegistir.Enabled = false;
            this.btnFaturaTarihiniDegistir.Id = 4;
            this.btnFaturaTarihiniDegistir.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnFaturaTarihiniDegistir.ImageOptions.Image")));
            this.btnFaturaTarihiniDegistir.Name = "btnFaturaTarihiniDegistir";
            this.btnFaturaTarihiniDegistir.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnFaturaTarihiniDegistir_ItemClick);
            // 
            // btnFaturaAciklamasiGir
            // 
            this.btnFaturaAciklamasiGir.Caption = "Fatura Açıklaması Gir";
            this.btnFaturaAciklamasiGir.Enabled = false;
            this.btnFaturaAciklamasiGir.Id = 8;
            this.btnFaturaAciklamasiGir.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnFaturaAciklamasiGir.ImageOptions.Image")));
            this.btnFaturaAciklamasiGir.Name = "btnFaturaAciklamasiGir";
            this.btnFaturaAciklamasiGir.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnFaturaAciklamasiGir_ItemClick);
            // 
            // btnLogoyaAktar
            // 
            this.btnLogoyaAktar.Caption = "Logo\'ya Aktar";
            this.btnLogoyaAktar.Enabled = false;
            this.btnLogoyaAktar.Id = 0;
            this.btnLogoyaAktar.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnLogoyaAktar.ImageOptions.Image")));
            this.btnLogoyaAktar.Name = "btnLogoyaAktar";
            this.btnLogoyaAktar.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnLogoyaAktar_ItemClick);
            // 
            // bar3
            // 
            this.bar3.BarName = "Status bar";
            this.bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom;
            this.bar3.DockCol = 0;
            this.bar3.DockRow = 0;
            this.bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom;
            this.bar3.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.lblInfo)});
            this.bar3.OptionsBar.AllowQuickCustomization = false;
            this.bar3.OptionsBar.DrawDragBorder = false;
            this.bar3.OptionsBar.UseWholeRow = true;
            this.bar3.Text = "Status bar";
            // 
            // lblInfo
            // 
            this.lblInfo.Caption = "Nova yazılım";
            this.lblInfo.Id = 5;
            this.lblInfo.Name = "lblInfo";
            // 
            // barDockControlTop
            // 
            this.barDockControlTop.CausesValidation = false;
            this.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.barDockControlTop.Location = new System.Drawing.Point(0, 0);
            this.barDockControlTop.Manager = this.barManager1;
            this.barDockControlTop.Size = new System.Drawing.Size(928, 65);
            // 
            // barDockControlBottom
            // 
            this.barDockControlBottom.CausesValidation = false;
            this.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.barDockControlBottom.Location = new System.Drawing.Point(0, 436);
            this.barDockControlBottom.Manager = this.barManager1;
            this.barDockControlBottom.Size = new System.Drawing.Size(928, 25);
            // 
            // barDockControlLeft
            // 
            this.barDockControlLeft.CausesValidation = false;
            this.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left;
            this.barDockControlLeft.Location = new System.Drawing.Point(0, 65);
            this.barDockControlLeft.Manager = this.barManager1;
            this.barDockControlLeft.Size = new System.Drawing.Size(0, 371);
            // 
            // barDockControlRight
            // 
            this.barDockControlRight.CausesValidation = false;
            this.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right;
            this.barDockControlRight.Location = new System.Drawing.Point(928, 65);
            this.barDockControlRight.Manager = this.barManager1;
            this.barDockControlRight.Size = new System.Drawing.Size(0, 371);
            // 
            // repositoryItemTextEdit1
            // 
            this.repositoryItemTextEdit1.AutoHeight = false;
            this.repositoryItemTextEdit1.Name = "repositoryItemTextEdit1";
            // 
            // gcFaturalar
            // 
            this.gcFaturalar.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gcFaturalar.Location = new System.Drawing.Point(0, 65);
            this.gcFaturalar.MainView = this.gvFaturalar;
            this.gcFaturalar.MenuManager = this.barManager1;
            this.gcFaturalar.Name = "gcFaturalar";
            this.gcFaturalar.Size = new System.Drawing.Size(928, 371);
            this.gcFaturalar.TabIndex = 4;
            this.gcFaturalar.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gvFaturalar});
            // 
            // gvFaturalar
            // 
            this.gvFaturalar.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.clmTRCODE,
            this.clmFICHENO,
            this.clmDATE_,
            this.clmCLCARDCODE,
            this.clmCLCARDDEFINITION_,
            this.clmTOTALVAT,
            this.clmNETTOTAL,
            this.clmGENEXP1,
            this.clmGENEXP2,
            this.clmGENEXP3,
            this.clmGENEXP4});
            this.gvFaturalar.GridControl = this.gcFaturalar;
            this.gvFaturalar.IndicatorWidth = 40;
            this.gvFaturalar.Name = "gvFaturalar";
            this.gvFaturalar.OptionsBehavior.Editable = false;
            this.gvFaturalar.OptionsCustomization.AllowGroup = false;
            this.gvFaturalar.OptionsCustomization.AllowQuickHideColumns = false;
            this.gvFaturalar.OptionsMenu.EnableColumnMenu = false;
            this.gvFaturalar.OptionsMenu.EnableFooterMenu = false;
            this.gvFaturalar.OptionsMenu.EnableGroupPanelMenu = false;
            this.gvFaturalar.OptionsMenu.ShowDateTimeGroupIntervalItems = false;
            this.gvFaturalar.OptionsMenu.ShowGroupSortSummaryItems = false;
            this.gvFaturalar.OptionsMenu.ShowSplitItem = false;
            this.gvFaturalar.OptionsSelection.CheckBoxSelectorColumnWidth = 40;
            this.gvFaturalar.OptionsSelection.MultiSelect = true;
            this.gvFaturalar.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect;
            this.gvFaturalar.OptionsView.ColumnAutoWidth = false;
            this.gvFaturalar.OptionsView.ShowAutoFilterRow = true;
            this.gvFaturalar.OptionsView.ShowDetailButtons = false;
            this.gvFaturalar.OptionsView.ShowGroupExpandCollapseButtons = false;
            this.gvFaturalar.OptionsView.ShowGroupPanel = false;
            this.gvFaturalar.CustomDrawRowIndicator += new DevExpress.XtraGrid.Views.Grid.RowIndicatorCustomDrawEventHandler(this.gvFaturalar_CustomDrawRowIndicator);
            // 
            // clmTRCODE
            // 
            this.clmTRCODE.AppearanceHeader.Options.UseTextOptions = true;
            this.clmTRCODE.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmTRCODE.Caption = "Tür";
            this.clmTRCODE.FieldName = "TRCODE";
            this.clmTRCODE.Name = "clmTRCODE";
            this.clmTRCODE.Visible = true;
            this.clmTRCODE.VisibleIndex = 1;
            this.clmTRCODE.Width = 125;
            // 
            // clmFICHENO
            // 
            this.clmFICHENO.AppearanceHeader.Options.UseTextOptions = true;
            this.clmFICHENO.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmFICHENO.Caption = "Fiş Numarası";
            this.clmFICHENO.FieldName = "FICHENO";
            this.clmFICHENO.Name = "clmFICHENO";
            this.clmFICHENO.Visible = true;
            this.clmFICHENO.VisibleIndex = 2;
            this.clmFICHENO.Width = 125;
            // 
            // clmDATE_
            // 
            this.clmDATE_.AppearanceCell.Options.UseTextOptions = true;
            this.clmDATE_.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmDATE_.AppearanceHeader.Options.UseTextOptions = true;
            this.clmDATE_.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmDATE_.Caption = "Tarih";
            this.clmDATE_.DisplayFormat.FormatString = "dd.MM.yyyy";
            this.clmDATE_.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime;
            this.clmDATE_.FieldName = "DATE_";
            this.clmDATE_.Name = "clmDATE_";
            this.clmDATE_.Visible = true;
            this.clmDATE_.VisibleIndex = 3;
            this.clmDATE_.Width = 125;
            // 
            // clmCLCARDCODE
            // 
            this.clmCLCARDCODE.AppearanceHeader.Options.UseTextOptions = true;
            this.clmCLCARDCODE.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmCLCARDCODE.Caption = "Cari Hesap Kodu";
            this.clmCLCARDCODE.FieldName = "CLCARD.CODE";
            this.clmCLCARDCODE.Name = "clmCLCARDCODE";
            this.clmCLCARDCODE.Visible = true;
            this.clmCLCARDCODE.VisibleIndex = 4;
            this.clmCLCARDCODE.Width = 125;
            // 
            // clmCLCARDDEFINITION_
            // 
            this.clmCLCARDDEFINITION_.AppearanceHeader.Options.UseTextOptions = true;
            this.clmCLCARDDEFINITION_.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmCLCARDDEFINITION_.Caption = "Cari Hesap Açıklaması";
            this.clmCLCARDDEFINITION_.FieldName = "CLCARD.DEFINITION_";
            this.clmCLCARDDEFINITION_.Name = "clmCLCARDDEFINITION_";
            this.clmCLCARDDEFINITION_.Visible = true;
            this.clmCLCARDDEFINITION_.VisibleIndex = 5;
            this.clmCLCARDDEFINITION_.Width = 200;
            // 
            // clmTOTALVAT
            // 
            this.clmTOTALVAT.AppearanceHeader.Options.UseTextOptions = true;
            this.clmTOTALVAT.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmTOTALVAT.Caption = "KDV";
            this.clmTOTALVAT.DisplayFormat.FormatString = "f2";
            this.clmTOTALVAT.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.clmTOTALVAT.FieldName = "TOTALVAT";
            this.clmTOTALVAT.Name = "clmTOTALVAT";
            this.clmTOTALVAT.Visible = true;
            this.clmTOTALVAT.VisibleIndex = 6;
            this.clmTOTALVAT.Width = 125;
            // 
            // clmNETTOTAL
            // 
            this.clmNETTOTAL.AppearanceHeader.Options.UseTextOptions = true;
            this.clmNETTOTAL.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmNETTOTAL.Caption = "Net Tutar";
            this.clmNETTOTAL.DisplayFormat.FormatString = "f2";
            this.clmNETTOTAL.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.clmNETTOTAL.FieldName = "NETTOTAL";
            this.clmNETTOTAL.Name = "clmNETTOTAL";
            this.clmNETTOTAL.Visible = true;
            this.clmNETTOTAL.VisibleIndex = 7;
            this.clmNETTOTAL.Width = 125;
            // 
            // clmGENEXP1
            // 
            this.clmGENEXP1.AppearanceHeader.Options.UseTextOptions = true;
            this.clmGENEXP1.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmGENEXP1.Caption = "Açıklama 1";
            this.clmGENEXP1.FieldName = "GENEXP1";
            this.clmGENEXP1.Name = "clmGENEXP1";
            this.clmGENEXP1.Visible = true;
            this.clmGENEXP1.VisibleIndex = 8;
            this.clmGENEXP1.Width = 100;
            // 
            // clmGENEXP2
            // 
            this.clmGENEXP2.AppearanceHeader.Options.UseTextOptions = true;
            this.clmGENEXP2.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmGENEXP2.Caption = "Açıklama 2";
            this.clmGENEXP2.FieldName = "GENEXP2";
            this.clmGENEXP2.Name = "clmGENEXP2";
            this.clmGENEXP2.Visible = true;
            this.clmGENEXP2.VisibleIndex = 9;
            this.clmGENEXP2.Width = 100;
            // 
            // clmGENEXP3
            // 
            this.clmGENEXP3.AppearanceHeader.Options.UseTextOptions = true;
            this.clmGENEXP3.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmGENEXP3.Caption = "Açıklama 3";
            this.clmGENEXP3.FieldName = "GENEXP3";
            this.clmGENEXP3.Name = "clmGENEXP3";
            this.clmGENEXP3.Visible = true;
            this.clmGENEXP3.VisibleIndex = 10;
            this.clmGENEXP3.Width = 100;
            // 
            // clmGENEXP4
            // 
            this.clmGENEXP4.AppearanceHeader.Options.UseTextOptions = true;
            this.clmGENEXP4.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmGENEXP4.Caption = "Açıklama 4";
            this.clmGENEXP4.FieldName = "GENEXP4";
            this.clmGENEXP4.Name = "clmGENEXP4";
            this.clmGENEXP4.Visible = true;
            this.clmGENEXP4.VisibleIndex = 11;
            this.clmGENEXP4.Width = 100;
            // 
            // btnFaturaNumarasiDegistir
            // 
            this.btnFaturaNumarasiDegistir.Caption = "Fatura Numarası Değiştir";
            this.btnFaturaNumarasiDegistir.Enabled = false;
            this.btnFaturaNumarasiDegistir.Id = 9;
            this.btnFaturaNumarasiDegistir.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("barLargeButtonItem1.ImageOptions.Image")));
            this.btnFaturaNumarasiDegistir.Name = "btnFaturaNumarasiDegistir";
            this.btnFaturaNumarasiDegistir.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnFaturaNumarasiDegistir_ItemClick);
            // 
            // CopyInvoiceForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(928, 461);
            this.Controls.Add(this.gcFaturalar);
            this.Controls.Add(this.barDockControlLeft);
            this.Controls.Add(this.barDockControlRight);
            this.Controls.Add(this.barDockControlBottom);
            this.Controls.Add(this.barDockControlTop);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(600, 400);
            this.Name = "CopyInvoiceForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Fatura Kopyala";
            this.WindowState = System.Windows.Forms.FormWindowState.Maximized;
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.deFaturaTarihi.CalendarTimeProperties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.deFaturaTarihi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemTextEdit1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gcFaturalar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvFaturalar)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        private DevExpress.XtraBars.BarManager barManager1;
        private DevExpress.XtraBars.Bar bar1;
        private DevExpress.XtraBars.Bar bar3;
        private DevExpress.XtraBars.BarDockControl barDockControlTop;
        private DevExpress.XtraBars.BarDockControl barDockControlBottom;
        private DevExpress.XtraBars.BarDockControl barDockControlLeft;
        private DevExpress.XtraBars.BarDockControl barDockControlRight;
        private DevExpress.XtraBars.BarLargeButtonItem btnLogoyaAktar;
        private DevExpress.XtraGrid.GridControl gcFaturalar;
        private DevExpress.XtraGrid.Views.Grid.GridView gvFaturalar;
        private DevExpress.XtraBars.BarEditItem beiFaturaTarihi;
        private DevExpress.XtraEditors.Repository.RepositoryItemDateEdit deFaturaTarihi;
        private DevExpress.XtraBars.BarLargeButtonItem btnFaturaTarihiniDegistir;
        private DevExpress.XtraEditors.Repository.RepositoryItemTextEdit repositoryItemTextEdit1;
        private DevExpress.XtraBars.BarStaticItem lblInfo;
        private DevExpress.XtraGrid.Columns.GridColumn clmTRCODE;
        private DevExpress.XtraGrid.Columns.GridColumn clmFICHENO;
        private DevExpress.XtraGrid.Columns.GridColumn clmDATE_;
        private DevExpress.XtraGrid.Columns.GridColumn clmCLCARDCODE;
        private DevExpress.XtraGrid.Columns.GridColumn clmCLCARDDEFINITION_;
        private DevExpress.XtraGrid.Columns.GridColumn clmTOTALVAT;
        private DevExpress.XtraGrid.Columns.GridColumn clmNETTOTAL;
        private DevExpress.XtraBars.BarLargeButtonItem btnFaturalariListele;
        private DevExpress.XtraBars.BarLargeButtonItem btnFaturalariHazirla;
        private DevExpress.XtraBars.BarLargeButtonItem btnFaturaAciklamasiGir;
        private DevExpress.XtraGrid.Columns.GridColumn clmGENEXP1;
        private DevExpress.XtraGrid.Columns.GridColumn clmGENEXP2;
        private DevExpress.XtraGrid.Columns.GridColumn clmGENEXP3;
        private DevExpress.XtraGrid.Columns.GridColumn clmGENEXP4;
        private DevExpress.XtraBars.BarLargeButtonItem btnFaturaNumarasiDegistir;
    }
}
