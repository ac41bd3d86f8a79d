/*
 * A flat record for one realized order slip: scalar properties for the slip header, its customer,
 * truck, driver and operator, and the delivered totals, followed by twenty same-shaped blocks of
 * per-material weighing values. Most strings carry a MaxLength limit from DataAnnotations, which
 * acts only when a validator or mapper reads the attribute, since the auto-property setters accept
 * any length. The only behaviour is FisIlendiMi, which reports whether DESC8 holds nothing but
 * digits; every other member is a plain get/set with no cross-checks.
 */
namespace E_DONUSUM.Modules.Belrevel.Models {
    using System.ComponentModel.DataAnnotations;
    using System.Text.RegularExpressions;

    // Gerçekleşen sipariş fişinin toptan bilgisi

    public class PR {

        /// <summary>
        /// Int properties such as this default to 0 when never assigned, so a 0 here cannot be told
        /// apart from a value that was never filled in.
        /// </summary>
        public int NUMBER { get; set; }

        /// <summary>
        /// The date is kept both as this string and as the separate DAY, MONTH and YEAR integers;
        /// nothing in the class keeps the two forms in agreement, so code that changes one must
        /// change the others itself.
        /// </summary>
        [MaxLength(40)]
        public string DATE { get; set; }

        public int DAY { get; set; }

        public int MONTH { get; set; }

        public int YEAR { get; set; }

        /// <summary>
        /// Held as free text up to 40 characters; no time format is parsed or enforced here, and
        /// the same holds for STARTING_TIME and the ARRANGEMENT fields.
        /// </summary>
        [MaxLength(40)]
        public string TIME { get; set; }

        [MaxLength(40)]
        public string DELIV_TYPE { get; set; }

        /// <summary>
        /// The recipe, customer, truck, driver and operator each appear as a number plus a code,
        /// and some also as a name; the class does not check that these fields describe the same
        /// record.
        /// </summary>
        public int RECIPE { get; set; }

        [MaxLength(64)]
        public string RECIPE_NAME { get; set; }

        [MaxLength(24)]
        public string RECIPE_CODE { get; set; }

        /// <summary>
        /// A float carries about seven significant digits, so large values round; for example
        /// 1234567.89 is stored as 1234567.875.
        /// </summary>
        public float UNIT_PRICE { get; set; }

        public int CUST_NO { get; set; }

        [MaxLength(40)]
        public string CUST_CODE { get; set; }

        [MaxLength(40)]
        public string CUST_SITE { get; set; }

        [MaxLength(40)]
        public string CUST_AREA { get; set; }

        public int CUST_DISTANCE { get; set; }

        public int TRUCK_NO { get; set; }

        [MaxLength(40)]
        public string TRUCK_CODE { get; set; }

        public int DRIV_NO { get; set; }

        [MaxLength(40)]
        public string DRIV_CODE { get; set; }

        public int OPER_NO { get; set; }

        [MaxLength(40)]
        public string OPER_CODE { get; set; }

        public int PRODUCTION_NO { get; set; }

        [MaxLength(40)]
        public string STARTING_TIME { get; set; }

        [MaxLength(40)]
        public string ARRANGEMENT_DATE { get; set; }

        [MaxLength(40)]
        public string ARRANGEMENT_TIME { get; set; }

        /// <summary>
        /// This and the two address fields allow 140 characters, which is more than the 40 used by
        /// most strings here.
        /// </summary>
        [MaxLength(140)]
        public string EXPLANATION { get; set; }

        [MaxLength(40)]
        public string NOTE1 { get; set; }

        [MaxLength(40)]
        public string NOTE2 { get; set; }

        [MaxLength(40)]
        public string NOTE3 { get; set; }

        [MaxLength(40)]
        public string NOTE4 { get; set; }

        [MaxLength(40)]
        public string NOTE5 { get; set; }

        public int CODE1 { get; set; }

        public int CODE2 { get; set; }

        public int CUST_DELIV_CODE_NO { get; set; }

        [MaxLength(40)]
        public string SAMPLE_CODE { get; set; }

        /// <summary>
        /// The P_DRIV fields are strings only and, unlike DRIV_NO and DRIV_CODE, have no numeric
        /// counterpart.
        /// </summary>
        [MaxLength(40)]
        public string P_DRIV_CODE { get; set; }

        [MaxLength(40)]
        public string P_DRIV_PUMP_CODE { get; set; }

        [MaxLength(40)]
        public string P_DRIV_PUMP_LICENSE_TAG { get; set; }

        [MaxLength(120)]
        public string CUST_NAME { get; set; }

        [MaxLength(140)]
        public string CUST_ADDRESS { get; set; }

        [MaxLength(40)]
        public string CUST_TAX_ADMIN { get; set; }

        [MaxLength(40)]
        public string CUST_TAX_NO { get; set; }

        [MaxLength(140)]
        public string CUST_DELIV_ADDR { get; set; }

        [MaxLength(100)]
        public string TRUCK_L_T { get; set; }

        [MaxLength(120)]
        public string DRIV_NAME { get; set; }

        [MaxLength(100)]
        public string OPER_NAME { get; set; }

        [MaxLength(100)]
        public string P_DRIV_NAME { get; set; }

        /// <summary>
        /// The totals are stored as given; nothing here derives them from QUANTITY, RET_QUANTITY or
        /// the weighing blocks below.
        /// </summary>
        public float TOTAL_ORDERED { get; set; }

        public float TOTAL_DELIVERED { get; set; }

        public int TOTAL_LOADS { get; set; }

        public float QUANTITY { get; set; }

        public float RET_QUANTITY { get; set; }

        public float TOTAL_AWQ { get; set; }

        public int HMK_3 { get; set; }

        [MaxLength(24)]
        public string GRD { get; set; }

        public float SMP { get; set; }

        [MaxLength(24)]
        public string WCR { get; set; }

        /// <summary>
        /// DESC1 to DESC8 share the same 40-character limit, but DESC8 alone is read by
        /// FisIlendiMi.
        /// </summary>
        [MaxLength(40)]
        public string DESC1 { get; set; }

        [MaxLength(40)]
        public string DESC2 { get; set; }

        [MaxLength(40)]
        public string DESC3 { get; set; }

        [MaxLength(40)]
        public string DESC4 { get; set; }

        [MaxLength(40)]
        public string DESC5 { get; set; }
        [MaxLength(40)]
        public string DESC6 { get; set; }

        [MaxLength(40)]
        public string DESC7 { get; set; }

        [MaxLength(40)]
        public string DESC8 { get; set; }

        /// <summary>
        /// From here on, twenty blocks repeat one shape: a named string followed by GROSS, NET,
        /// NET_REQ, MIX_TIM and BS_CHECK. The numeric suffix runs on across the names, so AGG1 to
        /// AGG6 use 1 to 6, CEM1 to CEM4 use 7 to 10, ASH 11 to 12, WAT1 13, ICE1 14, ADD 15 to 18
        /// and YD 19 to 20.
        /// </summary>
        [MaxLength(40)]
        public string AGG1 { get; set; }

        public int GROSS1 { get; set; }

        public int NET1 { get; set; }

        public int NET_REQ1 { get; set; }

        public int MIX_TIM1 { get; set; }

        public int BS_CHECK1 { get; set; }

        [MaxLength(40)]
        public string AGG2 { get; set; }

        public int GROSS2 { get; set; }

        public int NET2 { get; set; }

        public int NET_REQ2 { get; set; }

        public int MIX_TIM2 { get; set; }

        public int BS_CHECK2 { get; set; }

        [MaxLength(40)]
        public string AGG3 { get; set; }

        public int GROSS3 { get; set; }

        public int NET3 { get; set; }

        public int NET_REQ3 { get; set; }

        public int MIX_TIM3 { get; set; }

        public int BS_CHECK3 { get; set; }

        [MaxLength(40)]
        public string AGG4 { get; set; }

        public int GROSS4 { get; set; }

        public int NET4 { get; set; }

        public int NET_REQ4 { get; set; }

        public int MIX_TIM4 { get; set; }

        public int BS_CHECK4 { get; set; }

        [MaxLength(40)]
        public string AGG5 { get; set; }

        public int GROSS5 { get; set; }

        public int NET5 { get; set; }

        public int NET_REQ5 { get; set; }

        public int MIX_TIM5 { get; set; }

        public int BS_CHECK5 { get; set; }

        [MaxLength(40)]
        public string AGG6 { get; set; }

        public int GROSS6 { get; set; }

        public int NET6 { get; set; }

        public int NET_REQ6 { get; set; }

        public int MIX_TIM6 { get; set; }

        public int BS_CHECK6 { get; set; }

        /// <summary>
        /// CEM1 pairs with the suffix-7 fields, so the values for CEM2 are found in GROSS8, NET8
        /// and so on, not GROSS2.
        /// </summary>
        [MaxLength(40)]
        public string CEM1 { get; set; }

        public int GROSS7 { get; set; }

        public int NET7 { get; set; }

        public int NET_REQ7 { get; set; }

        public int MIX_TIM7 { get; set; }

        public int BS_CHECK7 { get; set; }

        [MaxLength(40)]
        public string CEM2 { get; set; }

        public int GROSS8 { get; set; }

        public int NET8 { get; set; }

        public int NET_REQ8 { get; set; }

        public int MIX_TIM8 { get; set; }

        public int BS_CHECK8 { get; set; }

        [MaxLength(40)]
        public string CEM3 { get; set; }

        public int GROSS9 { get; set; }

        public int NET9 { get; set; }

        public int NET_REQ9 { get; set; }

        public int MIX_TIM9 { get; set; }

        public int BS_CHECK9 { get; set; }

        [MaxLength(40)]
        public string CEM4 { get; set; }

        public int GROSS10 { get; set; }

        public int NET10 { get; set; }

        public int NET_REQ10 { get; set; }

        public int MIX_TIM10 { get; set; }

        public int BS_CHECK10 { get; set; }

        /// <summary>
        /// ASH1 and ASH2 take suffixes 11 and 12.
        /// </summary>
        [MaxLength(40)]
        public string ASH1 { get; set; }

        public int GROSS11 { get; set; }

        public int NET11 { get; set; }

        public int NET_REQ11 { get; set; }

        public int MIX_TIM11 { get; set; }

        public int BS_CHECK11 { get; set; }

        [MaxLength(40)]
        public string ASH2 { get; set; }

        public int GROSS12 { get; set; }

        public int NET12 { get; set; }

        public int NET_REQ12 { get; set; }

        public int MIX_TIM12 { get; set; }

        public int BS_CHECK12 { get; set; }

        /// <summary>
        /// WAT1 has the single block with suffix 13, and ICE1 follows with suffix 14.
        /// </summary>
        [MaxLength(40)]
        public string WAT1 { get; set; }

        public int GROSS13 { get; set; }

        public int NET13 { get; set; }

        public int NET_REQ13 { get; set; }

        public int MIX_TIM13 { get; set; }

        public int BS_CHECK13 { get; set; }

        [MaxLength(40)]
        public string ICE1 { get; set; }

        public int GROSS14 { get; set; }

        public int NET14 { get; set; }

        public int NET_REQ14 { get; set; }

        public int MIX_TIM14 { get; set; }

        public int BS_CHECK14 { get; set; }

        /// <summary>
        /// ADD1 to ADD4 take suffixes 15 to 18.
        /// </summary>
        [MaxLength(40)]
        public string ADD1 { get; set; }

        public int GROSS15 { get; set; }

        public int NET15 { get; set; }

        public int NET_REQ15 { get; set; }

        public int MIX_TIM15 { get; set; }

        public int BS_CHECK15 { get; set; }

        [MaxLength(40)]
        public string ADD2 { get; set; }

        public int GROSS16 { get; set; }

        public int NET16 { get; set; }

        public int NET_REQ16 { get; set; }

        public int MIX_TIM16 { get; set; }

        public int BS_CHECK16 { get; set; }

        [MaxLength(40)]
        public string ADD3 { get; set; }

        public int GROSS17 { get; set; }

        public int NET17 { get; set; }

        public int NET_REQ17 { get; set; }

        public int MIX_TIM17 { get; set; }

        public int BS_CHECK17 { get; set; }

        [MaxLength(40)]
        public string ADD4 { get; set; }

        public int GROSS18 { get; set; }

        public int NET18 { get; set; }

        public int NET_REQ18 { get; set; }

        public int MIX_TIM18 { get; set; }

        public int BS_CHECK18 { get; set; }

        /// <summary>
        /// YD1 and YD2 take suffixes 19 and 20; YD2's block is the last one.
        /// </summary>
        [MaxLength(40)]
        public string YD1 { get; set; }

        public int GROSS19 { get; set; }

        public int NET19 { get; set; }

        public int NET_REQ19 { get; set; }

        public int MIX_TIM19 { get; set; }

        public int BS_CHECK19 { get; set; }

        [MaxLength(40)]
        public string YD2 { get; set; }

        public int GROSS20 { get; set; }

        public int NET20 { get; set; }

        public int NET_REQ20 { get; set; }

        public int MIX_TIM20 { get; set; }

        public int BS_CHECK20 { get; set; }

        /// <summary>
        /// Returns true only when DESC8 is a non-empty run of digits, so a slip counts as processed
        /// only once that field has been set to such a value.
        /// </summary>
        public bool FisIlendiMi() {
            // This guard is needed because Regex.IsMatch throws on a null input; a missing DESC8
            // counts as not processed.
            if (DESC8 == null)
                return false;
            // The pattern needs at least one digit, so "" and " 12" give false while "123" gives
            // true. In .NET, \d also matches non-ASCII Unicode decimal digits, and $ also matches
            // before a final newline, so "123\n" gives true as well.
            return Regex.IsMatch(DESC8, @"^\d+$");
        }


    }
}
