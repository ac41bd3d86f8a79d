/*
 * Checks helpers from Logo.Core: incrementing the trailing number of a document number, packing a
 * time of day into Logo's integer form, mapping DataTable rows onto objects, and the names that
 * enum values print. Each test builds its input in memory, so none of them needs the test
 * database.
 */
using System;
using System.Data;
using Logo.Core.Extensions;
using Logo.Core.Text;
using Logo.Models;
using Xunit;

namespace Logo.Tests
{
    public class HelperTests
    {
        [Theory]
        [InlineData("IRS000041", "IRS000042")]
        [InlineData("FAT", "FAT1")]
        public void IncrementText_adds_one_to_the_trailing_number_keeping_prefix_and_width(string text, string expected)
        {
            // The trailing digit run goes up by one and keeps its zero padding, so IRS000041
            // becomes IRS000042. A text with no trailing digits, such as FAT, gets 1 appended.
            Assert.Equal(expected, new TextHelper().IncrementText(text));
        }

        [Fact]
        public void Logo_time_is_packed_and_unpacked()
        {
            var time = new TimeSpan(13, 45, 30);
            int packed = time.ToLogoInt32();
            // Hours are multiplied by 2^24, minutes by 2^16 and seconds by 2^8, so the low byte
            // stays zero. For 13:45:30 that is 218103808 + 2949120 + 7680 = 221060608.
            Assert.Equal(13 * 16777216 + 45 * 65536 + 30 * 256, packed);
            Assert.Equal(time, packed.ToLogoTime());
            // 23:59:59, the largest time of day, must also survive the round trip unchanged.
            Assert.Equal(new TimeSpan(23, 59, 59), new TimeSpan(23, 59, 59).ToLogoInt32().ToLogoTime());
        }

        /// <summary>
        /// Most properties have types their columns lack (short from int, float from double, string
        /// from int, an enum from short), so ToList has to convert each value, not just copy it.
        /// </summary>
        public class Row
        {
            public int ID { get; set; }
            public int? STFICHEREF1 { get; set; }
            public short PERYOT { get; set; }
            public float MIKTAR { get; set; }
            public decimal? NEM { get; set; }
            public double? NetTarti { get; set; }
            public string ADI { get; set; }
            public DateTime? TARIH { get; set; }
            public STFICHE_TRCODE TRCODE { get; set; }
            /// <summary>
            /// Computed has no setter, so its same-named column cannot be written; the test only
            /// needs ToList to run without failing on it.
            /// </summary>
            public int Computed => ID * 2;
        }

        [Fact]
        public void ToList_maps_columns_by_name_converting_types_and_nulls_and_skips_renamed_duplicates()
        {
            var table = new DataTable();
            // The column is the lowercase id yet still fills ID, so column names are matched
            // without regard to case.
            table.Columns.Add("id", typeof(int));
            table.Columns.Add("STFICHEREF1", typeof(int));
            table.Columns.Add("PERYOT", typeof(int));
            table.Columns.Add("MIKTAR", typeof(double));
            table.Columns.Add("NEM", typeof(double));
            table.Columns.Add("NetTarti", typeof(decimal));
            table.Columns.Add("ADI", typeof(int));
            table.Columns.Add("TARIH", typeof(DateTime));
            table.Columns.Add("TRCODE", typeof(short));
            // ID1 is the renamed duplicate of ID. Because rows[0].ID stays 7 rather than 99, its
            // value is not mapped.
            table.Columns.Add("ID1", typeof(int));
            table.Columns.Add("Computed", typeof(int));
            table.Rows.Add(7, DBNull.Value, 3, 2.5, 0.25, 12.5m, 42, new DateTime(2026, 12, 1), (short)8, 99, 1);
            // In the second row every column is DBNull except ID, STFICHEREF1, TRCODE and
            // Computed. Nullable properties come back null, and the non-nullable PERYOT falls back
            // to 0.
            table.Rows.Add(8, 15, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, (short)1, DBNull.Value, 1);

            var rows = table.ToList<Row>();

            Assert.Equal(2, rows.Count);
            Assert.Equal(7, rows[0].ID);
            Assert.Null(rows[0].STFICHEREF1);
            Assert.Equal((short)3, rows[0].PERYOT);
            Assert.Equal(2.5f, rows[0].MIKTAR);
            Assert.Equal(0.25m, rows[0].NEM);
            Assert.Equal(12.5, rows[0].NetTarti);
            Assert.Equal("42", rows[0].ADI);
            Assert.Equal(new DateTime(2026, 12, 1), rows[0].TARIH);
            // The short 8 in TRCODE is cast to the enum member that holds that value.
            Assert.Equal(STFICHE_TRCODE.ToptanSatisIrsaliyesi, rows[0].TRCODE);
            Assert.Equal(15, rows[1].STFICHEREF1);
            Assert.Equal((short)0, rows[1].PERYOT);
            Assert.Null(rows[1].NEM);
            Assert.Null(rows[1].ADI);
            Assert.Null(rows[1].TARIH);
        }

        [Fact]
        public void Enum_values_print_the_names_that_lookups_by_name_expect()
        {
            // FicheNumbers, SettingsForm and CopyInvoiceForm find a property by the value's name.
            Assert.Equal("ToptanSatisIrsaliyesi", STFICHE_TRCODE.Toptan_Satis_Irsaliyesi.ToString());
            // These members share one value, and each alias prints the same name: the one the
            // lookups by name search for.
            Assert.Equal("ToptanSatisIrsaliyesi", STFICHE_TRCODE.E_Despatch_Voucher.ToString());
            Assert.Equal("ToptanSatisIrsaliyesi", STFICHE_TRCODE.GonderimIrsaliyesi.ToString());
            // The value is cast directly here, so the test fixes the printed name of that value
            // whichever members hold it.
            Assert.Equal("ToptanSatisFaturasi", ((INVOICE_TRCODE)8).ToString());
            Assert.Equal("KagitFatura", INVOICE_EINVOICE.NONE.ToString());
            Assert.Equal("EFatura", INVOICE_EINVOICE.InvoiceAccepted.ToString());
            Assert.Equal("EArsiv", INVOICE_EINVOICE.UpdateInvoice.ToString());
            Assert.Equal("EArsivInternet", INVOICE_EINVOICE.EINVOICE_IMPORT_OUTGOING_PURCHASE.ToString());
            var dispatchNames = new[] { "SatinalmaIrsaliyesi", "SatinalmaIadeIrsaliyesi", "MustahsilIrsaliyesi", "PerakendeSatisIadeIrsaliyesi", "ToptanSatisIadeIrsaliyesi", "PerakendeSatisIrsaliyesi", "ToptanSatisIrsaliyesi" };
            // Every STFICHE_TRCODE value must print one of the seven names above, so no alias can
            // appear under a name the lookups do not know.
            foreach (STFICHE_TRCODE value in Enum.GetValues(typeof(STFICHE_TRCODE)))
                Assert.Contains(value.ToString(), dispatchNames);
        }
    }
}
