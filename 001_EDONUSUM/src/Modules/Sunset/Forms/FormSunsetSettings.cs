/*
 * Edits the Sunset SQL Server connection and stores it in SunsetDbSettings. The constructor copies
 * the stored values into the editors and quietly tries to list the server's databases. The load
 * button repeats that listing and shows any error. OK saves only after a connection to the chosen
 * database opens.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using System.Data.SqlClient;
using E_DONUSUM.Modules.Sunset.Data;

namespace E_DONUSUM.Modules.Sunset.Forms
{
    public partial class FormSunsetSettings : Form
    {

        #region C O N S T R U C T O R

        public FormSunsetSettings()
        {
            InitializeComponent();

            Init();
        }

        #endregion

        #region M E T H O D S

        void Init()
        {
            teDataSource.Text = SunsetDbSettings.DataSource;
            teUserID.Text = SunsetDbSettings.UserID;
            tePassword.Text = SunsetDbSettings.Password;

            // Runs silently, so an unreachable server at startup just leaves the list empty.
            LoadDatabases(false);

            // Set after the list load, so the saved catalog replaces the first-item selection even
            // when the name is not in the list.
            cbSunsetDatabase.Text = SunsetDbSettings.InitialCatalog;
        }

        /// <summary>
        /// With includeDatabase false it connects to master. The database list can then be read
        /// before any catalog is chosen.
        /// </summary>
        private string ConnectionString(bool includeDatabase)
        {
            var csb = new SqlConnectionStringBuilder
            {
                DataSource = teDataSource.Text,
                UserID = teUserID.Text,
                Password = tePassword.Text,
                InitialCatalog = (includeDatabase ? cbSunsetDatabase.Text : "master"),
                ConnectTimeout = 15
            };

            return csb.ToString();
        }

        private void LoadDatabases(bool showError)
        {
            try
            {
                // Cleared before connecting, so a failed load leaves an empty list rather than
                // stale names from another server.
                cbSunsetDatabase.Properties.Items.Clear();

                using (var conn = new SqlConnection(ConnectionString(false)))
                {
                    conn.Open();

                    using (var cmd = new SqlCommand())
                    {
                        cmd.Connection = conn;
                        // Leaves out the four system databases, so only user databases are
                        // offered.
                        cmd.CommandText = "SELECT name FROM master.sys.databases WHERE name NOT IN ('master', 'tempdb', 'model', 'msdb') ORDER BY name";

                        using (var reader = cmd.ExecuteReader())
                        {
                            while (reader.Read())
                            {
                                cbSunsetDatabase.Properties.Items.Add(reader[0].ToString());
                            }

                            if (cbSunsetDatabase.Properties.Items.Count > 0)
                            {
                                cbSunsetDatabase.SelectedIndex = 0;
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
                using (var conn = new SqlConnection(ConnectionString(true)))
                {
                    // Opened only as a test and disposed at once; an open failure skips the save
                    // below.
                    conn.Open();
                }
            }
            catch (Exception ex)
            {
                this.ShowError(ex.Message, "Hata");
                return;
            }

            // Reached only after the test connection succeeded, so settings that fail to connect
            // are never stored.
            SunsetDbSettings.DataSource = teDataSource.Text;
            SunsetDbSettings.UserID = teUserID.Text;
            SunsetDbSettings.Password = tePassword.Text;
            SunsetDbSettings.InitialCatalog = cbSunsetDatabase.Text;

            this.ShowInfo("Veritabanı bilgileri kaydedildi", "Bilgi");
        }

        private void btnLoadDatabases_Click(object sender, EventArgs e)
        {
            LoadDatabases(true);
        }

        #endregion
    }

}
