/*
 * Builds a UBL-TR e-dispatch document from a stock fiche that already has its related records
 * attached. ToEXml reads only what is on the fiche: lines with items and units, customer card,
 * shipping info and e-dispatch detail. The caller therefore has to load these first, for example
 * with DispatchService.StokFisiBul. A related record that is missing leaves its elements empty
 * instead of throwing. Party and Address are shared by the supplier, customer and delivery blocks,
 * so those blocks have the same shape.
 */
using System;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;
using Logo.Core.Extensions;
using Logo.Models;

namespace Logo.Xml
{
    // UBL-TR DespatchAdvice (e-dispatch) written by ToEXml; root namespace
    // urn:oasis:names:specification:ubl:schema:xsd:DespatchAdvice-2, prefixes cac and cbc declared on the root.
    // /DespatchAdvice/
    //   cbc:UBLVersionID, cbc:CustomizationID, cbc:ProfileID, cbc:ID (FICHENO), cbc:CopyIndicator, cbc:UUID (GUID),
    //   cbc:IssueDate (yyyy-MM-dd), cbc:IssueTime (HH:mm:ss), cbc:DespatchAdviceTypeCode (SEVK), cbc:LineCountNumeric
    //   cac:AdditionalDocumentReference (one per reference): cbc:ID, cbc:IssueDate, cbc:DocumentType,
    //     cac:Attachment/cbc:EmbeddedDocumentBinaryObject (base64 text; @mimeCode @filename @encodingCode @characterSetCode)
    //   cac:DespatchSupplierParty/cac:Party (firm) and cac:DeliveryCustomerParty/cac:Party (customer):
    //     cac:PartyIdentification/cbc:ID[@schemeID=VKN|TCKN], cac:PartyName/cbc:Name,
    //     cac:PostalAddress/(cbc:StreetName, cbc:CitySubdivisionName, cbc:CityName, cbc:PostalZone, cac:Country/cbc:Name),
    //     cac:PartyTaxScheme/cac:TaxScheme/cbc:Name (tax office)
    //   cac:Shipment: cbc:ID,
    //     cac:ShipmentStage/cac:TransportMeans/cac:RoadTransport/cbc:LicensePlateID[@schemeID=PLAKA],
    //     cac:ShipmentStage/cac:DriverPerson/(cbc:FirstName, cbc:FamilyName, cbc:Title, cbc:NationalityID),
    //     cac:Delivery/cac:DeliveryAddress/(cbc:ID, cbc:StreetName, cbc:CitySubdivisionName, cbc:CityName, cbc:PostalZone, cac:Country/cbc:Name),
    //     cac:Delivery/cac:CarrierParty/cac:PartyIdentification/cbc:ID (carrier code),
    //     cac:Delivery/cac:Despatch/(cbc:ActualDespatchDate, cbc:ActualDespatchTime)
    //   cac:DespatchLine (one per line): cbc:ID, cbc:DeliveredQuantity[@unitCode], cac:OrderLineReference/cbc:LineID,
    //     cac:Item/(cbc:Name, cac:SellersItemIdentification/cbc:ID)
    public static class EXmlExtensions
    {
        static readonly XNamespace Ns = "urn:oasis:names:specification:ubl:schema:xsd:DespatchAdvice-2";
        static readonly XNamespace Cac = "urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2";
        static readonly XNamespace Cbc = "urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2";

        /// <summary>
        /// A null firm leaves every supplier element empty.
        /// </summary>
        public static XDocument ToEXml(this LG_FFF_PP_STFICHE fiche, L_CAPIFIRM firm, AdditionalDocumentReference[] references)
        {
            // A null line list counts as empty, giving LineCountNumeric 0 and no DespatchLine
            // elements.
            var lines = fiche.STLINES ?? new System.Collections.Generic.List<LG_FFF_PP_STLINE>();
            var time = fiche.FTIME.ToLogoTime().ToString(@"hh\:mm\:ss");
            var customer = fiche.CLCARD;
            var ship = fiche.SHIPINFO;
            // The e-dispatch detail holds the plate and first-driver fields used in ShipmentStage.
            var driver = fiche.EINVOICEDET;
            // A null references array adds no attachments; a missing MIME code or file name
            // becomes an empty attribute. The customer is identified by TAXNR, or by TCKNO when
            // TAXNR is empty. The supplier name prefers TITLE over NAME. The delivery address
            // comes from SHIPINFO, with its CODE as ID, when loaded, and otherwise from the
            // customer card without an ID. Lines are numbered from 1 in list order, and the same
            // number is used as the order line reference. The unit code prefers GLOBALCODE over
            // CODE, and quantities use the invariant culture, so 2.5 is never written as 2,5.
            var root = new XElement(Ns + "DespatchAdvice",
                new XAttribute(XNamespace.Xmlns + "cac", Cac),
                new XAttribute(XNamespace.Xmlns + "cbc", Cbc),
                new XElement(Cbc + "UBLVersionID", "2.1"),
                new XElement(Cbc + "CustomizationID", "TR1.2.1"),
                new XElement(Cbc + "ProfileID", "TEMELIRSALIYE"),
                new XElement(Cbc + "ID", fiche.FICHENO),
                new XElement(Cbc + "CopyIndicator", "false"),
                new XElement(Cbc + "UUID", fiche.GUID),
                new XElement(Cbc + "IssueDate", Date(fiche.DATE_)),
                new XElement(Cbc + "IssueTime", time),
                new XElement(Cbc + "DespatchAdviceTypeCode", "SEVK"),
                new XElement(Cbc + "LineCountNumeric", lines.Count),
                (references ?? new AdditionalDocumentReference[0]).Select(r => new XElement(Cac + "AdditionalDocumentReference",
                    new XElement(Cbc + "ID", r.Id),
                    new XElement(Cbc + "IssueDate", r.IssueDate),
                    new XElement(Cbc + "DocumentType", r.DocumentType),
                    new XElement(Cac + "Attachment",
                        new XElement(Cbc + "EmbeddedDocumentBinaryObject",
                            new XAttribute("characterSetCode", "UTF-8"),
                            new XAttribute("encodingCode", "Base64"),
                            new XAttribute("mimeCode", r.MimeCode ?? string.Empty),
                            new XAttribute("filename", r.FileName ?? string.Empty),
                            r.DataBase64)))),
                new XElement(Cac + "DespatchSupplierParty",
                    Party(firm?.TAXNR, firm?.TITLE ?? firm?.NAME, firm?.STREET, firm?.TOWN, firm?.CITY, firm?.POSTCODE, firm?.COUNTRY, firm?.TAXOFF)),
                new XElement(Cac + "DeliveryCustomerParty",
                    Party(string.IsNullOrEmpty(customer?.TAXNR) ? customer?.TCKNO : customer.TAXNR, customer?.DEFINITION_, customer?.ADDR1, customer?.TOWN, customer?.CITY, customer?.POSTCODE, customer?.COUNTRY, customer?.TAXOFFICE)),
                new XElement(Cac + "Shipment",
                    new XElement(Cbc + "ID", 1),
                    new XElement(Cac + "ShipmentStage",
                        new XElement(Cac + "TransportMeans",
                            new XElement(Cac + "RoadTransport",
                                new XElement(Cbc + "LicensePlateID", new XAttribute("schemeID", "PLAKA"), driver?.PLATENUM1))),
                        new XElement(Cac + "DriverPerson",
                            new XElement(Cbc + "FirstName", driver?.DRIVERNAME1),
                            new XElement(Cbc + "FamilyName", driver?.DRIVERSURNAME1),
                            new XElement(Cbc + "Title", "Şoför"),
                            new XElement(Cbc + "NationalityID", driver?.DRIVERTCKNO1))),
                    new XElement(Cac + "Delivery",
                        ship != null
                            ? Address("DeliveryAddress", ship.CODE, ship.ADDR1, ship.TOWN, ship.CITY, ship.POSTCODE, ship.COUNTRY)
                            : Address("DeliveryAddress", null, customer?.ADDR1, customer?.TOWN, customer?.CITY, customer?.POSTCODE, customer?.COUNTRY),
                        new XElement(Cac + "CarrierParty",
                            new XElement(Cac + "PartyIdentification", new XElement(Cbc + "ID", fiche.SHPAGNCOD))),
                        new XElement(Cac + "Despatch",
                            new XElement(Cbc + "ActualDespatchDate", Date(fiche.SHIPDATE)),
                            new XElement(Cbc + "ActualDespatchTime", fiche.SHIPTIME.ToLogoTime().ToString(@"hh\:mm\:ss"))))),
                lines.Select((line, i) => new XElement(Cac + "DespatchLine",
                    new XElement(Cbc + "ID", i + 1),
                    new XElement(Cbc + "DeliveredQuantity", new XAttribute("unitCode", line.UNITSETL?.GLOBALCODE ?? line.UNITSETL?.CODE ?? string.Empty), line.AMOUNT.ToString(CultureInfo.InvariantCulture)),
                    new XElement(Cac + "OrderLineReference", new XElement(Cbc + "LineID", i + 1)),
                    new XElement(Cac + "Item",
                        new XElement(Cbc + "Name", line.ITEMS?.NAME),
                        new XElement(Cac + "SellersItemIdentification", new XElement(Cbc + "ID", line.ITEMS?.CODE))))));
            // The declaration names UTF-8, but the bytes actually written follow the writer or
            // stream the document is saved to.
            return new XDocument(new XDeclaration("1.0", "UTF-8", null), root);
        }

        /// <summary>
        /// Invariant culture keeps the output zero-padded and Gregorian whatever the thread culture
        /// is; day 5 of month 3 ends in -03-05.
        /// </summary>
        static string Date(DateTime date) => date.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture);

        static XElement Party(string taxNr, string name, string street, string town, string city, string postCode, string country, string taxOffice)
        {
            // The scheme is chosen by length alone: an 11-character number is marked TCKN, while a
            // 10-character one, or null, is marked VKN.
            return new XElement(Cac + "Party",
                new XElement(Cac + "PartyIdentification",
                    new XElement(Cbc + "ID", new XAttribute("schemeID", taxNr?.Length == 11 ? "TCKN" : "VKN"), taxNr)),
                new XElement(Cac + "PartyName", new XElement(Cbc + "Name", name)),
                Address("PostalAddress", null, street, town, city, postCode, country),
                new XElement(Cac + "PartyTaxScheme", new XElement(Cac + "TaxScheme", new XElement(Cbc + "Name", taxOffice))));
        }

        static XElement Address(string element, string id, string street, string town, string city, string postCode, string country)
        {
            // A null id leaves out the ID element entirely, while the other null fields still
            // produce empty elements.
            return new XElement(Cac + element,
                id == null ? null : new XElement(Cbc + "ID", id),
                new XElement(Cbc + "StreetName", street),
                new XElement(Cbc + "CitySubdivisionName", town),
                new XElement(Cbc + "CityName", city),
                new XElement(Cbc + "PostalZone", postCode),
                new XElement(Cac + "Country", new XElement(Cbc + "Name", country)));
        }
    }
}
