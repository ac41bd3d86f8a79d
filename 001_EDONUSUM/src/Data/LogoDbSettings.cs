/*
 * Reads and writes database connection values in the DB section of logo.ini in the application
 * folder. Every property calls Utils.Ini on each get and set and caches nothing here, so each read
 * goes back to the file. String setters write an empty string for null, the two numbers are stored
 * as their decimal text and the boolean as 1 or 0.
 */
using System;
using System.IO;

namespace E_DONUSUM.Data
{
    public static class LogoDbSettings
    {
        #region Fields
        private static readonly string PATH = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "logo.ini");
        #endregion

        #region Properties
        public static string DataSource
        {
            get => Utils.Ini.Read("DB", "DataSource", string.Empty, PATH);
            set => Utils.Ini.Write("DB", "DataSource", value ?? string.Empty, PATH);
        }

        public static string UserID
        {
            get => Utils.Ini.Read("DB", "UserID", string.Empty, PATH);
            set => Utils.Ini.Write("DB", "UserID", value ?? string.Empty, PATH);
        }

        public static string Password
        {
            get => Utils.Ini.Read("DB", "Password", string.Empty, PATH);
            set => Utils.Ini.Write("DB", "Password", value ?? string.Empty, PATH);
        }

        public static string InitialCatalog
        {
            get => Utils.Ini.Read("DB", "InitialCatalog", string.Empty, PATH);
            set => Utils.Ini.Write("DB", "InitialCatalog", value ?? string.Empty, PATH);
        }

        public static int FirmNumber
        {
            // "0" is passed as the default text. int.Parse throws FormatException if the stored
            // text is not a whole number, and PeriodNumber behaves the same way.
            get => int.Parse(Utils.Ini.Read("DB", "FirmNumber", "0", PATH));
            set => Utils.Ini.Write("DB", "FirmNumber", value.ToString() ?? string.Empty, PATH);
        }

        public static int PeriodNumber
        {
            get => int.Parse(Utils.Ini.Read("DB", "PeriodNumber", "0", PATH));
            set => Utils.Ini.Write("DB", "PeriodNumber", value.ToString() ?? string.Empty, PATH);
        }

        public static bool GirisOtomatikSec
        {
            // Only the exact text "1" reads as true; "0", empty or any other value reads as false.
            get => Utils.Ini.Read("DB", "GirisOtomatikSecim", "0", PATH) == "1" ? true : false;
            set => Utils.Ini.Write("DB", "GirisOtomatikSecim", (value ? "1" : "0"), PATH);
        }
        #endregion
    }
}
