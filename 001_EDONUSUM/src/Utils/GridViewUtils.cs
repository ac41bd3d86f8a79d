using System;
using System.IO;
using System.Windows.Forms;
using DevExpress.XtraGrid.Views.Grid;

namespace E_DONUSUM.Utils
{
    public static class GridViewUtils
    {
        /// <summary>
        /// Restores the layout saved for the key now, and saves the view's layout when the owner closes.
        /// Layouts are kept in the layouts folder beside the executable.
        /// </summary>
        public static void SetLayout(GridView view, string layoutKey, Form owner)
        {
            string directory = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "layouts");
            string path = Path.Combine(directory, layoutKey + ".xml");

            if (File.Exists(path))
                view.RestoreLayoutFromXml(path);

            owner.FormClosed += (sender, e) =>
            {
                Directory.CreateDirectory(directory);
                view.SaveLayoutToXml(path);
            };
        }
    }
}
