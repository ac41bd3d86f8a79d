/*
 * Modal filter dialog that collects a date range and two hide-processed flags for the Belrevel
 * dispatch list. Both dates start at today and both check boxes start checked. Pressing Listele
 * copies the values into FilterModel and sets DialogResult to OK, which closes a modal dialog, so
 * callers should read FilterModel only after that result comes back.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace E_DONUSUM.Modules.Belrevel.Forms
{
    public class FormBelrevelDispatchListFilter : XtraForm
    {
        private LabelControl lblStartDate;
        private LabelControl lblEndDate;
        private DateEdit deStartDate;
        private DateEdit deEndDate;
        private SimpleButton btnOk;
        private GroupControl groupControl1;
        private CheckEdit ceIslenenleriGosterme;
        private CheckEdit cbIslenenCariGosterme;

        /// <summary>
        /// One instance lives for the whole life of the form and is filled in place, never
        /// replaced.
        /// </summary>
        public readonly Modules.Belrevel.Models.BelrevelDispatchListOptions FilterModel = new Modules.Belrevel.Models.BelrevelDispatchListOptions();

        private System.ComponentModel.IContainer components = null;

        public FormBelrevelDispatchListFilter()
        {
            InitializeComponent();
            Init();
        }

        private void Init()
        {
            var now = DateTime.Now;

            deStartDate.EditValue = now.Date;
            deEndDate.EditValue = now.Date;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            // A cleared date editor leaves EditValue null. In that case the warning keeps the
            // dialog open and leaves FilterModel unchanged.
            if (deStartDate.EditValue == null || deEndDate.EditValue == null)
            {
                this.ShowWarning("Tarih alanları gereklidir", "Dikkat");
                return;
            }
            FilterModel.StartDate = (DateTime)deStartDate.EditValue;
            FilterModel.EndDate = (DateTime)deEndDate.EditValue;
            FilterModel.IslenenleriGosterme = ceIslenenleriGosterme.Checked;
            FilterModel.IslenenCariGosterme = cbIslenenCariGosterme.Checked;
            DialogResult = DialogResult.OK;
        }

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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormBelrevelDispatchListFilter));
            this.lblStartDate = new DevExpress.XtraEditors.LabelControl();
            this.lblEndDate = new DevExpress.XtraEditors.LabelControl();
            this.deStartDate = new DevExpress.XtraEditors.DateEdit();
            this.deEndDate = new DevExpress.XtraEditors.DateEdit();
            this.btnOk = new DevExpress.XtraEditors.SimpleButton();
            this.groupControl1 = new DevExpress.XtraEditors.GroupControl();
            this.ceIslenenleriGosterme = new DevExpress.XtraEditors.CheckEdit();
            this.cbIslenenCariGosterme = new DevExpress.XtraEditors.CheckEdit();
            ((System.ComponentModel.ISupportInitialize)(this.deStartDate.Properties.CalendarTimeProperties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.deStartDate.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.deEndDate.Properties.CalendarTimeProperties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.deEndDate.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupControl1)).BeginInit();
            this.groupControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ceIslenenleriGosterme.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbIslenenCariGosterme.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // lblStartDate
            // 
            this.lblStartDate.Location = new System.Drawing.Point(19, 26);
            this.lblStartDate.Name = "lblStartDate";
            this.lblStartDate.Size = new System.Drawing.Size(77, 13);
            this.lblStartDate.TabIndex = 0;
            this.lblStartDate.Text = "Başlangıç Tarihi:";
            // 
            // lblEndDate
            // 
            this.lblEndDate.Location = new System.Drawing.Point(19, 52);
            this.lblEndDate.Name = "lblEndDate";
            this.lblEndDate.Size = new System.Drawing.Size(52, 13);
            this.lblEndDate.TabIndex = 1;
            this.lblEndDate.Text = "Bitiş Tarihi:";
            // 
            // deStartDate
            // 
            this.deStartDate.EditValue = null;
            this.deStartDate.Location = new System.Drawing.Point(106, 23);
            this.deStartDate.Name = "deStartDate";
            this.deStartDate.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.deStartDate.Properties.CalendarTimeProperties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.deStartDate.Properties.Mask.EditMask = "dd.MM.yyyy";
            this.deStartDate.Properties.Mask.UseMaskAsDisplayFormat = true;
            this.deStartDate.Size = new System.Drawing.Size(136, 20);
            this.deStartDate.TabIndex = 2;
            // 
            // deEndDate
            // 
            this.deEndDate.EditValue = null;
            this.deEndDate.Location = new System.Drawing.Point(106, 49);
            this.deEndDate.Name = "deEndDate";
            this.deEndDate.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.deEndDate.Properties.CalendarTimeProperties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.deEndDate.Properties.Mask.EditMask = "dd.MM.yyyy";
            this.deEndDate.Properties.Mask.UseMaskAsDisplayFormat = true;
            this.deEndDate.Size = new System.Drawing.Size(136, 20);
            this.deEndDate.TabIndex = 3;
            // 
            // btnOk
            // 
            this.btnOk.Location = new System.Drawing.Point(84, 154);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(96, 33);
            this.btnOk.TabIndex = 4;
            this.btnOk.Text = "Listele";
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // groupControl1
            // 
            this.groupControl1.Controls.Add(this.ceIslenenleriGosterme);
            this.groupControl1.Controls.Add(this.cbIslenenCariGosterme);
            this.groupControl1.Location = new System.Drawing.Point(54, 77);
            this.groupControl1.Name = "groupControl1";
            this.groupControl1.Size = new System.Drawing.Size(166, 71);
            this.groupControl1.TabIndex = 15;
            this.groupControl1.Text = "İşlenenleri Gösterme";
            // 
            // ceIslenenleriGosterme
            // 
            this.ceIslenenleriGosterme.EditValue = true;
            this.ceIslenenleriGosterme.Location = new System.Drawing.Point(17, 47);
            this.ceIslenenleriGosterme.Name = "ceIslenenleriGosterme";
            this.ceIslenenleriGosterme.Properties.Caption = "E-Irsaliye";
            this.ceIslenenleriGosterme.Size = new System.Drawing.Size(75, 19);
            this.ceIslenenleriGosterme.TabIndex = 13;
            // 
            // cbIslenenCariGosterme
            // 
            this.cbIslenenCariGosterme.EditValue = true;
            this.cbIslenenCariGosterme.Location = new System.Drawing.Point(17, 23);
            this.cbIslenenCariGosterme.Name = "cbIslenenCariGosterme";
            this.cbIslenenCariGosterme.Properties.Caption = "Cari";
            this.cbIslenenCariGosterme.Size = new System.Drawing.Size(75, 19);
            this.cbIslenenCariGosterme.TabIndex = 12;
            // 
            // FormBelrevelDispatchListFilter
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(268, 199);
            this.Controls.Add(this.groupControl1);
            this.Controls.Add(this.btnOk);
            this.Controls.Add(this.deEndDate);
            this.Controls.Add(this.deStartDate);
            this.Controls.Add(this.lblEndDate);
            this.Controls.Add(this.lblStartDate);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FormBelrevelDispatchListFilter";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Filtre - İrsaliye Listele";
            ((System.ComponentModel.ISupportInitialize)(this.deStartDate.Properties.CalendarTimeProperties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.deStartDate.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.deEndDate.Properties.CalendarTimeProperties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.deEndDate.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupControl1)).EndInit();
            this.groupControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.ceIslenenleriGosterme.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbIslenenCariGosterme.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
    }
}
