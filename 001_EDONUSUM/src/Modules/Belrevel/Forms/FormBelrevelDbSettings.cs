/*
 * Edits the SQL Server settings stored in BelrevelParameters. On opening, it copies the stored
 * server, user and password into the editors, fills the database list without reporting errors,
 * and then restores the stored catalog name. Listing databases goes through master. Saving first
 * opens a connection to the chosen database and writes the four values back only if that
 * connection succeeds.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using System.Data.SqlClient;
using E_DONUSUM.Modules.Belrevel.Data;

namespace E_DONUSUM.Modules.Belrevel.Forms
{
    public partial class FormBelrevelDbSettings : Form
    {

        #region C O N S T R U C T O R

        public FormBelrevelDbSettings()
        {
            InitializeComponent();

            Init();
        }

        #endregion

        #region M E T H O D S

        void Init()
        {
            teDataSource.Text = BelrevelParameters.DataSource;
            teUserID.Text = BelrevelParameters.UserID;
            tePassword.Text = BelrevelParameters.Password;

            // The credentials must already be in the editors before this call, because
            // LoadDatabases builds its connection string from them. The stored catalog is set
            // afterwards so that it replaces the first item LoadDatabases selects.
            LoadDatabases(false);

            cbBelrevelDatabase.Text = BelrevelParameters.InitialCatalog;
        }

        /// <summary>
        /// With includeDatabase false the connection targets master, so the server can be queried
        /// before any catalog is chosen. The connect timeout is 15 seconds.
        /// </summary>
        private string ConnectionString(bool includeDatabase)
        {
            var csb = new SqlConnectionStringBuilder
            {
                DataSource = teDataSource.Text,
                UserID = teUserID.Text,
                Password = tePassword.Text,
                InitialCatalog = (includeDatabase ? cbBelrevelDatabase.Text : "master"),
                ConnectTimeout = 15
            };

            return csb.ToString();
        }

        private void LoadDatabases(bool showError)
        {
            try
            {
                // The list is cleared first, so a failed reload leaves it empty rather than
                // holding names from an earlier server.
                cbBelrevelDatabase.Properties.Items.Clear();

                using (var conn = new SqlConnection(ConnectionString(false)))
                {
                    conn.Open();

                    using (var cmd = new SqlCommand())
                    {
                        cmd.Connection = conn;
                        // The four system databases are excluded, and the rest are returned sorted
                        // by name.
                        cmd.CommandText = "SELECT name FROM master.sys.databases WHERE name NOT IN ('master', 'tempdb', 'model', 'msdb') ORDER BY name";

                        using (var reader = cmd.ExecuteReader())
                        {
                            while (reader.Read())
                            {
                                cbBelrevelDatabase.Properties.Items.Add(reader[0].ToString());
                            }

                            if (cbBelrevelDatabase.Properties.Items.Count > 0)
                            {
                                cbBelrevelDatabase.SelectedIndex = 0;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are ignored when the call comes from Init, so opening the form with
                // unreachable settings shows no message.
                if (showError) this.ShowError(ex.Message, "Hata");
            }
        }

        #endregion

        #region E V E N T S

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                // Opening a connection to the chosen database checks the settings. If it fails,
                // the error is shown and nothing is saved.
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

            BelrevelParameters.DataSource = teDataSource.Text;
            BelrevelParameters.UserID = teUserID.Text;
            BelrevelParameters.Password = tePassword.Text;
            BelrevelParameters.InitialCatalog = cbBelrevelDatabase.Text;

            this.ShowInfo("Veritabanı bilgileri kaydedildi", "Bilgi");
        }

        private void btnLoadDatabases_Click(object sender, EventArgs e)
        {
            LoadDatabases(true);
        }

        #endregion
    }

}
