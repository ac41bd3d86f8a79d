/*
 * Integration tests that write rows to a LOGO database through PeriodServiceContext and read them
 * back. The first test inserts an invoice with Ekle, loads it with FaturaBul, edits the loaded
 * copy and inserts it again with number templates. The second checks that an unknown template
 * makes Ekle fail without writing the invoice. The third inserts a dispatch fiche, reloads it and
 * renders it with ToEXml as UBL despatch XML, then checks element paths. Each test puts its fiche
 * numbers under a fresh TestDb.Prefix() so that rows from different tests and runs do not collide.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using Logo.Core.Extensions;
using Logo.Models;
using Logo.Services;
using Logo.Xml;
using Xunit;

namespace Logo.Tests
{
    public class ServiceTests
    {
        /// <summary>
        /// UBL aggregate and basic component namespaces, used to address elements in the generated
        /// XML; the third test also asserts that the root binds them to the cac and cbc prefixes.
        /// </summary>
        static readonly XNamespace Cac = "urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2";
        static readonly XNamespace Cbc = "urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2";

        /// <summary>A wholesale invoice of customer 1 with its stock fiche, two lines, customer line, payment and e-invoice detail.</summary>
        static LG_FFF_PP_INVOICE NewInvoice(string ficheNo)
        {
            var date = new DateTime(2026, 12, 10);
            // One converted time feeds both the invoice TIME_ and the stock fiche FTIME, so the
            // two records carry the same time.
            var time = new TimeSpan(9, 15, 0).ToLogoInt32();
            // Totals are kept consistent: line totals 1000 + 100 give the gross of 1100, VAT 200 +
            // 20 gives 220, and the net of 1320 is repeated in the customer line amount and the
            // single payment, which falls due 30 days after the invoice date.
            return new LG_FFF_PP_INVOICE
            {
                TRCODE = INVOICE_TRCODE.ToptanSatisFaturasi, FICHENO = ficheNo, DATE_ = date, TIME_ = time, DOCDATE = date, CLIENTREF = 1,
                EINVOICE = INVOICE_EINVOICE.EFatura, PROFILEID = INVOICE_PROFILEID.TICARIFATURA, GUID = Guid.NewGuid().ToString(),
                TOTALVAT = 220, TOTALDISCOUNTED = 1100, GROSSTOTAL = 1100, NETTOTAL = 1320, TRNET = 1320, REPORTRATE = 1, REPORTNET = 1320,
                STFICHE = new LG_FFF_PP_STFICHE { TRCODE = STFICHE_TRCODE.ToptanSatisIrsaliyesi, GRPCODE = STFICHE_GRPCODE.Satis, IOCODE = IOCODE.Cikis_Fisi, FICHENO = ficheNo, DATE_ = date, FTIME = time, CLIENTREF = 1 },
                STLINES = new List<LG_FFF_PP_STLINE>
                {
                    new LG_FFF_PP_STLINE { STOCKREF = 1, LINETYPE = STLINE_LINETYPE.Malzeme, TRCODE = 8, IOCODE = IOCODE.Cikis, DATE_ = date, INVOICELNNO = 1, CLIENTREF = 1, AMOUNT = 10, PRICE = 100, TOTAL = 1000, VAT = 20, VATAMNT = 200, VATMATRAH = 1000 },
                    new LG_FFF_PP_STLINE { STOCKREF = 2, LINETYPE = STLINE_LINETYPE.SERVICE, TRCODE = 8, IOCODE = IOCODE.Cikis, DATE_ = date, INVOICELNNO = 2, CLIENTREF = 1, AMOUNT = 1, PRICE = 100, TOTAL = 100, VAT = 20, VATAMNT = 20, VATMATRAH = 100 },
                },
                CLFLINE = new LG_FFF_PP_CLFLINE { CLIENTREF = 1, TRCODE = 38, DATE_ = date, AMOUNT = 1320, REPORTRATE = 1, REPORTNET = 1320 },
                PAYTRANS = new List<LG_FFF_PP_PAYTRANS> { new LG_FFF_PP_PAYTRANS { CARDREF = 1, MODULENR = MODULENR.BORC_ALACAK, TRCODE = 8, PAYNO = 1, PROCDATE = date, DATE_ = date.AddDays(30), TOTAL = 1320 } },
                EINVOICEDET = new LG_FFF_PP_EINVOICEDET { PROFILEID = INVOICE_PROFILEID.TICARIFATURA, ESTATUS = EINVOICESTATUS.SENT },
            };
        }

        [Fact]
        public void Copy_of_a_found_invoice_is_inserted_under_new_references_and_advances_the_templates()
        {
            var logo = TestDb.Logo();
            var period = logo.GetFirmContext(1).GetPeriodContext(1);
            var service = new PeriodServiceContext(period);
            var p = TestDb.Prefix();
            // The source invoice is inserted with null template references; the next call takes
            // the latest inserted e-invoice as the source to copy.
            service.Invoice.Ekle(NewInvoice(p + "2026000000001"), null, null);
            var source = period.INVOICE.SonEklenenEFaturayiAl();
            // The templates start at the source numbers, so the test can check that saving the
            // copy moves LASTASGND to the copy's numbers.
            var invoiceTemplate = TestDb.Template(logo, 3, 1, p + "2026000000001");
            var dispatchTemplate = TestDb.Template(logo, 2, 8, p + "T00001");

            // All seven flags set to true load the child records (lines, payment, customer card
            // and others), and the asserts below rely on each of them.
            var copy = service.Invoice.FaturaBul(source.LOGICALREF, true, true, true, true, true, true, true);
            Assert.Equal(2, copy.STLINES.Count);
            Assert.Equal(1, copy.PAYTRANS.Count);
            Assert.Equal("120.001", copy.CLCARD.CODE);
            // The references are captured before saving, because Ekle writes new LOGICALREF values
            // into the same object and the test later reads copy.LOGICALREF to find the saved row.
            var oldRefs = new[] { copy.LOGICALREF, copy.STFICHE.LOGICALREF, copy.CLFLINE.LOGICALREF, copy.EINVOICEDET.LOGICALREF, copy.STLINES[0].LOGICALREF, copy.STLINES[1].LOGICALREF };
            copy.FICHENO = p + "2026000000002";
            copy.STFICHE.FICHENO = p + "T00002";
            copy.EINVOICEDET.ESTATUS = EINVOICESTATUS.WAITING;
            service.Invoice.Ekle(copy, invoiceTemplate.LOGICALREF, dispatchTemplate.LOGICALREF);

            var saved = service.Invoice.FaturaBul(copy.LOGICALREF, true, true, true, true, true, true, true);
            // Zip pairs each new reference with the old one in the same order; every pair must
            // differ, so no child keeps its source row's key.
            Assert.All(new[] { saved.LOGICALREF, saved.STFICHE.LOGICALREF, saved.CLFLINE.LOGICALREF, saved.EINVOICEDET.LOGICALREF, saved.STLINES[0].LOGICALREF, saved.STLINES[1].LOGICALREF }.Zip(oldRefs, (n, o) => n != o), Assert.True);
            Assert.Equal(p + "2026000000002", saved.FICHENO);
            Assert.Equal(1320, saved.NETTOTAL);
            Assert.Equal(new double[] { 1000, 100 }, saved.STLINES.Select(x => x.TOTAL));
            Assert.Equal(new[] { STLINE_LINETYPE.Malzeme, STLINE_LINETYPE.SERVICE }, saved.STLINES.Select(x => x.LINETYPE).ToArray());
            // These asserts check that the copy's records link to each other's new keys: the lines
            // point to the new stock fiche, and the fiche and customer line point back to the
            // invoice.
            Assert.Equal(saved.STFICHE.LOGICALREF, saved.STLINES[0].STFICHEREF);
            Assert.Equal(saved.FICHENO, saved.STFICHE.INVNO);
            Assert.Equal(saved.LOGICALREF, saved.CLFLINE.SOURCEFREF);
            Assert.Equal(1320, saved.PAYTRANS.Single().TOTAL);
            Assert.Equal(EINVOICESTATUS.WAITING, saved.EINVOICEDET.ESTATUS);
            Assert.Equal(saved.STFICHE.LOGICALREF, saved.EINVOICEDET.STFREF);
            // Both templates now hold the numbers of the copy as their last assigned value.
            Assert.Equal(p + "2026000000002", logo.LDOCNUM.ReferansIleBul(invoiceTemplate.LOGICALREF).LASTASGND);
            Assert.Equal(p + "T00002", logo.LDOCNUM.ReferansIleBul(dispatchTemplate.LOGICALREF).LASTASGND);
            // int.MaxValue is used as a reference that matches no row, and FaturaBul returns null
            // for it.
            Assert.Null(service.Invoice.FaturaBul(int.MaxValue, true, true, true, true, true, true, true));
        }

        [Fact]
        public void Copy_with_a_missing_template_throws_and_writes_nothing()
        {
            var period = TestDb.Period();
            var p = TestDb.Prefix();
            var invoice = NewInvoice(p + "2026000000001");
            // int.MaxValue as the invoice template reference matches no template row; the error
            // message must name that reference.
            var error = Assert.ThrowsAny<Exception>(() => new PeriodServiceContext(period).Invoice.Ekle(invoice, int.MaxValue, null));
            Assert.Contains(int.MaxValue.ToString(), error.Message);
            // Getting back the unchanged fiche number shows that no invoice was stored under it,
            // so the failed Ekle wrote nothing.
            Assert.Equal(invoice.FICHENO, period.INVOICE.KullanilabilirFaturaNumarasiUret(invoice.FICHENO));
        }

        static LG_FFF_PP_STFICHE NewDispatch(string ficheNo)
        {
            // The seconds in this timestamp come back as the IssueTime "14:05:09" in the XML test,
            // and the date is used as the IssueDate.
            var now = new DateTime(2026, 12, 11, 14, 5, 9);
            var fiche = new LG_FFF_PP_STFICHE
            {
                GRPCODE = STFICHE_GRPCODE.Satis, TRCODE = STFICHE_TRCODE.Toptan_Satis_Irsaliyesi, IOCODE = IOCODE.Cikis_Fisi,
                DATE_ = now.Date, FTIME = now.TimeOfDay.ToLogoInt32(), SHIPDATE = now.Date, SHIPTIME = now.TimeOfDay.ToLogoInt32(), DOCDATE = now.Date,
                FICHENO = ficheNo, CLIENTREF = 1, GUID = Guid.NewGuid().ToString().ToUpper(), EDESPATCH = 1, SHIPINFOREF = 1, SHPAGNCOD = "TSY01",
                EINVOICE = INVOICE_EINVOICE.E_Fatura,
                STLINES = new List<LG_FFF_PP_STLINE> { new LG_FFF_PP_STLINE { STOCKREF = 1, LINETYPE = STLINE_LINETYPE.Malzeme, TRCODE = 8, IOCODE = IOCODE.Cikis, STFICHELNNO = 1, CLIENTREF = 1, AMOUNT = 7.5, UOMREF = 1, USREF = 1, UINFO1 = 1, UINFO2 = 1, VAT = 20 } },
                EINVOICEDET = new LG_FFF_PP_EINVOICEDET { DRIVERNAME1 = "Ali Veli", DRIVERSURNAME1 = "Kaya", PLATENUM1 = "06ABC123", DRIVERTCKNO1 = "11111111110" },
                DetayliBilgi = new LG_FFF_PP_PERDOC { INFOTYP = PERDOC_INFOTYP.EDespatchInformation, DOCTYP = 3, DOCNR = 1 },
            };
            // The detail record's content is set through SetDataAsString after construction rather
            // than in the initializer.
            fiche.DetayliBilgi.SetDataAsString("<karekod>ç</karekod>");
            return fiche;
        }

        [Fact]
        public void EXml_puts_the_dispatch_where_the_print_reads_it()
        {
            var logo = TestDb.Logo();
            var period = logo.GetFirmContext(1).GetPeriodContext(1);
            var service = new PeriodServiceContext(period);
            var p = TestDb.Prefix();
            // Template with document type 4 and identifier 0, passed to the dispatch Ekle so the
            // fiche number is taken against it.
            var template = TestDb.Template(logo, 4, 0, p + "2026000000000");
            var fiche = NewDispatch(p + "2026000000001");
            service.Dispatch.Ekle(fiche, template.LOGICALREF);
            // The fiche is reloaded with all children so that ToEXml works from stored data and
            // joined records, not just the object built in memory.
            var found = service.Dispatch.StokFisiBul(fiche.LOGICALREF, true, true, true, true, true, true, true);
            // Firm number 1's card supplies the supplier tax number checked under
            // DespatchSupplierParty.
            var firm = logo.CAPIFIRM.Listele().First(x => x.NR == 1);

            // One additional document reference is passed in, and its id, type, file name, MIME
            // code and data are each checked in the AdditionalDocumentReference element below.
            var xml = found.ToEXml(firm, new[] { new AdditionalDocumentReference { Id = found.GUID, IssueDate = "2026-12-11", DocumentType = "BARCODE", FileName = "ettn_barcode.png", MimeCode = "image/png", DataBase64 = "iVBORw0=" } });

            Assert.NotNull(xml.Declaration);
            var root = xml.Root;
            Assert.Equal(Cac, root.GetNamespaceOfPrefix("cac"));
            Assert.Equal(Cbc, root.GetNamespaceOfPrefix("cbc"));
            Assert.Equal(fiche.FICHENO, root.Element(Cbc + "ID").Value);
            Assert.Equal("2026-12-11", root.Element(Cbc + "IssueDate").Value);
            Assert.Equal("14:05:09", root.Element(Cbc + "IssueTime").Value);
            Assert.Equal(firm.TAXNR, root.Element(Cac + "DespatchSupplierParty").Element(Cac + "Party").Element(Cac + "PartyIdentification").Element(Cbc + "ID").Value);
            // The customer name, the city subdivision, the unit code and the item name are not set
            // on the fiche, so they come from the customer and stock rows that reference 1 points
            // to.
            Assert.Equal("ÖRNEK İNŞAAT A.Ş.", root.Element(Cac + "DeliveryCustomerParty").Element(Cac + "Party").Element(Cac + "PartyName").Element(Cbc + "Name").Value);
            var shipment = root.Element(Cac + "Shipment");
            Assert.Equal("06ABC123", shipment.Descendants(Cbc + "LicensePlateID").Single().Value);
            Assert.Equal("Ali Veli", shipment.Element(Cac + "ShipmentStage").Element(Cac + "DriverPerson").Element(Cbc + "FirstName").Value);
            Assert.Equal("ETİMESGUT", shipment.Element(Cac + "Delivery").Element(Cac + "DeliveryAddress").Element(Cbc + "CitySubdivisionName").Value);
            var line = root.Element(Cac + "DespatchLine");
            // The decimal amount is written with a dot, as in "7.5", and its unitCode attribute is
            // "MTQ".
            Assert.Equal("7.5", line.Element(Cbc + "DeliveredQuantity").Value);
            Assert.Equal("MTQ", line.Element(Cbc + "DeliveredQuantity").Attribute("unitCode").Value);
            Assert.Equal("C30 BETON", line.Element(Cac + "Item").Element(Cbc + "Name").Value);
            var reference = root.Element(Cac + "AdditionalDocumentReference");
            Assert.Equal(found.GUID, reference.Element(Cbc + "ID").Value);
            Assert.Equal("BARCODE", reference.Element(Cbc + "DocumentType").Value);
            var attachment = reference.Element(Cac + "Attachment").Element(Cbc + "EmbeddedDocumentBinaryObject");
            Assert.Equal("iVBORw0=", attachment.Value);
            Assert.Equal("image/png", attachment.Attribute("mimeCode").Value);
            Assert.Equal("ettn_barcode.png", attachment.Attribute("filename").Value);
        }
    }
}
