namespace E_DONUSUM.Modules.Delta.Forms
{
    partial class FormDeltaDispatchList
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormDeltaDispatchList));
            this.clmilkTArti = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmNetTarti = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmSevkNo = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gridView1 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.dmCDate = new DevExpress.XtraGrid.Columns.GridColumn();
            this.dmCariNo = new DevExpress.XtraGrid.Columns.GridColumn();
            this.dmFirm = new DevExpress.XtraGrid.Columns.GridColumn();
            this.dmMalzemeKodu = new DevExpress.XtraGrid.Columns.GridColumn();
            this.dmComponent = new DevExpress.XtraGrid.Columns.GridColumn();
            this.dmOpsiyon3 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.dmOpsiyon2 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.dmPlate = new DevExpress.XtraGrid.Columns.GridColumn();
            this.dmSname = new DevExpress.XtraGrid.Columns.GridColumn();
            this.dmFamily = new DevExpress.XtraGrid.Columns.GridColumn();
            this.dmTC = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmikinciTarti = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmOpsiyon12 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.clmOpsiyon11 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gridControl1 = new DevExpress.XtraGrid.GridControl();
            this.barManager1 = new DevExpress.XtraBars.BarManager(this.components);
            this.barTools = new DevExpress.XtraBars.Bar();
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
            this.barCheckItem1 = new DevExpress.XtraBars.BarCheckItem();
            this.cboxEIrsaliyeAktarım = new DevExpress.XtraEditors.CheckEdit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboxEIrsaliyeAktarım.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // clmilkTArti
            // 
            this.clmilkTArti.AppearanceHeader.Options.UseTextOptions = true;
            this.clmilkTArti.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmilkTArti.Caption = "İlk Tartı";
            this.clmilkTArti.FieldName = "ilkTArti";
            this.clmilkTArti.Name = "clmilkTArti";
            this.clmilkTArti.UnboundType = DevExpress.Data.UnboundColumnType.Integer;
            this.clmilkTArti.Visible = true;
            this.clmilkTArti.VisibleIndex = 13;
            this.clmilkTArti.Width = 60;
            // 
            // clmNetTarti
            // 
            this.clmNetTarti.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(128)))), ((int)(((byte)(0)))));
            this.clmNetTarti.AppearanceCell.Options.UseBackColor = true;
            this.clmNetTarti.AppearanceHeader.Options.UseTextOptions = true;
            this.clmNetTarti.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmNetTarti.Caption = "Net Tartı";
            this.clmNetTarti.FieldName = "NetTarti";
            this.clmNetTarti.Name = "clmNetTarti";
            this.clmNetTarti.UnboundType = DevExpress.Data.UnboundColumnType.Integer;
            this.clmNetTarti.Visible = true;
            this.clmNetTarti.VisibleIndex = 15;
            this.clmNetTarti.Width = 61;
            // 
            // clmSevkNo
            // 
            this.clmSevkNo.AppearanceHeader.Options.UseTextOptions = true;
            this.clmSevkNo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.clmSevkNo.Caption = "İrsaliye No";
            this.clmSevkNo.FieldName = "SevkNo";
            this.clmSevkNo.Name = "clmSevkNo";
            this.clmSevkNo.Visible = true;
            this.clmSevkNo.VisibleIndex = 2;
            this.clmSevkNo.Width = 72;
            // 
            // gridView1
            // 
            this.gridView1.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.dmCDate,
            this.clmSevkNo,
            this.dmCariNo,
            this.dmFirm,
            this.dmMalzemeKodu,
            this.dmComponent,
            this.dmOpsiyon3,
            this.dmOpsiyon2,
            this.dmPlate,
            this.dmSname,
            this.dmFamily,
            this.dmTC,
            this.clmNetTarti,
            this.clmikinciTarti,
            this.clmilkTArti,
            this.clmOpsiyon12,
            this.clmOpsiyon11});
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
            // dmCDate
            // 
            this.dmCDate.Caption = "Tarih";
            this.dmCDate.FieldName = "CDate";
            this.dmCDate.Name = "dmCDate";
            this.dmCDate.UnboundType = DevExpress.Data.UnboundColumnType.Integer;
            this.dmCDate.Visible = true;
            this.dmCDate.VisibleIndex = 1;
            this.dmCDate.Width = 76;
            // 
            // dmCariNo
            // 
            this.dmCariNo.Caption = "Cari ID";
            this.dmCariNo.FieldName = "CariNo";
            this.dmCariNo.Name = "dmCariNo";
            this.dmCariNo.Visible = true;
            this.dmCariNo.VisibleIndex = 3;
            // 
            // dmFirm
            // 
            this.dmFirm.Caption = "Firma Adı";
            this.dmFirm.FieldName = "Firm";
            this.dmFirm.Name = "dmFirm";
            this.dmFirm.Visible = true;
            this.dmFirm.VisibleIndex = 4;
            this.dmFirm.Width = 184;
            // 
            // dmMalzemeKodu
            // 
            this.dmMalzemeKodu.Caption = "Malzeme Kodu";
            this.dmMalzemeKodu.FieldName = "MalzemeKodu";
            this.dmMalzemeKodu.Name = "dmMalzemeKodu";
            this.dmMalzemeKodu.UnboundType = DevExpress.Data.UnboundColumnType.String;
            this.dmMalzemeKodu.Visible = true;
            this.dmMalzemeKodu.VisibleIndex = 5;
            this.dmMalzemeKodu.Width = 84;
            // 
            // dmComponent
            // 
            this.dmComponent.Caption = "Malzeme";
            this.dmComponent.FieldName = "Component";
            this.dmComponent.Name = "dmComponent";
            this.dmComponent.Visible = true;
            this.dmComponent.VisibleIndex = 6;
            this.dmComponent.Width = 97;
            // 
            // dmOpsiyon3
            // 
            this.dmOpsiyon3.Caption = "Sevkiyet Adersi";
            this.dmOpsiyon3.FieldName = "Opsiyon3";
            this.dmOpsiyon3.Name = "dmOpsiyon3";
            this.dmOpsiyon3.Visible = true;
            this.dmOpsiyon3.VisibleIndex = 7;
            this.dmOpsiyon3.Width = 190;
            // 
            // dmOpsiyon2
            // 
            this.dmOpsiyon2.Caption = "Taşıyıcı ";
            this.dmOpsiyon2.FieldName = "Opsiyon2";
            this.dmOpsiyon2.Name = "dmOpsiyon2";
            this.dmOpsiyon2.Visible = true;
            this.dmOpsiyon2.VisibleIndex = 8;
            this.dmOpsiyon2.Width = 143;
            // 
            // dmPlate
            // 
            this.dmPlate.Caption = "Plaka";
            this.dmPlate.FieldName = "Plate";
            this.dmPlate.Name = "dmPlate";
            this.dmPlate.Visible = true;
            this.dmPlate.VisibleIndex = 9;
            this.dmPlate.Width = 77;
            // 
            // dmSname
            // 
            this.dmSname.Caption = "Surucu Adı";
            this.dmSname.FieldName = "Sname";
            this.dmSname.Name = "dmSname";
            this.dmSname.UnboundType = DevExpress.Data.UnboundColumnType.String;
            this.dmSname.Visible = true;
            this.dmSname.VisibleIndex = 10;
            this.dmSname.Width = 85;
            // 
            // dmFamily
            // 
            this.dmFamily.Caption = "Surucu Soyadı";
            this.dmFamily.FieldName = "Family";
            this.dmFamily.Name = "dmFamily";
            this.dmFamily.Visible = true;
            this.dmFamily.VisibleIndex = 11;
            this.dmFamily.Width = 82;
            // 
            // dmTC
            // 
            this.dmTC.Caption = "Surucu TC";
            this.dmTC.FieldName = "TC";
            this.dmTC.Name = "dmTC";
            this.dmTC.Visible = true;
            this.dmTC.VisibleIndex = 12;
            this.dmTC.Width = 89;
            // 
            // clmikinciTarti
            // 
            this.clmikinciTarti.Caption = "ikinci Tartı";
            this.clmikinciTarti.FieldName = "ikinciTarti";
            this.clmikinciTarti.Name = "clmikinciTarti";
            this.clmikinciTarti.UnboundType = DevExpress.Data.UnboundColumnType.Integer;
            this.clmikinciTarti.Visible = true;
            this.clmikinciTarti.VisibleIndex = 14;
            this.clmikinciTarti.Width = 60;
            // 
            // clmOpsiyon12
            // 
            this.clmOpsiyon12.Caption = "E-İrsaliye";
            this.clmOpsiyon12.FieldName = "Opsiyon12";
            this.clmOpsiyon12.Name = "clmOpsiyon12";
            this.clmOpsiyon12.UnboundType = DevExpress.Data.UnboundColumnType.Integer;
            this.clmOpsiyon12.Visible = true;
            this.clmOpsiyon12.VisibleIndex = 16;
            // 
            // clmOpsiyon11
            // 
            this.clmOpsiyon11.Caption = "Cari";
            this.clmOpsiyon11.FieldName = "Opsiyon11";
            this.clmOpsiyon11.Name = "clmOpsiyon11";
            this.clmOpsiyon11.UnboundType = DevExpress.Data.UnboundColumnType.Integer;
            this.clmOpsiyon11.Visible = true;
            this.clmOpsiyon11.VisibleIndex = 17;
            // 
            // gridControl1
            // 
            this.gridControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gridControl1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(162)));
            this.gridControl1.Location = new System.Drawing.Point(0, 65);
            this.gridControl1.MainView = this.gridView1;
            this.gridControl1.MenuManager = this.barManager1;
            this.gridControl1.Name = "gridControl1";
            this.gridControl1.Size = new System.Drawing.Size(784, 373);
            this.gridControl1.TabIndex = 5;
            this.gridControl1.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView1});
            // 
            // barManager1
            // 
            this.barManager1.Bars.AddRange(new DevExpress.XtraBars.Bar[] {
            this.barTools,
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
            this.barCheckItem1,
            this.btnLogoFisNoGosterCari});
            this.barManager1.MaxItemId = 14;
            this.barManager1.StatusBar = this.bar3;
            // 
            // barTools
            // 
            this.barTools.BarName = "Tools";
            this.barTools.DockCol = 0;
            this.barTools.DockRow = 0;
            this.barTools.DockStyle = DevExpress.XtraBars.BarDockStyle.Top;
            this.barTools.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, this.btnList, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, this.btnYenile, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, this.btnTransferToLogo, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, this.btnSettings, "", true, true, true, 0, null, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, this.btnParametreler, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, this.btnLogoFisNoGoster, "", true, true, true, 0, null, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
            new DevExpress.XtraBars.LinkPersistInfo(this.btnLogoFisNoGosterCari),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, this.btnPrint, "", true, true, true, 0, null, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)});
            this.barTools.OptionsBar.AllowQuickCustomization = false;
            this.barTools.OptionsBar.DrawDragBorder = false;
            this.barTools.OptionsBar.UseWholeRow = true;
            this.barTools.Text = "Tools";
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
            this.btnParametreler.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnParametreler_ItemClick_1);
            // 
            // btnLogoFisNoGoster
            // 
            this.btnLogoFisNoGoster.Caption = "Logo Fiş No Göster";
            this.btnLogoFisNoGoster.Id = 3;
            this.btnLogoFisNoGoster.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnLogoFisNoGoster.ImageOptions.Image")));
            this.btnLogoFisNoGoster.Name = "btnLogoFisNoGoster";
            this.btnLogoFisNoGoster.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnLogoFisNoGoster_ItemClick_1);
            // 
            // btnLogoFisNoGosterCari
            // 
            this.btnLogoFisNoGosterCari.Caption = "Logo Fiş No Göster Cari";
            this.btnLogoFisNoGosterCari.Id = 12;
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
            this.btnPrint.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnPrint_ItemClick_1);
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
            // barCheckItem1
            // 
            this.barCheckItem1.Id = 7;
            this.barCheckItem1.Name = "barCheckItem1";
            // 
            // cboxEIrsaliyeAktarım
            // 
            this.cboxEIrsaliyeAktarım.Location = new System.Drawing.Point(709, 22);
            this.cboxEIrsaliyeAktarım.MenuManager = this.barManager1;
            this.cboxEIrsaliyeAktarım.Name = "cboxEIrsaliyeAktarım";
            this.cboxEIrsaliyeAktarım.Properties.Caption = "E-Irsaliye";
            this.cboxEIrsaliyeAktarım.Size = new System.Drawing.Size(75, 19);
            this.cboxEIrsaliyeAktarım.TabIndex = 11;
            // 
            // FormDeltaDispatchList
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
            this.MinimumSize = new System.Drawing.Size(500, 400);
            this.Name = "FormDeltaDispatchList";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "İrsaliyeler - Delta";
            this.WindowState = System.Windows.Forms.FormWindowState.Maximized;
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboxEIrsaliyeAktarım.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private DevExpress.XtraGrid.Columns.GridColumn clmSevkNo;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView1;
        private DevExpress.XtraGrid.GridControl gridControl1;
        private DevExpress.XtraBars.BarManager barManager1;
        private DevExpress.XtraBars.Bar barTools;
        private DevExpress.XtraBars.BarLargeButtonItem btnList;
        private DevExpress.XtraBars.BarLargeButtonItem btnYenile;
        private DevExpress.XtraBars.BarLargeButtonItem btnTransferToLogo;
        private DevExpress.XtraBars.BarLargeButtonItem btnSettings;
        private DevExpress.XtraBars.BarLargeButtonItem btnParametreler;
        private DevExpress.XtraBars.BarLargeButtonItem btnLogoFisNoGoster;
        private DevExpress.XtraBars.BarLargeButtonItem btnPrint;
        private DevExpress.XtraBars.Bar bar3;
        private DevExpress.XtraBars.BarDockControl barDockControlTop;
        private DevExpress.XtraBars.BarDockControl barDockControlBottom;
        private DevExpress.XtraBars.BarDockControl barDockControlLeft;
        private DevExpress.XtraBars.BarDockControl barDockControlRight;
        private DevExpress.XtraGrid.Columns.GridColumn dmFirm;
        private DevExpress.XtraGrid.Columns.GridColumn dmComponent;
        private DevExpress.XtraGrid.Columns.GridColumn dmPlate;
        private DevExpress.XtraGrid.Columns.GridColumn dmOpsiyon2;
        private DevExpress.XtraGrid.Columns.GridColumn dmCDate;
        private DevExpress.XtraGrid.Columns.GridColumn clmilkTArti;
        private DevExpress.XtraGrid.Columns.GridColumn clmNetTarti;
        private DevExpress.XtraGrid.Columns.GridColumn clmikinciTarti;
        private DevExpress.XtraGrid.Columns.GridColumn dmOpsiyon3;
        private DevExpress.XtraGrid.Columns.GridColumn dmCariNo;
        private DevExpress.XtraGrid.Columns.GridColumn dmFamily;
        private DevExpress.XtraGrid.Columns.GridColumn dmTC;
        private DevExpress.XtraGrid.Columns.GridColumn dmSname;
        private DevExpress.XtraEditors.CheckEdit cboxEIrsaliyeAktarım;
        private DevExpress.XtraBars.BarCheckItem barCheckItem1;
        private DevExpress.XtraGrid.Columns.GridColumn clmOpsiyon11;
        private DevExpress.XtraGrid.Columns.GridColumn dmMalzemeKodu;
        private DevExpress.XtraBars.BarLargeButtonItem btnLogoFisNoGosterCari;
        private DevExpress.XtraGrid.Columns.GridColumn clmOpsiyon12;
    }
}
