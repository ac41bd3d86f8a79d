// Stand-in for CefSharp's ChromiumWebBrowser (CefSharp.WinForms): a renderer, not rebuilt. It keeps the address
// it is given and shows the page's source as read-only text.
using System.IO;
using System.Windows.Forms;

namespace CefSharp
{
    public static class Cef
    {
        public static bool IsInitialized => true;
    }
}

namespace CefSharp.WinForms
{
    public class ChromiumWebBrowser : Control
    {
        private readonly TextBox _view = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, Dock = DockStyle.Fill };

        public ChromiumWebBrowser(string address)
        {
            Controls.Add(_view);
            Load(address);
        }

        public string Address { get; private set; }

        public string Html => _view.Text;

        public void Load(string address)
        {
            Address = address;
            _view.Text = File.Exists(address) ? File.ReadAllText(address) : "";
        }

        public void LoadHtml(string html)
        {
            _view.Text = html;
        }
    }
}
