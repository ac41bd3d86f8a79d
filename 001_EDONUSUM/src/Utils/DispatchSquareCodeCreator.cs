/*
 * Maps three dispatch types onto two private builders. Create gives a single-line KAREKOD string
 * with seven fixed children. CreateXml gives a KarekodBilgileri element of Name/Value pairs in the
 * caller's cac and cbc namespaces.
 */
using System;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;
using E_DONUSUM.Modules.Belrevel.Models;
using E_DONUSUM.Modules.Delta.models;
using E_DONUSUM.Modules.Sunset.Models;
using Logo.Models;

namespace E_DONUSUM.Utils
{
    /// <summary>
    /// Builds the square code (karekod) of a concrete dispatch: the XML text that is stored with the
    /// dispatch and printed as a QR code, and the element that shows the same data in the printed e-dispatch.
    /// </summary>
    public static class DispatchSquareCodeCreator
    {
        public static string Create(SUNSET_IRSALIYELER dispatch, DateTime date, string ficheNo, string vergiNo)
        {
            return Create(date, ficheNo, vergiNo, dispatch.BETON_ADI, dispatch.NET_MIKTAR, dispatch.KAMYON_PLAKA);
        }

        public static string Create(PR dispatch, DateTime date, string ficheNo, string vergiNo)
        {
            return Create(date, ficheNo, vergiNo, dispatch.RECIPE_NAME, dispatch.QUANTITY, dispatch.TRUCK_L_T);
        }

        public static string Create(DELTA_IRSALIYELER dispatch, DateTime date, string ficheNo, string vergiNo)
        {
            return Create(date, ficheNo, vergiNo, dispatch.Component, dispatch.Net, dispatch.Plate);
        }

        /// <summary>
        /// Twelve pairs, in the order they will appear.
        /// </summary>
        public static XElement CreateXml(XNamespace cac, XNamespace cbc, SUNSET_IRSALIYELER dispatch)
        {
            return CreateXml(cac, cbc,
                ("İrsaliye No", dispatch.IRSALIYE_NO),
                ("Beton", dispatch.BETON_ADI),
                ("Beton Kodu", dispatch.BETON_KODU),
                ("Kıvam", dispatch.BETON_KIVAMI),
                ("Çevre Etki Sınıfı", dispatch.BETON_CEVRE),
                ("Dmax", dispatch.BETON_DMAX),
                ("Miktar", dispatch.NET_MIKTAR),
                ("Döküm", dispatch.DOKUM),
                ("Kamyon Plaka", dispatch.KAMYON_PLAKA),
                ("Pompa Plaka", dispatch.POMPA_PLAKA),
                ("Şoför", dispatch.KAMYON_SOFOR),
                ("Operatör", dispatch.OPERATOR));
        }

        /// <summary>
        /// The operator comes from the operatorName parameter, not the record.
        /// </summary>
        public static XElement CreateXml(XNamespace cac, XNamespace cbc, PR dispatch, string operatorName)
        {
            return CreateXml(cac, cbc,
                ("İrsaliye No", dispatch.NUMBER),
                ("Beton", dispatch.RECIPE_NAME),
                ("Beton Kodu", dispatch.RECIPE_CODE),
                ("Dayanım Sınıfı", dispatch.GRD),
                ("Su/Çimento Oranı", dispatch.WCR),
                ("Miktar", dispatch.QUANTITY),
                ("Döküm", dispatch.DELIV_TYPE),
                ("Kamyon Plaka", dispatch.TRUCK_L_T),
                ("Pompa Plaka", dispatch.P_DRIV_PUMP_LICENSE_TAG),
                ("Şoför", dispatch.DRIV_NAME),
                ("Operatör", operatorName));
        }

        /// <summary>The ship-to place is the weighing's own (Opsiyon3) and the driver the e-dispatch's; shipInfo is not read.</summary>
        public static XElement CreateXml(XNamespace cac, XNamespace cbc, DELTA_IRSALIYELER dispatch, LG_FFF_SHIPINFO shipInfo)
        {
            return CreateXml(cac, cbc,
                ("Sevk No", dispatch.SevkNo),
                ("Malzeme", dispatch.Component),
                ("Miktar", dispatch.Net),
                ("Plaka", dispatch.Plate),
                ("Şoför", $"{dispatch.Sname} {dispatch.Family}".Trim()),
                ("Sevk Yeri", dispatch.Opsiyon3));
        }

        /// <summary>
        /// Date and time use the invariant culture in yyyy-MM-dd and 24-hour HH:mm:ss form. The
        /// text then does not follow the machine's regional settings.
        /// </summary>
        private static string Create(DateTime date, string ficheNo, string vergiNo, string urun, object miktar, string plaka)
        {
            // A null argument yields an empty element such as VKN with no content. LINQ to XML
            // writes a numeric miktar in invariant form, e.g. 12.5 as "12.5".
            return new XElement("KAREKOD",
                new XElement("VKN", vergiNo),
                new XElement("IRSALIYENO", ficheNo),
                new XElement("TARIH", date.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)),
                new XElement("SAAT", date.ToString("HH:mm:ss", CultureInfo.InvariantCulture)),
                new XElement("URUN", urun),
                new XElement("MIKTAR", miktar),
                new XElement("PLAKA", plaka)).ToString(SaveOptions.DisableFormatting);
        }

        /// <summary>
        /// Bilgi elements keep the argument order. A null Deger gives an empty Value element.
        /// </summary>
        private static XElement CreateXml(XNamespace cac, XNamespace cbc, params (string Ad, object Deger)[] bilgiler)
        {
            return new XElement(cac + "KarekodBilgileri",
                bilgiler.Select(x => new XElement(cac + "Bilgi",
                    new XElement(cbc + "Name", x.Ad),
                    new XElement(cbc + "Value", x.Deger))));
        }
    }
}
