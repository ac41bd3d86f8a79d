namespace E_DONUSUM.Modules.Sunset.Forms {
    partial class FormSunsetDispatchList {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormSunsetDispatchList));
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
            this.bar3 = new DevExpress.XtraBars.Bar();
            this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
            this.gridControl1 = new DevExpress.XtraGrid.GridControl();
            this.gridView1 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.clmTARIH = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmIRSALIYE_NO = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gridColumn5 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gridColumn6 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gridColumn7 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gridColumn8 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gridColumn9 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmNET_MIKTAR = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmOPERATOR = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmIslenmeDurumu = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmSTFICHEREF1 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmIslenmeDurumuCari = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmSTFICHEREF2 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.cboxEIrsaliyeAktarım = new DevExpress.XtraEditors.CheckEdit();
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboxEIrsaliyeAktarım.Properties)).BeginInit();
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
            this.btnList,
            this.btnTransferToLogo,
            this.btnSettings,
            this.btnLogoFisNoGoster,
            this.btnParametreler,
            this.btnPrint,
            this.btnYenile,
            this.btnLogoFisNoGosterCari});
            this.barManager1.MaxItemId = 8;
            this.barManager1.StatusBar = this.bar3;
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
            this.btnParametreler.Id = 4;
            this.btnParametreler.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnParametreler.ImageOptions.Image")));
            this.btnParametreler.Name = "btnParametreler";
            this.btnParametreler.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnParametreler_ItemClick);
            // 
            // btnLogoFisNoGoster
            // 
            this.btnLogoFisNoGoster.Caption = "Logo Fiş No Göster";
            this.btnLogoFisNoGoster.Id = 3;
            this.btnLogoFisNoGoster.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnLogoFisNoGoster.ImageOptions.Image")));
            this.btnLogoFisNoGoster.Name = "btnLogoFisNoGoster";
            this.btnLogoFisNoGoster.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnLogoFisNoGoster_ItemClick);
            // 
            // btnLogoFisNoGosterCari
            // 
            this.btnLogoFisNoGosterCari.Caption = "Logo Fiş No Göster Cari ";
            this.btnLogoFisNoGosterCari.Id = 7;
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
            // bar3
            // 
            this.bar3.BarName = "Status bar";
            this.bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom;
            this.bar3.DockCol = 0;
            this.bar3.DockRow = 0;
            this.bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom;
            this.bar3.OptionsBar.AllowQuickCustomization = false;
            this.bar3.OptionsBar.DrawDragBorder = false;
            this.bar3.OptionsBar.UseWholeRow = true;
            this.bar3.Text = "Status bar";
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
            this.barDockControlBottom.Location = new System.Drawing.Point(0, 438);
            this.barDockControlBottom.Manager = this.barManager1;
            this.barDockControlBottom.Size = new System.Drawing.Size(784, 23);
            // 
            // barDockControlLeft
            // 
            this.barDockControlLeft.CausesValidation = false;
            this.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left;
            this.barDockControlLeft.Location = new System.Drawing.Point(0, 65);
            this.barDockControlLeft.Manager = this.barManager1;
            this.barDockControlLeft.Size = new System.Drawing.Size(0, 373);
            // 
            // barDockControlRight
            // 
            this.barDockControlRight.CausesValidation = false;
            this.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right;
            this.barDockControlRight.Location = new System.Drawing.Point(784, 65);
            this.barDockControlRight.Manager = this.barManager1;
            this.barDockControlRight.Size = new System.Drawing.Size(0, 373);
            // 
            // gridControl1
            // 
            this.gridControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gridControl1.Location = new System.Drawing.Point(0, 65);
            this.gridControl1.MainView = this.gridView1;
            this.gridControl1.MenuManager = this.barManager1;
            this.gridControl1.Name = "gridControl1";
            this.gridControl1.Size = new System.Drawing.Size(784, 373);
            this.gridControl1.TabIndex = 4;
            this.gridControl1.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView1});
            // 
            // gridView1
            // 
            this.gridView1.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.clmTARIH,
            this.clmIRSALIYE_NO,
            this.gridColumn5,
            this.gridColumn6,
            this.gridColumn7,
            this.gridColumn8,
            this.gridColumn9,
            this.clmNET_MIKTAR,
            this.clmOPERATOR,
            this.clmIslenmeDurumu,
            this.clmSTFICHEREF1,
            this.clmIslenmeDurumuCari,
            this.clmSTFICHEREF2});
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
            this.gridView1.OptionsView.ShowDetailButtons = false;
            this.gridView1.OptionsView.ShowGroupPanel = false;
            this.gridView1.RowStyle += new DevExpress.XtraGrid.Views.Grid.RowStyleEventHandler(this.gridView1_RowStyle);
            // 
            // clmTARIH
            // 
            this.clmTARIH.AppearanceHeader.Options.UseTextOptions = true;
            this.clmTARIH.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmTARIH.Caption = "Tarih";
            this.clmTARIH.FieldName = "TARIH";
            this.clmTARIH.Name = "clmTARIH";
            this.clmTARIH.Visible = true;
            this.clmTARIH.VisibleIndex = 1;
            // 
            // clmIRSALIYE_NO
            // 
            this.clmIRSALIYE_NO.AppearanceHeader.Options.UseTextOptions = true;
            this.clmIRSALIYE_NO.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmIRSALIYE_NO.Caption = "İrsaliye No";
            this.clmIRSALIYE_NO.FieldName = "IRSALIYE_NO";
            this.clmIRSALIYE_NO.Name = "clmIRSALIYE_NO";
            this.clmIRSALIYE_NO.Visible = true;
            this.clmIRSALIYE_NO.VisibleIndex = 2;
            // 
            // gridColumn5
            // 
            this.gridColumn5.AppearanceHeader.Options.UseTextOptions = true;
            this.gridColumn5.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.gridColumn5.Caption = "Cari No";
            this.gridColumn5.FieldName = "MUSTERI.CARINO";
            this.gridColumn5.Name = "gridColumn5";
            this.gridColumn5.Visible = true;
            this.gridColumn5.VisibleIndex = 3;
            // 
            // gridColumn6
            // 
            this.gridColumn6.AppearanceHeader.Options.UseTextOptions = true;
            this.gridColumn6.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.gridColumn6.Caption = "Cari Ünvan";
            this.gridColumn6.FieldName = "MUSTERI.ADI";
            this.gridColumn6.Name = "gridColumn6";
            this.gridColumn6.Visible = true;
            this.gridColumn6.VisibleIndex = 4;
            // 
            // gridColumn7
            // 
            this.gridColumn7.AppearanceHeader.Options.UseTextOptions = true;
            this.gridColumn7.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.gridColumn7.Caption = "Beton Türü";
            this.gridColumn7.FieldName = "BETON_TURU";
            this.gridColumn7.Name = "gridColumn7";
            this.gridColumn7.Visible = true;
            this.gridColumn7.VisibleIndex = 5;
            // 
            // gridColumn8
            // 
            this.gridColumn8.AppearanceHeader.Options.UseTextOptions = true;
            this.gridColumn8.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.gridColumn8.Caption = "Beton Kodu";
            this.gridColumn8.FieldName = "BETON_KODU";
            this.gridColumn8.Name = "gridColumn8";
            this.gridColumn8.Visible = true;
            this.gridColumn8.VisibleIndex = 6;
            // 
            // gridColumn9
            // 
            this.gridColumn9.AppearanceHeader.Options.UseTextOptions = true;
            this.gridColumn9.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.gridColumn9.Caption = "Beton Adı";
            this.gridColumn9.FieldName = "BETON_ADI";
            this.gridColumn9.Name = "gridColumn9";
            this.gridColumn9.Visible = true;
            this.gridColumn9.VisibleIndex = 7;
            // 
            // clmNET_MIKTAR
            // 
            this.clmNET_MIKTAR.AppearanceHeader.Options.UseTextOptions = true;
            this.clmNET_MIKTAR.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmNET_MIKTAR.Caption = "Net Miktar";
            this.clmNET_MIKTAR.FieldName = "NET_MIKTAR";
            this.clmNET_MIKTAR.Name = "clmNET_MIKTAR";
            this.clmNET_MIKTAR.Visible = true;
            this.clmNET_MIKTAR.VisibleIndex = 8;
            // 
            // clmOPERATOR
            // 
            this.clmOPERATOR.AppearanceHeader.Options.UseTextOptions = true;
            this.clmOPERATOR.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmOPERATOR.Caption = "Operatör";
            this.clmOPERATOR.FieldName = "OPERATOR";
            this.clmOPERATOR.Name = "clmOPERATOR";
            this.clmOPERATOR.Visible = true;
            this.clmOPERATOR.VisibleIndex = 9;
            // 
            // clmIslenmeDurumu
            // 
            this.clmIslenmeDurumu.AppearanceHeader.Options.UseTextOptions = true;
            this.clmIslenmeDurumu.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmIslenmeDurumu.Caption = "Durum irsaliye";
            this.clmIslenmeDurumu.FieldName = "clmIslenmeDurumu";
            this.clmIslenmeDurumu.Name = "clmIslenmeDurumu";
            this.clmIslenmeDurumu.UnboundExpression = "Iif([STFICHEREF1] > 0, 'İşlendi', 'İşlenmedi')";
            this.clmIslenmeDurumu.UnboundType = DevExpress.Data.UnboundColumnType.String;
            this.clmIslenmeDurumu.Visible = true;
            this.clmIslenmeDurumu.VisibleIndex = 10;
            // 
            // clmSTFICHEREF1
            // 
            this.clmSTFICHEREF1.AppearanceHeader.Options.UseTextOptions = true;
            this.clmSTFICHEREF1.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmSTFICHEREF1.Caption = "STFICHEREF1";
            this.clmSTFICHEREF1.FieldName = "STFICHEREF1";
            this.clmSTFICHEREF1.Name = "clmSTFICHEREF1";
            this.clmSTFICHEREF1.OptionsColumn.ShowInCustomizationForm = false;
            // 
            // clmIslenmeDurumuCari
            // 
            this.clmIslenmeDurumuCari.AppearanceHeader.Options.UseTextOptions = true;
            this.clmIslenmeDurumuCari.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmIslenmeDurumuCari.Caption = "Durum Cari";
            this.clmIslenmeDurumuCari.FieldName = "clmIslenmeDurumuCari";
            this.clmIslenmeDurumuCari.Name = "clmIslenmeDurumuCari";
            this.clmIslenmeDurumuCari.UnboundExpression = "Iif([STFICHEREF2] > 0, 'İşlendi', 'İşlenmedi')";
            this.clmIslenmeDurumuCari.UnboundType = DevExpress.Data.UnboundColumnType.String;
            this.clmIslenmeDurumuCari.Visible = true;
            this.clmIslenmeDurumuCari.VisibleIndex = 11;
            // 
            // clmSTFICHEREF2
            // 
            this.clmSTFICHEREF2.AppearanceHeader.Options.UseTextOptions = true;
            this.clmSTFICHEREF2.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmSTFICHEREF2.Caption = "STFICHEREF2";
            this.clmSTFICHEREF2.FieldName = "STFICHEREF2";
            this.clmSTFICHEREF2.Name = "clmSTFICHEREF2";
            this.clmSTFICHEREF2.OptionsColumn.ShowInCustomizationForm = false;
            // 
            // cboxEIrsaliyeAktarım
            // 
            this.cboxEIrsaliyeAktarım.Location = new System.Drawing.Point(709, 21);
            this.cboxEIrsaliyeAktarım.MenuManager = this.barManager1;
            this.cboxEIrsaliyeAktarım.Name = "cboxEIrsaliyeAktarım";
            this.cboxEIrsaliyeAktarım.Properties.Caption = "E-Irsaliye";
            this.cboxEIrsaliyeAktarım.Size = new System.Drawing.Size(75, 19);
            this.cboxEIrsaliyeAktarım.TabIndex = 12;
            // 
            // FormSunsetDispatchList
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
            this.Name = "FormSunsetDispatchList";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "İrsaliyeler - Sunset";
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
        private DevExpress.XtraBars.Bar bar3;
        private DevExpress.XtraBars.BarDockControl barDockControlTop;
        private DevExpress.XtraBars.BarDockControl barDockControlBottom;
        private DevExpress.XtraBars.BarDockControl barDockControlLeft;
        private DevExpress.XtraBars.BarDockControl barDockControlRight;
        private DevExpress.XtraBars.BarLargeButtonItem btnList;
        private DevExpress.XtraBars.BarLargeButtonItem btnTransferToLogo;
        private DevExpress.XtraBars.BarLargeButtonItem btnSettings;
        private DevExpress.XtraGrid.GridControl gridControl1;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView1;
        private DevExpress.XtraGrid.Columns.GridColumn clmIRSALIYE_NO;
        private DevExpress.XtraGrid.Columns.GridColumn clmTARIH;
        private DevExpress.XtraGrid.Columns.GridColumn clmNET_MIKTAR;
        private DevExpress.XtraGrid.Columns.GridColumn clmOPERATOR;
        private DevExpress.XtraGrid.Columns.GridColumn gridColumn5;
        private DevExpress.XtraGrid.Columns.GridColumn gridColumn6;
        private DevExpress.XtraGrid.Columns.GridColumn gridColumn7;
        private DevExpress.XtraGrid.Columns.GridColumn gridColumn8;
        private DevExpress.XtraGrid.Columns.GridColumn gridColumn9;
        private DevExpress.XtraGrid.Columns.GridColumn clmIslenmeDurumu;
        private DevExpress.XtraGrid.Columns.GridColumn clmSTFICHEREF1;
        private DevExpress.XtraBars.BarLargeButtonItem btnLogoFisNoGoster;
        private DevExpress.XtraBars.BarLargeButtonItem btnParametreler;
        private DevExpress.XtraBars.BarLargeButtonItem btnPrint;
        private DevExpress.XtraBars.BarLargeButtonItem btnYenile;
        private DevExpress.XtraBars.BarLargeButtonItem btnLogoFisNoGosterCari;
        private DevExpress.XtraEditors.CheckEdit cboxEIrsaliyeAktarım;
        private DevExpress.XtraGrid.Columns.GridColumn clmIslenmeDurumuCari;
        private DevExpress.XtraGrid.Columns.GridColumn clmSTFICHEREF2;
    }
}
