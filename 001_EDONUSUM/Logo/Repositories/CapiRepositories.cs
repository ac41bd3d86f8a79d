/*
 * Repositories for the system tables, built only by LogoContext since their constructors are
 * internal. The LDOCNUM lookups select templates by DOCTYP 1 to 4, ordered by DOCIDEN then
 * LOGICALREF. SonNumarayiAta updates LASTASGND only when it is null or sorts lower as text.
 * "IRS000042" replaces "IRS000041", but "IRS10" would not replace "IRS9", so the update reliably
 * moves forward only for numbers of equal width.
 */
using System.Collections.Generic;
using Logo.Models;
using Logo.Utils;

namespace Logo.Repositories
{
    public class CapiFirmRepository : Repository<L_CAPIFIRM>
    {
        internal CapiFirmRepository(SqlDatabase db) : base(db, "L_CAPIFIRM") { }

        public List<L_CAPIFIRM> Listele() => Db.Query<L_CAPIFIRM>("SELECT * FROM L_CAPIFIRM ORDER BY NR");
    }

    public class CapiPeriodRepository : Repository<L_CAPIPERIOD>
    {
        internal CapiPeriodRepository(SqlDatabase db) : base(db, "L_CAPIPERIOD") { }

        public List<L_CAPIPERIOD> Listele() => Db.Query<L_CAPIPERIOD>("SELECT * FROM L_CAPIPERIOD ORDER BY FIRMNR, NR");

        /// <summary>
        /// Ordered by period number; an unknown firm gives an empty list.
        /// </summary>
        public List<L_CAPIPERIOD> FirmaDonemleriniAl(int firmNr) => Db.Query<L_CAPIPERIOD>("SELECT * FROM L_CAPIPERIOD WHERE FIRMNR = @p0 ORDER BY NR", firmNr);
    }

    public class LdocnumRepository : Repository<L_LDOCNUM>
    {
        internal LdocnumRepository(SqlDatabase db) : base(db, "L_LDOCNUM") { }

        List<L_LDOCNUM> Sablonlar(int firmNr, int docTyp) => Db.Query<L_LDOCNUM>("SELECT * FROM L_LDOCNUM WHERE FIRMNR = @p0 AND DOCTYP = @p1 ORDER BY DOCIDEN, LOGICALREF", firmNr, docTyp);

        public List<L_LDOCNUM> FaturaSablonlariniBul(int firmNr) => Sablonlar(firmNr, 1);

        public List<L_LDOCNUM> IrsaliyeSablonlariniBul(int firmNr) => Sablonlar(firmNr, 2);

        public List<L_LDOCNUM> EFaturaEArsivSablonlariniBul(int firmNr) => Sablonlar(firmNr, 3);

        public List<L_LDOCNUM> EIrsaliyeSablonBul(int firmNr) => Sablonlar(firmNr, 4);

        /// <summary>Moves the template's last assigned number forward to number.</summary>
        internal void SonNumarayiAta(int logicalRef, string number) =>
            Db.Execute("UPDATE L_LDOCNUM SET LASTASGND = @p0 WHERE LOGICALREF = @p1 AND (LASTASGND IS NULL OR LASTASGND < @p0)", number, logicalRef);
    }
}
