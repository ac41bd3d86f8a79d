/*
 * Shortcuts that show a modal message box owned by the given form, with a fixed icon and a default
 * caption. Only AskQuestion returns a value: true exactly when Yes is clicked, and false for No or
 * when the box is closed.
 */
using System.Windows.Forms;

namespace E_DONUSUM
{
    public static class FormExtensions
    {
        public static void ShowWarning(this Form form, string text, string caption = "Dikkat")
        {
            MessageBox.Show(form, text, caption, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        public static void ShowError(this Form form, string text, string caption = "Hata")
        {
            MessageBox.Show(form, text, caption, MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        public static void ShowInfo(this Form form, string text, string caption = "Bilgi")
        {
            MessageBox.Show(form, text, caption, MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        public static bool AskQuestion(this Form form, string text, string caption = "Soru")
        {
            return MessageBox.Show(form, text, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes;
        }
    }
}
