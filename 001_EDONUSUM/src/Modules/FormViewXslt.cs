/*
 * Shows an XML document rendered through an XSLT stylesheet. LoadHtml transforms the XML into an
 * HTML file, then InitBrowser docks a Chromium browser over the whole form to display that file
 * and disposes the browser when the form closes.
 */
using CefSharp;
using CefSharp.WinForms;
using DevExpress.XtraEditors;
using System;
using System.IO;
using System.Windows.Forms;
using System.Xml.Xsl;

namespace E_DONUSUM.Modules
{
    public partial class FormViewXslt : XtraForm
    {
        private ChromiumWebBrowser _chromiumWebBrowser;

        public FormViewXslt()
        {
            InitializeComponent();
        }

        public void LoadHtml(string fileNameXslt, string fileNameXml)
        {
            // This is a fixed path in the application folder, overwritten on every call, so all
            // open viewers write to the same file.
            string fileNameHtml = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "index.html");

            XslCompiledTransform myXslTrans = new XslCompiledTransform();
            myXslTrans.Load(fileNameXslt);
            myXslTrans.Transform(fileNameXml, fileNameHtml);

            InitBrowser(fileNameHtml);
        }

        private void InitBrowser(string fileNameHtml)
        {
            _chromiumWebBrowser = new ChromiumWebBrowser(fileNameHtml);
            _chromiumWebBrowser.Dock = DockStyle.Fill;
            Controls.Add(_chromiumWebBrowser);
            Closing += (s, e) => _chromiumWebBrowser.Dispose();
        }
    }
}
