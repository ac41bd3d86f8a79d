using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using E_DONUSUM.Logging;
using VelveRen;
using Xunit;

namespace E_DONUSUM.Tests
{
    /// <summary>
    /// Points logo.ini and settings.ini beside the test dll at the SQL and licence stand-ins and sets
    /// Program's logger and Logo contexts the way Program.Main does, behind the licence check.
    /// Test classes that use Program take [Collection("Program")].
    /// </summary>
    public sealed class ProgramFixture
    {
        public static readonly string Dir = AppDomain.CurrentDomain.BaseDirectory;

        /// <summary>The SQL Server stand-in's port: SQL_PORT, else 14333.</summary>
        public static readonly string SqlPort = Environment.GetEnvironmentVariable("SQL_PORT") ?? "14333";

        /// <summary>The licence stand-in's port: LISANS_PORT, else 18733.</summary>
        public static readonly string LisansPort = Environment.GetEnvironmentVariable("LISANS_PORT") ?? "18733";

        public ProgramFixture()
        {
            WriteSettings();
            Program.Logger = new TextLogger(Dir, "log.txt");
            string hata = Program.LogoBilgileriniAyarla();
            if (hata != null)
                throw new InvalidOperationException(hata);
        }

        /// <summary>Writes logo.ini (LOGO, firm 1, period 1) and settings.ini (licence stand-in, no default module) anew.</summary>
        public static void WriteSettings()
        {
            File.WriteAllText(Path.Combine(Dir, "logo.ini"),
                $"[DB]\nDataSource=127.0.0.1,{SqlPort}\nUserID=sa\nPassword=sa\nInitialCatalog=LOGO\nFirmNumber=1\nPeriodNumber=1\n");
            File.WriteAllText(Path.Combine(Dir, "settings.ini"),
                $"[SOLRETOR]\nLisansAdresi=127.0.0.1:{LisansPort}\nVarsayilanModul=0\n");
        }

        /// <summary>
        /// Runs the program's own licence check on a fresh 15-day trial; the registration form that the
        /// trial opens is closed unregistered. Program.LisansServisi then holds the trial's licence
        /// (all modules). Returns the check's message (the check itself does not pass).
        /// </summary>
        public static string Trial()
        {
            File.Delete(LisansServisi.LicenseFilePath());
            string hata = null;
            Dialogs.Run(() => hata = Program.LisansKontrolEt(), Dialogs.Close);
            return hata;
        }
    }

    /// <summary>Runs SQL with @p0, @p1, ... on a database of the SQL stand-in; returns the first value.</summary>
    public static class Db
    {
        public static object Run(string database, string sql, params object[] args)
        {
            using (var connection = new SqlConnection($"Data Source=127.0.0.1,{ProgramFixture.SqlPort};Initial Catalog={database};User ID=sa;Password=sa"))
            using (var command = new SqlCommand(sql, connection))
            {
                connection.Open();
                for (int i = 0; i < args.Length; i++)
                    command.Parameters.AddWithValue("@p" + i, args[i] ?? DBNull.Value);
                return command.ExecuteScalar();
            }
        }
    }

    [CollectionDefinition("Program")]
    public class ProgramCollection : ICollectionFixture<ProgramFixture> { }

    /// <summary>
    /// Answers modal forms and message boxes: while the action runs, each modal form that opens is
    /// handed, in order, to the next answer (past the last answer it is closed).
    /// Returns one line a form: "TypeName|caption|message".
    /// </summary>
    public static class Dialogs
    {
        public static readonly Action<Form> Close = f => f.Close();
        public static readonly Action<Form> Ok = f => f.DialogResult = DialogResult.OK;
        public static readonly Action<Form> Yes = f => f.DialogResult = DialogResult.Yes;
        public static readonly Action<Form> No = f => f.DialogResult = DialogResult.No;

        public static List<string> Run(Action action, params Action<Form>[] answers)
        {
            var seen = new List<string>();
            var handled = new HashSet<Form>();
            using (var timer = new Timer { Interval = 50 })
            {
                timer.Tick += (s, e) =>
                {
                    var form = Application.OpenForms.Cast<Form>().Concat(new[] { Form.ActiveForm })
                        .LastOrDefault(f => f != null && f.Modal && f.Visible && !handled.Contains(f));
                    if (form == null)
                        return;
                    handled.Add(form);
                    seen.Add(Describe(form));
                    var answer = seen.Count <= answers.Length ? answers[seen.Count - 1] : Close;
                    form.BeginInvoke(answer, form);
                };
                timer.Start();
                action();
            }
            return seen;
        }

        /// <summary>The message of a message box, or the texts of a form's controls.</summary>
        public static string Describe(Form form)
        {
            var field = form.GetType().GetField("msgbox_text", BindingFlags.Instance | BindingFlags.NonPublic);
            string message = field != null ? (string)field.GetValue(form) : string.Join(" ", Texts(form));
            return form.GetType().Name + "|" + form.Text + "|" + message;
        }

        private static IEnumerable<string> Texts(Control control)
        {
            foreach (Control child in control.Controls)
            {
                if (!string.IsNullOrEmpty(child.Text))
                    yield return child.Text;
                foreach (var text in Texts(child))
                    yield return text;
            }
        }
    }

    /// <summary>Reaches a form's designer fields and event handlers.</summary>
    public static class Ui
    {
        private const BindingFlags Flags = BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public;

        /// <summary>A field, or a property (Visual Basic WithEvents controls), by name.</summary>
        public static T Field<T>(object owner, string name)
        {
            var field = owner.GetType().GetField(name, Flags);
            return (T)(field != null ? field.GetValue(owner) : owner.GetType().GetProperty(name, Flags).GetValue(owner));
        }

        /// <summary>Calls a handler such as "btnTheme_ItemClick" with null sender and arguments.</summary>
        public static void Handler(object owner, string name)
        {
            owner.GetType().GetMethod(name, Flags).Invoke(owner, new object[] { null, null });
        }
    }
}
