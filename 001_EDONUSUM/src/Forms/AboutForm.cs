/*
 * Shows a read-only help dialog. The constructor builds the designer controls, and Init then fills
 * the memo with fixed Turkish text covering invoice list rules, row colours and the invoice-copy
 * module. The Shown handler moves focus to the close button. The designer part also sets that
 * button as CancelButton, so Escape closes the dialog.
 */
namespace E_DONUSUM.Forms
{
    public partial class AboutForm : DevExpress.XtraEditors.XtraForm
    {
        public AboutForm()
        {
            this.InitializeComponent();
            // Init has to run after InitializeComponent, because meInfo is created there; calling
            // it earlier would dereference a null field.
            Init();
        }

        private void Init()
        {
            // The whole help text is one concatenated string. A doubled Environment.NewLine leaves
            // a blank line between sections, and leading spaces give the indentation, since the
            // memo applies no formatting of its own.
            this.meInfo.Text = "CONTOSO E-DÖNÜŞÜM PROGRAMI HAKKINDA" + System.Environment.NewLine + System.Environment.NewLine +
                               "Fatura listesine cari hesabı olmayan faturalar listelenmez." + System.Environment.NewLine + System.Environment.NewLine +
                               "Renkler:" + System.Environment.NewLine +
                               "    - Yeşil: Statüleme veya GUID değişikliği yapılabilir ve Logo'ya aktarılabilir." + System.Environment.NewLine +
                               "    - Mavi: Sadece GUID değişikliği yapılabilir ve LOGO'ya aktarılabilir." + System.Environment.NewLine +
                               "    - Mor (Kalın): Sadece görüntüleme amacı ile listelenir. (Mevcut statüsünden olayı) Herhangi bir işlem yapılamaz." + System.Environment.NewLine + System.Environment.NewLine +
                               "'İrsaliye Yerine Geçer' değerinin içi dolu olması durumu:" + System.Environment.NewLine +
                               "    - Faturaya cari hesap tanımlı değilse" + System.Environment.NewLine +
                               "    - Cari hesabın e-arşiv mükellefi olması ve faturanın e-arşiv detay tablosunda kaydının bulunmaması durumunda olur" + System.Environment.NewLine + System.Environment.NewLine +

                               "MODÜLLER" + System.Environment.NewLine + System.Environment.NewLine +
                               "    Fatura Kopyalama" + System.Environment.NewLine + System.Environment.NewLine +
                               "        'Faturaları Hazırla' butonu:" + System.Environment.NewLine +
                               "            - Faturanın tüm bilgilerini alır" + System.Environment.NewLine +
                               "            - Yeni fiş numaraları atar" + System.Environment.NewLine +
                               "            - Tarihleri günün tarihine ayarlar" + System.Environment.NewLine +
                               "            - Yeni GUID değerleri atar" + System.Environment.NewLine +
                               "            - E-fatura statülerini ayarlar" + System.Environment.NewLine + System.Environment.NewLine +
                               "        Cari Hesap kartında Ödeme Planı alanı dolu ise ve ödeme planı tanımı 1 satırdan oluşuyorsa ödeme kopyalanan faturaya ödeme planı tanımlanır." + System.Environment.NewLine + System.Environment.NewLine;

            // Appended last, so the text ends on this line with no trailing line break.
            this.meInfo.Text += "www.contoso.example";
            // Collapses the selection to an empty range at position 0, so the memo opens scrolled
            // to the top with no text highlighted.
            this.meInfo.Select(0, 0);
        }

        private void AboutForm_Shown(object sender, System.EventArgs e)
        {
            // Done in Shown rather than the constructor because a control can take focus only once
            // the form is visible; without it, focus would start in the memo, which has TabIndex
            // 0.
            this.btnCancel.Focus();
        }
    }
}
