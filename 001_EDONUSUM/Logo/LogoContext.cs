/*
 * Builds the chain of repositories for one Logo database. LogoContext holds the single SqlDatabase
 * and the system-table repositories. GetFirmContext gives a FirmContext whose repositories use
 * LG_{firm}_ table names, and GetPeriodContext on that gives a PeriodContext for
 * LG_{firm}_{period}_ tables. Every level passes the same Db down, so all repositories share the
 * SqlDatabase built from the one connection string. Each Get call builds new repository objects,
 * and nothing is cached.
 */
using Logo.Models;
using Logo.Repositories;
using Logo.Utils;

namespace Logo
{
    /// <summary>The Logo database: the firm, period and number template tables.</summary>
    public class LogoContext
    {
        internal readonly SqlDatabase Db;

        public LogoContext(string connectionString)
        {
            // Db must be set first because each system repository is given it.
            Db = new SqlDatabase(connectionString);
            CAPIFIRM = new CapiFirmRepository(Db);
            CAPIPERIOD = new CapiPeriodRepository(Db);
            LDOCNUM = new LdocnumRepository(Db);
        }

        public CapiFirmRepository CAPIFIRM { get; }
        public CapiPeriodRepository CAPIPERIOD { get; }
        public LdocnumRepository LDOCNUM { get; }

        /// <summary>
        /// Any number is accepted here; the firm number only shapes the table names.
        /// </summary>
        public FirmContext GetFirmContext(int firmNr) => new FirmContext(this, firmNr);
    }

    /// <summary>The tables of one firm, LG_{firm:000}_...</summary>
    public class FirmContext
    {
        internal readonly LogoContext LogoContext;

        internal FirmContext(LogoContext logoContext, int firmNumber)
        {
            LogoContext = logoContext;
            FirmNumber = firmNumber;
            var db = logoContext.Db;
            CLCARD = new ClcardRepository(db, Table("CLCARD"));
            ITEMS = new ItemsRepository(db, Table("ITEMS"));
            UNITSETL = new UnitsetlRepository(db, Table("UNITSETL"));
            SHIPINFO = new ShipinfoRepository(db, Table("SHIPINFO"));
            PAYPLANS = new Repository<LG_FFF_PAYPLANS>(db, Table("PAYPLANS"));
            PAYLINES = new PaylinesRepository(db, Table("PAYLINES"));
        }

        /// <summary>
        /// The number is zero-padded to three digits, so firm 1 gives "LG_001_CLCARD", while firm
        /// 1234 keeps all four digits.
        /// </summary>
        internal string Table(string name) => $"LG_{FirmNumber:000}_{name}";

        public int FirmNumber { get; }
        public ClcardRepository CLCARD { get; }
        public ItemsRepository ITEMS { get; }
        public UnitsetlRepository UNITSETL { get; }
        public ShipinfoRepository SHIPINFO { get; }
        public Repository<LG_FFF_PAYPLANS> PAYPLANS { get; }
        public PaylinesRepository PAYLINES { get; }

        /// <summary>
        /// Each call gives a new PeriodContext with new repositories over the same Db.
        /// </summary>
        public PeriodContext GetPeriodContext(int periodNr) => new PeriodContext(this, periodNr);
    }

    /// <summary>The tables of one period of a firm, LG_{firm:000}_{period:00}_...</summary>
    public class PeriodContext
    {
        internal readonly FirmContext FirmContext;

        internal PeriodContext(FirmContext firmContext, int periodNumber)
        {
            FirmContext = firmContext;
            PeriodNumber = periodNumber;
            var db = firmContext.LogoContext.Db;
            // Invoices get the root LDOCNUM repository so that InvoiceRepository.Guncelle can
            // advance number templates.
            INVOICE = new InvoiceRepository(db, Table("INVOICE"), firmContext.LogoContext.LDOCNUM);
            STFICHE = new StficheRepository(db, Table("STFICHE"));
            EINVOICEDET = new EinvoicedetRepository(db, Table("EINVOICEDET"));
            EARCHIVEDET = new EarchivedetRepository(db, Table("EARCHIVEDET"));
            STLINE = new Repository<LG_FFF_PP_STLINE>(db, Table("STLINE"));
            CLFLINE = new Repository<LG_FFF_PP_CLFLINE>(db, Table("CLFLINE"));
            PAYTRANS = new Repository<LG_FFF_PP_PAYTRANS>(db, Table("PAYTRANS"));
            PERDOC = new Repository<LG_FFF_PP_PERDOC>(db, Table("PERDOC"));
        }

        /// <summary>
        /// Firm 1, period 3 gives "LG_001_03_INVOICE".
        /// </summary>
        string Table(string name) => $"LG_{FirmContext.FirmNumber:000}_{PeriodNumber:00}_{name}";

        public int PeriodNumber { get; }
        public InvoiceRepository INVOICE { get; }
        public StficheRepository STFICHE { get; }
        public EinvoicedetRepository EINVOICEDET { get; }
        public EarchivedetRepository EARCHIVEDET { get; }
        /// <summary>
        /// These line repositories are internal, so only code inside this assembly can reach them.
        /// </summary>
        internal Repository<LG_FFF_PP_STLINE> STLINE { get; }
        internal Repository<LG_FFF_PP_CLFLINE> CLFLINE { get; }
        internal Repository<LG_FFF_PP_PAYTRANS> PAYTRANS { get; }
        internal Repository<LG_FFF_PP_PERDOC> PERDOC { get; }
    }
}
