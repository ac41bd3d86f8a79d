namespace E_DONUSUM.Forms
{
    partial class MainForm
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

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainForm));
            this.ribbonControl1 = new DevExpress.XtraBars.Ribbon.RibbonControl();
            this.btnListele = new DevExpress.XtraBars.BarButtonItem();
            this.btnEArsivStatuGuncelle = new DevExpress.XtraBars.BarButtonItem();
            this.btnEFaturaStatuGuncelle = new DevExpress.XtraBars.BarButtonItem();
            this.btnYeniGUIDUret = new DevExpress.XtraBars.BarButtonItem();
            this.btnLogoyaAktar = new DevExpress.XtraBars.BarButtonItem();
            this.lblFirm = new DevExpress.XtraBars.BarStaticItem();
            this.lblPeriod = new DevExpress.XtraBars.BarStaticItem();
            this.lblDatabase = new DevExpress.XtraBars.BarStaticItem();
            this.lblInfo = new DevExpress.XtraBars.BarStaticItem();
            this.btnLisansBilgileri = new DevExpress.XtraBars.BarButtonItem();
            this.btnTheme = new DevExpress.XtraBars.BarButtonItem();
            this.btnProgramHakkinda = new DevExpress.XtraBars.BarButtonItem();
            this.btnModulFaturaKopyala = new DevExpress.XtraBars.BarButtonItem();
            this.btnAyarlar = new DevExpress.XtraBars.BarButtonItem();
            this.btnModulSunsetAktarim = new DevExpress.XtraBars.BarButtonItem();
            this.btnModulBelrevelAktarim = new DevExpress.XtraBars.BarButtonItem();
            this.btnModulDeltaAktarim = new DevExpress.XtraBars.BarButtonItem();
            this.ribbonPageGenel = new DevExpress.XtraBars.Ribbon.RibbonPage();
            this.ribbonPageGroup1 = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
            this.ribbonPageModuller = new DevExpress.XtraBars.Ribbon.RibbonPage();
            this.ribbonPageGroupModuller = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
            this.ribbonPageGroupAktarim = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
            this.ribbonPage2 = new DevExpress.XtraBars.Ribbon.RibbonPage();
            this.ribbonPageGroup3 = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
            this.ribbonPageGroup2 = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
            this.repositoryItemDateEdit1 = new DevExpress.XtraEditors.Repository.RepositoryItemDateEdit();
            this.repositoryItemDateEdit2 = new DevExpress.XtraEditors.Repository.RepositoryItemDateEdit();
            this.repositoryItemTextEdit1 = new DevExpress.XtraEditors.Repository.RepositoryItemTextEdit();
            this.repositoryItemTextEdit2 = new DevExpress.XtraEditors.Repository.RepositoryItemTextEdit();
            this.ribbonStatusBar1 = new DevExpress.XtraBars.Ribbon.RibbonStatusBar();
            this.gridControlFaturalar = new DevExpress.XtraGrid.GridControl();
            this.gridViewFaturalar = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.clmLogicalref = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmFaturaTuru = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmCariMukellefiyet = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmEFaturaSenaryo = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmEArsivGonderimSekli = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmIrsaliyeYerineGecer = new DevExpress.XtraGrid.Columns.GridColumn();
            this.repositoryItemCheckEditIrsaliyeYerineGecer = new DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit();
            this.clmTarih = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmFisNo = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmBelgeNo = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmCariKod = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmCariUnvan = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmToplamKDV = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmNetTutar = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmGUID = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmFaturaStatusu = new DevExpress.XtraGrid.Columns.GridColumn();
            ((System.ComponentModel.ISupportInitialize)(this.ribbonControl1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemDateEdit1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemDateEdit1.CalendarTimeProperties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemDateEdit2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemDateEdit2.CalendarTimeProperties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemTextEdit1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemTextEdit2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControlFaturalar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridViewFaturalar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemCheckEditIrsaliyeYerineGecer)).BeginInit();
            this.SuspendLayout();
            // 
            // ribbonControl1
            // 
            this.ribbonControl1.AllowMinimizeRibbon = false;
            this.ribbonControl1.ExpandCollapseItem.Id = 0;
            this.ribbonControl1.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
            this.ribbonControl1.ExpandCollapseItem,
            this.btnListele,
            this.btnEArsivStatuGuncelle,
            this.btnEFaturaStatuGuncelle,
            this.btnYeniGUIDUret,
            this.btnLogoyaAktar,
            this.lblFirm,
            this.lblPeriod,
            this.lblDatabase,
            this.lblInfo,
            this.btnLisansBilgileri,
            this.btnTheme,
            this.btnProgramHakkinda,
            this.btnModulFaturaKopyala,
            this.btnAyarlar,
            this.btnModulSunsetAktarim,
            this.btnModulBelrevelAktarim,
            this.btnModulDeltaAktarim});
            resources.ApplyResources(this.ribbonControl1, "ribbonControl1");
            this.ribbonControl1.MaxItemId = 25;
            this.ribbonControl1.Name = "ribbonControl1";
            this.ribbonControl1.Pages.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPage[] {
            this.ribbonPageGenel,
            this.ribbonPageModuller,
            this.ribbonPage2});
            this.ribbonControl1.RepositoryItems.AddRange(new DevExpress.XtraEditors.Repository.RepositoryItem[] {
            this.repositoryItemDateEdit1,
            this.repositoryItemDateEdit2,
            this.repositoryItemTextEdit1,
            this.repositoryItemTextEdit2});
            this.ribbonControl1.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.False;
            this.ribbonControl1.ShowDisplayOptionsMenuButton = DevExpress.Utils.DefaultBoolean.False;
            this.ribbonControl1.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.False;
            this.ribbonControl1.ShowToolbarCustomizeItem = false;
            this.ribbonControl1.StatusBar = this.ribbonStatusBar1;
            this.ribbonControl1.Toolbar.ShowCustomizeItem = false;
            // 
            // btnListele
            // 
            resources.ApplyResources(this.btnListele, "btnListele");
            this.btnListele.Id = 5;
            this.btnListele.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnListele.ImageOptions.Image")));
            this.btnListele.Name = "btnListele";
            this.btnListele.RibbonStyle = ((DevExpress.XtraBars.Ribbon.RibbonItemStyles)(DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large));
            this.btnListele.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnFaturalariListele_ItemClick);
            // 
            // btnEArsivStatuGuncelle
            // 
            resources.ApplyResources(this.btnEArsivStatuGuncelle, "btnEArsivStatuGuncelle");
            this.btnEArsivStatuGuncelle.Id = 6;
            this.btnEArsivStatuGuncelle.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnEArsivStatuGuncelle.ImageOptions.Image")));
            this.btnEArsivStatuGuncelle.Name = "btnEArsivStatuGuncelle";
            this.btnEArsivStatuGuncelle.RibbonStyle = ((DevExpress.XtraBars.Ribbon.RibbonItemStyles)(DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large));
            this.btnEArsivStatuGuncelle.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnEArsivStatuGuncelle_ItemClick);
            // 
            // btnEFaturaStatuGuncelle
            // 
            resources.ApplyResources(this.btnEFaturaStatuGuncelle, "btnEFaturaStatuGuncelle");
            this.btnEFaturaStatuGuncelle.Id = 7;
            this.btnEFaturaStatuGuncelle.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnEFaturaStatuGuncelle.ImageOptions.Image")));
            this.btnEFaturaStatuGuncelle.Name = "btnEFaturaStatuGuncelle";
            this.btnEFaturaStatuGuncelle.RibbonStyle = ((DevExpress.XtraBars.Ribbon.RibbonItemStyles)(DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large));
            this.btnEFaturaStatuGuncelle.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnEFaturaStatuGuncelle_ItemClick);
            // 
            // btnYeniGUIDUret
            // 
            resources.ApplyResources(this.btnYeniGUIDUret, "btnYeniGUIDUret");
            this.btnYeniGUIDUret.Id = 8;
            this.btnYeniGUIDUret.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnYeniGUIDUret.ImageOptions.Image")));
            this.btnYeniGUIDUret.Name = "btnYeniGUIDUret";
            this.btnYeniGUIDUret.RibbonStyle = ((DevExpress.XtraBars.Ribbon.RibbonItemStyles)(DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large));
            this.btnYeniGUIDUret.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnYeniGUIDUret_ItemClick);
            // 
            // btnLogoyaAktar
            // 
            resources.ApplyResources(this.btnLogoyaAktar, "btnLogoyaAktar");
            this.btnLogoyaAktar.Id = 9;
            this.btnLogoyaAktar.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnLogoyaAktar.ImageOptions.Image")));
            this.btnLogoyaAktar.Name = "btnLogoyaAktar";
            this.btnLogoyaAktar.RibbonStyle = ((DevExpress.XtraBars.Ribbon.RibbonItemStyles)(DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large));
            this.btnLogoyaAktar.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnLogoyaAktar_ItemClick);
            // 
            // lblFirm
            // 
            resources.ApplyResources(this.lblFirm, "lblFirm");
            this.lblFirm.Id = 11;
            this.lblFirm.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("lblFirm.ImageOptions.Image")));
            this.lblFirm.ImageOptions.LargeImage = ((System.Drawing.Image)(resources.GetObject("lblFirm.ImageOptions.LargeImage")));
            this.lblFirm.Name = "lblFirm";
            // 
            // lblPeriod
            // 
            resources.ApplyResources(this.lblPeriod, "lblPeriod");
            this.lblPeriod.Id = 12;
            this.lblPeriod.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("lblPeriod.ImageOptions.Image")));
            this.lblPeriod.ImageOptions.LargeImage = ((System.Drawing.Image)(resources.GetObject("lblPeriod.ImageOptions.LargeImage")));
            this.lblPeriod.Name = "lblPeriod";
            // 
            // lblDatabase
            // 
            resources.ApplyResources(this.lblDatabase, "lblDatabase");
            this.lblDatabase.Id = 13;
            this.lblDatabase.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("lblDatabase.ImageOptions.Image")));
            this.lblDatabase.ImageOptions.LargeImage = ((System.Drawing.Image)(resources.GetObject("lblDatabase.ImageOptions.LargeImage")));
            this.lblDatabase.Name = "lblDatabase";
            // 
            // lblInfo
            // 
            resources.ApplyResources(this.lblInfo, "lblInfo");
            this.lblInfo.Id = 15;
            this.lblInfo.Name = "lblInfo";
            // 
            // btnLisansBilgileri
            // 
            resources.ApplyResources(this.btnLisansBilgileri, "btnLisansBilgileri");
            this.btnLisansBilgileri.Id = 16;
            this.btnLisansBilgileri.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnLisansBilgileri.ImageOptions.Image")));
            this.btnLisansBilgileri.Name = "btnLisansBilgileri";
            this.btnLisansBilgileri.RibbonStyle = ((DevExpress.XtraBars.Ribbon.RibbonItemStyles)(DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large));
            this.btnLisansBilgileri.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnLisansBilgileri_ItemClick);
            // 
            // btnTheme
            // 
            resources.ApplyResources(this.btnTheme, "btnTheme");
            this.btnTheme.Id = 17;
            this.btnTheme.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnTheme.ImageOptions.Image")));
            this.btnTheme.Name = "btnTheme";
            this.btnTheme.RibbonStyle = ((DevExpress.XtraBars.Ribbon.RibbonItemStyles)(DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large));
            this.btnTheme.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnTheme_ItemClick);
            // 
            // btnProgramHakkinda
            // 
            resources.ApplyResources(this.btnProgramHakkinda, "btnProgramHakkinda");
            this.btnProgramHakkinda.Id = 18;
            this.btnProgramHakkinda.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnProgramHakkinda.ImageOptions.Image")));
            this.btnProgramHakkinda.Name = "btnProgramHakkinda";
            this.btnProgramHakkinda.RibbonStyle = ((DevExpress.XtraBars.Ribbon.RibbonItemStyles)(DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large));
            this.btnProgramHakkinda.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnProgramHakkinda_ItemClick);
            // 
            // btnModulFaturaKopyala
            // 
            resources.ApplyResources(this.btnModulFaturaKopyala, "btnModulFaturaKopyala");
            this.btnModulFaturaKopyala.Id = 20;
            this.btnModulFaturaKopyala.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnModulFaturaKopyala.ImageOptions.Image")));
            this.btnModulFaturaKopyala.Name = "btnModulFaturaKopyala";
            this.btnModulFaturaKopyala.RibbonStyle = ((DevExpress.XtraBars.Ribbon.RibbonItemStyles)(DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large));
            this.btnModulFaturaKopyala.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnModulFaturaKopyala_ItemClick);
            // 
            // btnAyarlar
            // 
            resources.ApplyResources(this.btnAyarlar, "btnAyarlar");
            this.btnAyarlar.Id = 21;
            this.btnAyarlar.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnAyarlar.ImageOptions.Image")));
            this.btnAyarlar.Name = "btnAyarlar";
            this.btnAyarlar.RibbonStyle = ((DevExpress.XtraBars.Ribbon.RibbonItemStyles)(DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large));
            this.btnAyarlar.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnAyarlar_ItemClick);
            // 
            // btnModulSunsetAktarim
            // 
            resources.ApplyResources(this.btnModulSunsetAktarim, "btnModulSunsetAktarim");
            this.btnModulSunsetAktarim.Id = 22;
            this.btnModulSunsetAktarim.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnModulSunsetAktarim.ImageOptions.Image")));
            this.btnModulSunsetAktarim.Name = "btnModulSunsetAktarim";
            this.btnModulSunsetAktarim.RibbonStyle = ((DevExpress.XtraBars.Ribbon.RibbonItemStyles)(DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large));
            this.btnModulSunsetAktarim.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnModulSunsetAktarim_ItemClick);
            // 
            // btnModulBelrevelAktarim
            // 
            resources.ApplyResources(this.btnModulBelrevelAktarim, "btnModulBelrevelAktarim");
            this.btnModulBelrevelAktarim.Id = 23;
            this.btnModulBelrevelAktarim.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnModulBelrevelAktarim.ImageOptions.Image")));
            this.btnModulBelrevelAktarim.Name = "btnModulBelrevelAktarim";
            this.btnModulBelrevelAktarim.RibbonStyle = ((DevExpress.XtraBars.Ribbon.RibbonItemStyles)(DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large));
            this.btnModulBelrevelAktarim.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnModulBelrevelAktarim_ItemClick);
            // 
            // btnModulDeltaAktarim
            // 
            resources.ApplyResources(this.btnModulDeltaAktarim, "btnModulDeltaAktarim");
            this.btnModulDeltaAktarim.Id = 24;
            this.btnModulDeltaAktarim.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnModulDeltaAktarim.ImageOptions.Image")));
            this.btnModulDeltaAktarim.Name = "btnModulDeltaAktarim";
            this.btnModulDeltaAktarim.RibbonStyle = ((DevExpress.XtraBars.Ribbon.RibbonItemStyles)(DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large));
            this.btnModulDeltaAktarim.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnModulDeltaAktarim_ItemClick);
            // 
            // ribbonPageGenel
            // 
            this.ribbonPageGenel.Groups.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPageGroup[] {
            this.ribbonPageGroup1});
            this.ribbonPageGenel.Name = "ribbonPageGenel";
            resources.ApplyResources(this.ribbonPageGenel, "ribbonPageGenel");
            // 
            // ribbonPageGroup1
            // 
            this.ribbonPageGroup1.AllowTextClipping = false;
            this.ribbonPageGroup1.ItemLinks.Add(this.btnListele);
            this.ribbonPageGroup1.ItemLinks.Add(this.btnYeniGUIDUret, true);
            this.ribbonPageGroup1.ItemLinks.Add(this.btnEArsivStatuGuncelle, true);
            this.ribbonPageGroup1.ItemLinks.Add(this.btnEFaturaStatuGuncelle);
            this.ribbonPageGroup1.ItemLinks.Add(this.btnLogoyaAktar, true);
            this.ribbonPageGroup1.ItemsLayout = DevExpress.XtraBars.Ribbon.RibbonPageGroupItemsLayout.TwoRows;
            this.ribbonPageGroup1.Name = "ribbonPageGroup1";
            resources.ApplyResources(this.ribbonPageGroup1, "ribbonPageGroup1");
            // 
            // ribbonPageModuller
            // 
            this.ribbonPageModuller.Groups.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPageGroup[] {
            this.ribbonPageGroupModuller,
            this.ribbonPageGroupAktarim});
            this.ribbonPageModuller.Name = "ribbonPageModuller";
            resources.ApplyResources(this.ribbonPageModuller, "ribbonPageModuller");
            // 
            // ribbonPageGroupModuller
            // 
            this.ribbonPageGroupModuller.ItemLinks.Add(this.btnModulFaturaKopyala);
            this.ribbonPageGroupModuller.Name = "ribbonPageGroupModuller";
            resources.ApplyResources(this.ribbonPageGroupModuller, "ribbonPageGroupModuller");
            // 
            // ribbonPageGroupAktarim
            // 
            this.ribbonPageGroupAktarim.ItemLinks.Add(this.btnModulSunsetAktarim);
            this.ribbonPageGroupAktarim.ItemLinks.Add(this.btnModulBelrevelAktarim);
            this.ribbonPageGroupAktarim.ItemLinks.Add(this.btnModulDeltaAktarim);
            this.ribbonPageGroupAktarim.Name = "ribbonPageGroupAktarim";
            resources.ApplyResources(this.ribbonPageGroupAktarim, "ribbonPageGroupAktarim");
            // 
            // ribbonPage2
            // 
            this.ribbonPage2.Groups.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPageGroup[] {
            this.ribbonPageGroup3,
            this.ribbonPageGroup2});
            this.ribbonPage2.Name = "ribbonPage2";
            resources.ApplyResources(this.ribbonPage2, "ribbonPage2");
            // 
            // ribbonPageGroup3
            // 
            this.ribbonPageGroup3.ItemLinks.Add(this.btnAyarlar);
            this.ribbonPageGroup3.Name = "ribbonPageGroup3";
            resources.ApplyResources(this.ribbonPageGroup3, "ribbonPageGroup3");
            // 
            // ribbonPageGroup2
            // 
            this.ribbonPageGroup2.ItemLinks.Add(this.btnTheme);
            this.ribbonPageGroup2.ItemLinks.Add(this.btnLisansBilgileri, true);
            this.ribbonPageGroup2.ItemLinks.Add(this.btnProgramHakkinda, true);
            this.ribbonPageGroup2.Name = "ribbonPageGroup2";
            resources.ApplyResources(this.ribbonPageGroup2, "ribbonPageGroup2");
            // 
            // repositoryItemDateEdit1
            // 
            resources.ApplyResources(this.repositoryItemDateEdit1, "repositoryItemDateEdit1");
            this.repositoryItemDateEdit1.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("repositoryItemDateEdit1.Buttons"))))});
            this.repositoryItemDateEdit1.CalendarTimeProperties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("repositoryItemDateEdit1.CalendarTimeProperties.Buttons"))))});
            this.repositoryItemDateEdit1.Name = "repositoryItemDateEdit1";
            // 
            // repositoryItemDateEdit2
            // 
            resources.ApplyResources(this.repositoryItemDateEdit2, "repositoryItemDateEdit2");
            this.repositoryItemDateEdit2.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("repositoryItemDateEdit2.Buttons"))))});
            this.repositoryItemDateEdit2.CalendarTimeProperties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("repositoryItemDateEdit2.CalendarTimeProperties.Buttons"))))});
            this.repositoryItemDateEdit2.Name = "repositoryItemDateEdit2";
            // 
            // repositoryItemTextEdit1
            // 
            resources.ApplyResources(this.repositoryItemTextEdit1, "repositoryItemTextEdit1");
            this.repositoryItemTextEdit1.Name = "repositoryItemTextEdit1";
            // 
            // repositoryItemTextEdit2
            // 
            resources.ApplyResources(this.repositoryItemTextEdit2, "repositoryItemTextEdit2");
            this.repositoryItemTextEdit2.Name = "repositoryItemTextEdit2";
            // 
            // ribbonStatusBar1
            // 
            this.ribbonStatusBar1.ItemLinks.Add(this.lblFirm);
            this.ribbonStatusBar1.ItemLinks.Add(this.lblPeriod, true);
            this.ribbonStatusBar1.ItemLinks.Add(this.lblDatabase, true);
            this.ribbonStatusBar1.ItemLinks.Add(this.lblInfo, true);
            resources.ApplyResources(this.ribbonStatusBar1, "ribbonStatusBar1");
            this.ribbonStatusBar1.Name = "ribbonStatusBar1";
            this.ribbonStatusBar1.Ribbon = this.ribbonControl1;
            // 
            // gridControlFaturalar
            // 
            resources.ApplyResources(this.gridControlFaturalar, "gridControlFaturalar");
            this.gridControlFaturalar.MainView = this.gridViewFaturalar;
            this.gridControlFaturalar.MenuManager = this.ribbonControl1;
            this.gridControlFaturalar.Name = "gridControlFaturalar";
            this.gridControlFaturalar.RepositoryItems.AddRange(new DevExpress.XtraEditors.Repository.RepositoryItem[] {
            this.repositoryItemCheckEditIrsaliyeYerineGecer});
            this.gridControlFaturalar.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridViewFaturalar});
            // 
            // gridViewFaturalar
            // 
            this.gridViewFaturalar.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.clmLogicalref,
            this.clmFaturaTuru,
            this.clmCariMukellefiyet,
            this.clmEFaturaSenaryo,
            this.clmEArsivGonderimSekli,
            this.clmIrsaliyeYerineGecer,
            this.clmTarih,
            this.clmFisNo,
            this.clmBelgeNo,
            this.clmCariKod,
            this.clmCariUnvan,
            this.clmToplamKDV,
            this.clmNetTutar,
            this.clmGUID,
            this.clmFaturaStatusu});
            this.gridViewFaturalar.GridControl = this.gridControlFaturalar;
            this.gridViewFaturalar.IndicatorWidth = 50;
            this.gridViewFaturalar.Name = "gridViewFaturalar";
            this.gridViewFaturalar.OptionsBehavior.Editable = false;
            this.gridViewFaturalar.OptionsCustomization.AllowFilter = false;
            this.gridViewFaturalar.OptionsCustomization.AllowGroup = false;
            this.gridViewFaturalar.OptionsCustomization.AllowQuickHideColumns = false;
            this.gridViewFaturalar.OptionsMenu.EnableColumnMenu = false;
            this.gridViewFaturalar.OptionsMenu.EnableFooterMenu = false;
            this.gridViewFaturalar.OptionsMenu.EnableGroupPanelMenu = false;
            this.gridViewFaturalar.OptionsMenu.ShowAutoFilterRowItem = false;
            this.gridViewFaturalar.OptionsMenu.ShowDateTimeGroupIntervalItems = false;
            this.gridViewFaturalar.OptionsMenu.ShowGroupSortSummaryItems = false;
            this.gridViewFaturalar.OptionsMenu.ShowSplitItem = false;
            this.gridViewFaturalar.OptionsSelection.CheckBoxSelectorColumnWidth = 50;
            this.gridViewFaturalar.OptionsSelection.MultiSelect = true;
            this.gridViewFaturalar.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect;
            this.gridViewFaturalar.OptionsView.ColumnAutoWidth = false;
            this.gridViewFaturalar.OptionsView.ShowDetailButtons = false;
            this.gridViewFaturalar.OptionsView.ShowGroupExpandCollapseButtons = false;
            this.gridViewFaturalar.OptionsView.ShowGroupPanel = false;
            this.gridViewFaturalar.CustomDrawRowIndicator += new DevExpress.XtraGrid.Views.Grid.RowIndicatorCustomDrawEventHandler(this.gridViewFaturalar_CustomDrawRowIndicator);
            this.gridViewFaturalar.RowStyle += new DevExpress.XtraGrid.Views.Grid.RowStyleEventHandler(this.gridViewFaturalar_RowStyle);
            this.gridViewFaturalar.CustomRowCellEdit += new DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventHandler(this.gridViewFaturalar_CustomRowCellEdit);
            this.gridViewFaturalar.SelectionChanged += new DevExpress.Data.SelectionChangedEventHandler(this.gridViewFaturalar_SelectionChanged);
            this.gridViewFaturalar.CustomUnboundColumnData += new DevExpress.XtraGrid.Views.Base.CustomColumnDataEventHandler(this.gridViewFaturalar_CustomUnboundColumnData);
            // 
            // clmLogicalref
            // 
            this.clmLogicalref.AppearanceHeader.Options.UseTextOptions = true;
            this.clmLogicalref.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            resources.ApplyResources(this.clmLogicalref, "clmLogicalref");
            this.clmLogicalref.FieldName = "LOGICALREF";
            this.clmLogicalref.Name = "clmLogicalref";
            // 
            // clmFaturaTuru
            // 
            this.clmFaturaTuru.AppearanceHeader.Options.UseTextOptions = true;
            this.clmFaturaTuru.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            resources.ApplyResources(this.clmFaturaTuru, "clmFaturaTuru");
            this.clmFaturaTuru.FieldName = "TRCODE";
            this.clmFaturaTuru.Name = "clmFaturaTuru";
            // 
            // clmCariMukellefiyet
            // 
            this.clmCariMukellefiyet.AppearanceHeader.Options.UseTextOptions = true;
            this.clmCariMukellefiyet.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            resources.ApplyResources(this.clmCariMukellefiyet, "clmCariMukellefiyet");
            this.clmCariMukellefiyet.FieldName = "CariMukellefiyet";
            this.clmCariMukellefiyet.Name = "clmCariMukellefiyet";
            this.clmCariMukellefiyet.UnboundType = DevExpress.Data.UnboundColumnType.String;
            // 
            // clmEFaturaSenaryo
            // 
            this.clmEFaturaSenaryo.AppearanceHeader.Options.UseTextOptions = true;
            this.clmEFaturaSenaryo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            resources.ApplyResources(this.clmEFaturaSenaryo, "clmEFaturaSenaryo");
            this.clmEFaturaSenaryo.FieldName = "EINVOICEDET.PROFILEID";
            this.clmEFaturaSenaryo.Name = "clmEFaturaSenaryo";
            // 
            // clmEArsivGonderimSekli
            // 
            this.clmEArsivGonderimSekli.AppearanceHeader.Options.UseTextOptions = true;
            this.clmEArsivGonderimSekli.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            resources.ApplyResources(this.clmEArsivGonderimSekli, "clmEArsivGonderimSekli");
            this.clmEArsivGonderimSekli.FieldName = "EARCHIVEDET.SENDMOD";
            this.clmEArsivGonderimSekli.Name = "clmEArsivGonderimSekli";
            // 
            // clmIrsaliyeYerineGecer
            // 
            this.clmIrsaliyeYerineGecer.AppearanceHeader.Options.UseTextOptions = true;
            this.clmIrsaliyeYerineGecer.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            resources.ApplyResources(this.clmIrsaliyeYerineGecer, "clmIrsaliyeYerineGecer");
            this.clmIrsaliyeYerineGecer.ColumnEdit = this.repositoryItemCheckEditIrsaliyeYerineGecer;
            this.clmIrsaliyeYerineGecer.FieldName = "IrsaliyeYerineGecer";
            this.clmIrsaliyeYerineGecer.Name = "clmIrsaliyeYerineGecer";
            this.clmIrsaliyeYerineGecer.UnboundType = DevExpress.Data.UnboundColumnType.Integer;
            // 
            // repositoryItemCheckEditIrsaliyeYerineGecer
            // 
            this.repositoryItemCheckEditIrsaliyeYerineGecer.Name = "repositoryItemCheckEditIrsaliyeYerineGecer";
            this.repositoryItemCheckEditIrsaliyeYerineGecer.ValueChecked = 1;
            this.repositoryItemCheckEditIrsaliyeYerineGecer.ValueGrayed = -1;
            this.repositoryItemCheckEditIrsaliyeYerineGecer.ValueUnchecked = 0;
            // 
            // clmTarih
            // 
            this.clmTarih.AppearanceCell.Options.UseTextOptions = true;
            this.clmTarih.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmTarih.AppearanceHeader.Options.UseTextOptions = true;
            this.clmTarih.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            resources.ApplyResources(this.clmTarih, "clmTarih");
            this.clmTarih.DisplayFormat.FormatString = "dd.MM.yyyy";
            this.clmTarih.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime;
            this.clmTarih.FieldName = "DATE_";
            this.clmTarih.Name = "clmTarih";
            // 
            // clmFisNo
            // 
            this.clmFisNo.AppearanceHeader.Options.UseTextOptions = true;
            this.clmFisNo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            resources.ApplyResources(this.clmFisNo, "clmFisNo");
            this.clmFisNo.FieldName = "FICHENO";
            this.clmFisNo.Name = "clmFisNo";
            // 
            // clmBelgeNo
            // 
            this.clmBelgeNo.AppearanceHeader.Options.UseTextOptions = true;
            this.clmBelgeNo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            resources.ApplyResources(this.clmBelgeNo, "clmBelgeNo");
            this.clmBelgeNo.FieldName = "DOCODE";
            this.clmBelgeNo.Name = "clmBelgeNo";
            // 
            // clmCariKod
            // 
            this.clmCariKod.AppearanceHeader.Options.UseTextOptions = true;
            this.clmCariKod.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            resources.ApplyResources(this.clmCariKod, "clmCariKod");
            this.clmCariKod.FieldName = "CLCARD.CODE";
            this.clmCariKod.Name = "clmCariKod";
            // 
            // clmCariUnvan
            // 
            this.clmCariUnvan.AppearanceHeader.Options.UseTextOptions = true;
            this.clmCariUnvan.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            resources.ApplyResources(this.clmCariUnvan, "clmCariUnvan");
            this.clmCariUnvan.FieldName = "CLCARD.DEFINITION_";
            this.clmCariUnvan.Name = "clmCariUnvan";
            // 
            // clmToplamKDV
            // 
            this.clmToplamKDV.AppearanceCell.Options.UseTextOptions = true;
            this.clmToplamKDV.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.clmToplamKDV.AppearanceHeader.Options.UseTextOptions = true;
            this.clmToplamKDV.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            resources.ApplyResources(this.clmToplamKDV, "clmToplamKDV");
            this.clmToplamKDV.FieldName = "TOTALVAT";
            this.clmToplamKDV.Name = "clmToplamKDV";
            // 
            // clmNetTutar
            // 
            this.clmNetTutar.AppearanceCell.Options.UseTextOptions = true;
            this.clmNetTutar.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.clmNetTutar.AppearanceHeader.Options.UseTextOptions = true;
            this.clmNetTutar.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            resources.ApplyResources(this.clmNetTutar, "clmNetTutar");
            this.clmNetTutar.FieldName = "NETTOTAL";
            this.clmNetTutar.Name = "clmNetTutar";
            // 
            // clmGUID
            // 
            this.clmGUID.AppearanceCell.Options.UseTextOptions = true;
            this.clmGUID.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmGUID.AppearanceHeader.Options.UseTextOptions = true;
            this.clmGUID.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            resources.ApplyResources(this.clmGUID, "clmGUID");
            this.clmGUID.FieldName = "GUID";
            this.clmGUID.Name = "clmGUID";
            // 
            // clmFaturaStatusu
            // 
            this.clmFaturaStatusu.AppearanceHeader.Options.UseTextOptions = true;
            this.clmFaturaStatusu.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            resources.ApplyResources(this.clmFaturaStatusu, "clmFaturaStatusu");
            this.clmFaturaStatusu.FieldName = "FaturaStatusu";
            this.clmFaturaStatusu.Name = "clmFaturaStatusu";
            this.clmFaturaStatusu.UnboundType = DevExpress.Data.UnboundColumnType.Object;
            // 
            // MainForm
            // 
            this.AllowFormGlass = DevExpress.Utils.DefaultBoolean.False;
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.gridControlFaturalar);
            this.Controls.Add(this.ribbonStatusBar1);
            this.Controls.Add(this.ribbonControl1);
            this.Name = "MainForm";
            this.Ribbon = this.ribbonControl1;
            this.StatusBar = this.ribbonStatusBar1;
            this.Shown += new System.EventHandler(this.MainForm_Shown);
            ((System.ComponentModel.ISupportInitialize)(this.ribbonControl1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemDateEdit1.CalendarTimeProperties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemDateEdit1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemDateEdit2.CalendarTimeProperties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemDateEdit2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemTextEdit1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemTextEdit2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControlFaturalar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridViewFaturalar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemCheckEditIrsaliyeYerineGecer)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private DevExpress.XtraBars.Ribbon.RibbonControl ribbonControl1;
        private DevExpress.XtraBars.Ribbon.RibbonPage ribbonPageGenel;
        private DevExpress.XtraBars.Ribbon.RibbonPageGroup ribbonPageGroup1;
        private DevExpress.XtraEditors.Repository.RepositoryItemDateEdit repositoryItemDateEdit1;
        private DevExpress.XtraEditors.Repository.RepositoryItemDateEdit repositoryItemDateEdit2;
        private DevExpress.XtraEditors.Repository.RepositoryItemTextEdit repositoryItemTextEdit1;
        private DevExpress.XtraEditors.Repository.RepositoryItemTextEdit repositoryItemTextEdit2;
        private DevExpress.XtraBars.BarButtonItem btnListele;
        private DevExpress.XtraGrid.GridControl gridControlFaturalar;
        private DevExpress.XtraGrid.Views.Grid.GridView gridViewFaturalar;
        private DevExpress.XtraGrid.Columns.GridColumn clmLogicalref;
        private DevExpress.XtraGrid.Columns.GridColumn clmTarih;
        private DevExpress.XtraGrid.Columns.GridColumn clmFisNo;
        private DevExpress.XtraGrid.Columns.GridColumn clmBelgeNo;
        private DevExpress.XtraGrid.Columns.GridColumn clmCariKod;
        private DevExpress.XtraGrid.Columns.GridColumn clmCariUnvan;
        private DevExpress.XtraGrid.Columns.GridColumn clmToplamKDV;
        private DevExpress.XtraGrid.Columns.GridColumn clmNetTutar;
        private DevExpress.XtraGrid.Columns.GridColumn clmCariMukellefiyet;
        private DevExpress.XtraBars.BarButtonItem btnEArsivStatuGuncelle;
        private DevExpress.XtraBars.BarButtonItem btnEFaturaStatuGuncelle;
        private DevExpress.XtraBars.BarButtonItem btnYeniGUIDUret;
        private DevExpress.XtraGrid.Columns.GridColumn clmGUID;
        private DevExpress.XtraGrid.Columns.GridColumn clmEFaturaSenaryo;
        private DevExpress.XtraGrid.Columns.GridColumn clmEArsivGonderimSekli;
        private DevExpress.XtraBars.BarButtonItem btnLogoyaAktar;
        private DevExpress.XtraBars.Ribbon.RibbonStatusBar ribbonStatusBar1;
        private DevExpress.XtraBars.BarStaticItem lblFirm;
        private DevExpress.XtraBars.BarStaticItem lblPeriod;
        private DevExpress.XtraBars.BarStaticItem lblDatabase;
        private DevExpress.XtraGrid.Columns.GridColumn clmIrsaliyeYerineGecer;
        private DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit repositoryItemCheckEditIrsaliyeYerineGecer;
        private DevExpress.XtraGrid.Columns.GridColumn clmFaturaTuru;
        private DevExpress.XtraBars.BarStaticItem lblInfo;
        private DevExpress.XtraBars.BarButtonItem btnLisansBilgileri;
        private DevExpress.XtraBars.Ribbon.RibbonPage ribbonPage2;
        private DevExpress.XtraBars.Ribbon.RibbonPageGroup ribbonPageGroup2;
        private DevExpress.XtraBars.BarButtonItem btnTheme;
        private DevExpress.XtraGrid.Columns.GridColumn clmFaturaStatusu;
        private DevExpress.XtraBars.BarButtonItem btnProgramHakkinda;
        private DevExpress.XtraBars.BarButtonItem btnModulFaturaKopyala;
        private DevExpress.XtraBars.Ribbon.RibbonPage ribbonPageModuller;
        private DevExpress.XtraBars.Ribbon.RibbonPageGroup ribbonPageGroupModuller;
        private DevExpress.XtraBars.BarButtonItem btnAyarlar;
        private DevExpress.XtraBars.Ribbon.RibbonPageGroup ribbonPageGroup3;
        private DevExpress.XtraBars.BarButtonItem btnModulSunsetAktarim;
        private DevExpress.XtraBars.BarButtonItem btnModulBelrevelAktarim;
        private DevExpress.XtraBars.Ribbon.RibbonPageGroup ribbonPageGroupAktarim;
        private DevExpress.XtraBars.BarButtonItem btnModulDeltaAktarim;
    }
}
