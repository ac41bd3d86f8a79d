// Stand-in for CefSharp's ChromiumWebBrowser (CefSharp.WinForms): a renderer, not rebuilt. It keeps the address
// it is given and shows the page's source as read-only text.
using System.IO;
using System.Windows.Forms;

namespace CefSharp
{
    public static class Cef { }
}

namespace CefSharp.WinForms
{
    public class ChromiumWebBrowser : Control
    {
        private readonly TextBox _view = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, Dock = DockStyle.Fill };

        public ChromiumWebBrowser(string address)
        {
            Address = address;
            _view.Text = File.Exists(address) ? File.ReadAllText(address) : "";
            Controls.Add(_view);
        }

        public string Address { get; }
    }
}
