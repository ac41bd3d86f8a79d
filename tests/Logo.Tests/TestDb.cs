using System;
using System.Linq;
using Logo;
using Logo.Models;

namespace Logo.Tests
{
    /// <summary>
    /// The SQL Server stand-in's LOGO database (firm 001, period 01; port 14333 unless SQL_PORT
    /// says otherwise). Tests make their own rows, with numbers under a prefix of their own.
    /// </summary>
    static class TestDb
    {
        static readonly Random Random = new Random();

        public static string ConnectionString =>
            $"Data Source=127.0.0.1,{Environment.GetEnvironmentVariable("SQL_PORT") ?? "14333"};Initial Catalog=LOGO;User ID=sa;Password=sa";

        public static LogoContext Logo() => new LogoContext(ConnectionString);

        public static PeriodContext Period() => Logo().GetFirmContext(1).GetPeriodContext(1);

        /// <summary>Three random capitals, e.g. "QZK".</summary>
        public static string Prefix()
        {
            lock (Random)
                return new string(new[] { 0, 1, 2 }.Select(_ => (char)('A' + Random.Next(26))).ToArray());
        }

        public static L_LDOCNUM Template(LogoContext logo, short docTyp, short docIden, string lastAssigned)
        {
            var template = new L_LDOCNUM { FIRMNR = 1, DOCTYP = docTyp, DOCIDEN = docIden, FIRSTNUM = lastAssigned, LASTASGND = lastAssigned, EFFSDATE = new DateTime(2020, 1, 1), EFFEDATE = new DateTime(2099, 12, 31) };
            logo.LDOCNUM.Ekle(template);
            return template;
        }
    }
}
