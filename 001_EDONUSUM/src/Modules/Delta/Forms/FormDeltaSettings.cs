/*
 * Settings dialog for the Delta SQL Server connection. On open it fills in server, user and
 * password from DeltaDbSettings, silently tries to list the server's databases, and then shows the
 * saved catalog. The load button relists the databases and shows any error. The OK button first
 * opens a test connection to the chosen catalog and writes the four values back to DeltaDbSettings
 * only if that connection succeeds.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using System.Data.SqlClient;
using E_DONUSUM.Modules.Delta.Data;

namespace E_DONUSUM.Modules.Delta.Forms
{
    /// <summary>
    /// Delta Ayarlar formu
    /// </summary>
    public partial class FormDeltaSettings : Form
    {

        #region C O N S T R U C T O R

        public FormDeltaSettings()
        {
            InitializeComponent();

            Init(); 
        }

        #endregion

        #region M E T H O D S

        void Init()
        {
            teDataSource.Text = DeltaDbSettings.DataSource;
            teUserID.Text = DeltaDbSettings.UserID;
            tePassword.Text = DeltaDbSettings.Password;

            // This runs before the saved catalog is set because listing selects the first
            // database, so setting the text afterwards lets the saved name win. Errors stay silent
            // so the form still opens when the server is unreachable.
            LoadDatabases(false);

            cbDeltaDatabase.Text = DeltaDbSettings.InitialCatalog;
        }

        /// <summary>
        /// With includeDatabase false it connects to master, so databases can be listed before a
        /// catalog is chosen. The timeout here is fixed at 15 seconds.
        /// </summary>
        private string ConnectionString(bool includeDatabase)
        {
            var csb = new SqlConnectionStringBuilder
            {
                DataSource = teDataSource.Text,
                UserID = teUserID.Text,
                Password = tePassword.Text,
                InitialCatalog = (includeDatabase ? cbDeltaDatabase.Text : "master"),
                ConnectTimeout = 15
            };

            return csb.ToString();
        }

        private void LoadDatabases(bool showError)
        {
            try
            {
                // The list is cleared first, so a failed connection leaves it empty.
                cbDeltaDatabase.Properties.Items.Clear();

                using (var conn = new SqlConnection(ConnectionString(false)))
                {
                    conn.Open();

                    using (var cmd = new SqlCommand())
                    {
                        cmd.Connection = conn;
                        // System databases are excluded, and the names come back sorted.
                        cmd.CommandText = "SELECT name FROM master.sys.databases WHERE name NOT IN ('master', 'tempdb', 'model', 'msdb') ORDER BY name";

                        using (var reader = cmd.ExecuteReader())
                        {
                            while (reader.Read())
                            {
                                cbDeltaDatabase.Properties.Items.Add(reader[0].ToString());
                            }

                            if (cbDeltaDatabase.Properties.Items.Count > 0)
                            {
                                cbDeltaDatabase.SelectedIndex = 0;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                if (showError) this.ShowError(ex.Message, "Hata");
            }
        }

        #endregion

        #region E V E N T S

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                // The connection is opened and closed only to prove that the entered values work.
                using (var conn = new SqlConnection(ConnectionString(true)))
                {
                    conn.Open();
                }
            }
            catch (Exception ex)
            {
                this.ShowError(ex.Message, "Hata");
                return;
            }

            // ConnectTimeout is not written here, so the stored value stays unchanged.
            DeltaDbSettings.DataSource = teDataSource.Text;
            DeltaDbSettings.UserID = teUserID.Text;
            DeltaDbSettings.Password = tePassword.Text;
            DeltaDbSettings.InitialCatalog = cbDeltaDatabase.Text;

            this.ShowInfo("Veritabanı bilgileri kaydedildi", "Bilgi");
        }

        private void btnLoadDatabases_Click(object sender, EventArgs e)
        {
            LoadDatabases(true);
        }

        #endregion
    }

}
