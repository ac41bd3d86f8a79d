/*
 * Builds a small dialog that lists every skin name registered with the DevExpress SkinManager.
 * When the button is clicked, it applies the selected name to the application-wide default look
 * and feel.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Skins;
using DevExpress.XtraEditors;

namespace E_DONUSUM.Forms
{
    /// <summary>
    /// Lists the skins; the one chosen with Tamam is set on UserLookAndFeel.Default.
    /// </summary>
    public class ThemeForm : XtraForm
    {
        private readonly ListBox lbSkins = new ListBox { Dock = DockStyle.Fill };
        /// <summary>
        /// Because DialogResult is OK, the button also closes the dialog after its Click handler
        /// runs when the form is shown modally.
        /// </summary>
        private readonly Button btnOk = new Button { Text = "Tamam", Dock = DockStyle.Bottom, DialogResult = DialogResult.OK };

        public ThemeForm()
        {
            Text = "Tema";
            ClientSize = new Size(260, 320);
            StartPosition = FormStartPosition.CenterParent;

            foreach (SkinContainer skin in SkinManager.Default.Skins)
                lbSkins.Items.Add(skin.SkinName);
            // Preselects the skin that is currently in use.
            lbSkins.SelectedItem = UserLookAndFeel.Default.SkinName;

            btnOk.Click += btnOk_Click;
            Controls.Add(lbSkins);
            Controls.Add(btnOk);
            AcceptButton = btnOk;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            // If nothing is selected, the current skin is left unchanged.
            if (lbSkins.SelectedItem != null)
                UserLookAndFeel.Default.SetSkinStyle((string)lbSkins.SelectedItem);
        }
    }
}
