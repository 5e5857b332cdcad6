// Stand-in for the Aloaha ZUGFeRD library's XML class. It collects the invoice data it is given
// and writes it as a UN/CEFACT Cross Industry Invoice (the XML of ZUGFeRD 2 and XRechnung),
// and it attaches that XML to a PDF (PDFsharp). The key and licence flag handed to it are kept
// and not checked: the stand-in has no licensed parts. Amounts that arrive as text are written
// as given; numbers are written with a decimal point.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Aloaha_ZUGFeRD.iXML;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;

namespace Aloaha_ZUGFeRD
{
    /// <summary>
    /// Builds a ZUGFeRD or XRechnung invoice XML in memory. Add methods append XML fragments in
    /// call order, and Write methods replace the single seller, buyer, contact, billing-period and
    /// totals elements. ToXDocument then assembles everything in the element order of the Cross
    /// Industry Invoice. The seller and buyer are copied before their contact is inserted after
    /// Name, so saving again does not stack contacts in the stored elements. WriteTotals reads
    /// InvoiceCurrencyCode at the moment it is called, so a currency set later is not reflected
    /// there. File errors do not throw; they reset and then set Last_Error, with codes 1, 2 and 3
    /// for attaching, saving and merging.
    /// </summary>
    public class XML
    {
        private static readonly XNamespace Rsm = "urn:un:unece:uncefact:data:standard:CrossIndustryInvoice:100";
        private static readonly XNamespace Ram = "urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:100";
        private static readonly XNamespace Udt = "urn:un:unece:uncefact:data:standard:UnqualifiedDataType:100";

        private readonly List<XElement> notes = new List<XElement>();
        private readonly List<XElement> lines = new List<XElement>();
        private readonly List<XElement> agreement = new List<XElement>();
        private readonly List<XElement> paymentMeans = new List<XElement>();
        private readonly List<XElement> taxes = new List<XElement>();
        private readonly List<XElement> charges = new List<XElement>();
        private readonly List<XElement> terms = new List<XElement>();
        private XElement seller, sellerContact, buyer, buyerContact, billingPeriod, totals;
        private ZUGFeRD invoice = new ZUGFeRD();

        public XML(ZUGFeRDProfile Profile, bool LIZENZ, string APIKey, ZUGFeRDVersion ZUGFeRD_Standard = ZUGFeRDVersion.ZUGFeRD_2p2)
        {
            this.Profile = Profile;
            ZUGfeRDStandard = ZUGFeRD_Standard;
        }

        public ZUGFeRDProfile Profile { get; set; }
        public ZUGFeRDVersion ZUGfeRDStandard { get; set; }
        public bool isKOSIT { get; set; }
        public string Document_Name { get; set; } = "";
        public DocumentType Document_Type { get; set; } = DocumentType._380;
        public string InvoiceCurrencyCode { get; set; } = "EUR";
        public string BuyerReference { get; set; } = "";
        public string BusinessProcessSpecifiedDocumentContextParameter { get; set; } = "";
        public DocumentDate ActualDeliveryDate { get; set; }
        public string Last_Error { get; private set; } = "";
        public int Last_Error_Code { get; private set; }

        public DocumentDate TodayDate => new DocumentDate { Document_Date = DateTime.Today.ToString("yyyyMMdd"), Document_DateFormat = "102" };

        private static string Num(double value) => value.ToString("0.00", CultureInfo.InvariantCulture);

        private static XElement Date(XName name, string date, string format) =>
            new XElement(name, new XElement(Udt + "DateTimeString", new XAttribute("format", string.IsNullOrEmpty(format) ? "102" : format), date ?? ""));

        private static XElement Opt(XName name, object content) =>
            content == null || content as string == "" ? null : new XElement(name, content);

        public ZUGFeRD CreateInvoice(string InvoiceNumber, string Name, string IssueDate, string DateFormat, string p5 = "", string p6 = "", string Currency = "EUR")
        {
            invoice = new ZUGFeRD { InvoiceNumber = InvoiceNumber ?? "", Name = Name ?? "", IssueDate = new DocumentDate { Document_Date = IssueDate, Document_DateFormat = DateFormat }, Currency = Currency };
            Document_Name = invoice.Name;
            InvoiceCurrencyCode = Currency;
            return invoice;
        }

        public void AddDocumentNote(string Content, string SubjectCode = "", string ContentCode = "") =>
            notes.Add(new XElement(Ram + "IncludedNote", Opt(Ram + "ContentCode", ContentCode), new XElement(Ram + "Content", Content ?? ""), Opt(Ram + "SubjectCode", SubjectCode)));

        private static XElement Party(XName name, string Name, string Postcode, string City, string Street, string Street2, string Country, string VatID, string TaxNumber, XElement contact)
        {
            return new XElement(name,
                new XElement(Ram + "Name", Name ?? ""),
                contact,
                new XElement(Ram + "PostalTradeAddress",
                    Opt(Ram + "PostcodeCode", Postcode), Opt(Ram + "LineOne", Street), Opt(Ram + "LineTwo", Street2),
                    Opt(Ram + "CityName", City), new XElement(Ram + "CountryID", string.IsNullOrEmpty(Country) ? "DE" : Country)),
                string.IsNullOrEmpty(TaxNumber) ? null : new XElement(Ram + "SpecifiedTaxRegistration", new XElement(Ram + "ID", new XAttribute("schemeID", "FC"), TaxNumber)),
                string.IsNullOrEmpty(VatID) ? null : new XElement(Ram + "SpecifiedTaxRegistration", new XElement(Ram + "ID", new XAttribute("schemeID", "VA"), VatID)));
        }

        private static XElement Contact(string PersonName, string Department, string Email, string Phone, string Fax) =>
            new XElement(Ram + "DefinedTradeContact", Opt(Ram + "PersonName", PersonName), Opt(Ram + "DepartmentName", Department),
                string.IsNullOrEmpty(Phone) ? null : new XElement(Ram + "TelephoneUniversalCommunication", new XElement(Ram + "CompleteNumber", Phone)),
                string.IsNullOrEmpty(Fax) ? null : new XElement(Ram + "FaxUniversalCommunication", new XElement(Ram + "CompleteNumber", Fax)),
                string.IsNullOrEmpty(Email) ? null : new XElement(Ram + "EmailURIUniversalCommunication", new XElement(Ram + "URIID", Email)));

        public void WriteSeller(string Name, string Postcode, string City, string Street, string Street2 = "", string Country = "DE", string VatID = "", string TaxNumber = "") =>
            seller = Party(Ram + "SellerTradeParty", Name, Postcode, City, Street, Street2, Country, VatID, TaxNumber, null);

        public void WriteBuyer(string Name, string Postcode, string City, string Street, string Street2 = "", string Country = "DE", string VatID = "", string TaxNumber = "", string p9 = "", string p10 = "") =>
            buyer = Party(Ram + "BuyerTradeParty", Name, Postcode, City, Street, Street2, Country, VatID, TaxNumber, null);

        public void WriteSellerContactPerson(string PersonName, string Department = "", string Email = "", string Phone = "", string Fax = "") =>
            sellerContact = Contact(PersonName, Department, Email, Phone, Fax);

        public void WriteBuyerContactPerson(string PersonName, string Department = "", string Email = "", string Phone = "", string Fax = "") =>
            buyerContact = Contact(PersonName, Department, Email, Phone, Fax);

        public void AddBuyerAssignedID(string ID, string p2 = "", string p3 = "") =>
            agreement.Add(new XElement(Ram + "BuyerOrderReferencedDocument", new XElement(Ram + "IssuerAssignedID", ID ?? "")));

        public void AddSpecifiedProcuringProject(string ID, string Name) =>
            agreement.Add(new XElement(Ram + "SpecifiedProcuringProject", new XElement(Ram + "ID", ID ?? ""), new XElement(Ram + "Name", Name ?? "")));

        // Embeds the file (base64) as an additional referenced document; a missing file sets
        // Last_Error_Code 1.
        public void Add_AdditionalReferencedFile(string FileName, string ID, string p3 = "", string p4 = "", string p5 = "", string p6 = "", string p7 = "", string p8 = "", string p9 = "")
        {
            Last_Error = "";
            Last_Error_Code = 0;
            try
            {
                byte[] data = File.ReadAllBytes(FileName);
                string mime = Path.GetExtension(FileName).ToLowerInvariant() == ".pdf" ? "application/pdf" : "application/octet-stream";
                agreement.Add(new XElement(Ram + "AdditionalReferencedDocument",
                    new XElement(Ram + "IssuerAssignedID", ID ?? ""), new XElement(Ram + "TypeCode", "916"), new XElement(Ram + "Name", Path.GetFileName(FileName)),
                    new XElement(Ram + "AttachmentBinaryObject", new XAttribute("mimeCode", mime), new XAttribute("filename", Path.GetFileName(FileName)), Convert.ToBase64String(data))));
            }
            catch (Exception ex)
            {
                Last_Error = ex.Message;
                Last_Error_Code = 1;
            }
        }

        public void SetActualDeliveryDate(string Date, string Format) => ActualDeliveryDate = new DocumentDate { Document_Date = Date, Document_DateFormat = Format };

        public void Set_Actual_DeliveryDate(string Date, string Format) => SetActualDeliveryDate(Date, Format);

        public void WriteBillingPeriod(string From, string To, string Format) =>
            billingPeriod = new XElement(Ram + "BillingSpecifiedPeriod", Date(Ram + "StartDateTime", From, Format), Date(Ram + "EndDateTime", To, Format));

        public void AddProduct_Comfort(string LineID, string GlobalID, string SellerAssignedID, string Quantity, string UnitCode, string BuyerAssignedID,
                                       string Name, string GrossPrice, string GrossPriceCurrency, string Description, string PriceUnitCode, bool p12,
                                       string p13, string p14, string p15, string NetPrice, string NetPriceCurrency, string BilledQuantity, string BilledUnitCode,
                                       string TaxTypeCode, string TaxCategoryCode, string TaxRate, string ExemptionReason, string LineTotal, string LineTotalCurrency,
                                       string p26 = "", string p27 = "")
        {
            lines.Add(new XElement(Ram + "IncludedSupplyChainTradeLineItem",
                new XElement(Ram + "AssociatedDocumentLineDocument", new XElement(Ram + "LineID", LineID ?? "")),
                new XElement(Ram + "SpecifiedTradeProduct", Opt(Ram + "GlobalID", GlobalID), Opt(Ram + "SellerAssignedID", SellerAssignedID),
                    Opt(Ram + "BuyerAssignedID", BuyerAssignedID), new XElement(Ram + "Name", Name ?? ""), Opt(Ram + "Description", Description)),
                new XElement(Ram + "SpecifiedLineTradeAgreement",
                    new XElement(Ram + "GrossPriceProductTradePrice", new XElement(Ram + "ChargeAmount", GrossPrice ?? "")),
                    new XElement(Ram + "NetPriceProductTradePrice", new XElement(Ram + "ChargeAmount", NetPrice ?? ""))),
                new XElement(Ram + "SpecifiedLineTradeDelivery", new XElement(Ram + "BilledQuantity", new XAttribute("unitCode", BilledUnitCode ?? UnitCode ?? ""), BilledQuantity ?? Quantity ?? "")),
                new XElement(Ram + "SpecifiedLineTradeSettlement",
                    new XElement(Ram + "ApplicableTradeTax", new XElement(Ram + "TypeCode", TaxTypeCode ?? "VAT"), Opt(Ram + "ExemptionReason", ExemptionReason),
                        new XElement(Ram + "CategoryCode", TaxCategoryCode ?? ""), new XElement(Ram + "RateApplicablePercent", TaxRate ?? "")),
                    new XElement(Ram + "SpecifiedTradeSettlementLineMonetarySummation", new XElement(Ram + "LineTotalAmount", LineTotal ?? "")))));
        }

        public void AddTradeAllowanceCharge(bool ChargeIndicator, double BasisAmount, string BasisCurrency, string ActualAmount, string ActualCurrency,
                                            string TaxTypeCode, string TaxCategoryCode, string TaxRate, string Reason) =>
            charges.Add(new XElement(Ram + "SpecifiedTradeAllowanceCharge",
                new XElement(Ram + "ChargeIndicator", new XElement(Udt + "Indicator", ChargeIndicator ? "true" : "false")),
                new XElement(Ram + "BasisAmount", Num(BasisAmount)), new XElement(Ram + "ActualAmount", ActualAmount ?? ""), Opt(Ram + "Reason", Reason),
                new XElement(Ram + "CategoryTradeTax", new XElement(Ram + "TypeCode", TaxTypeCode ?? "VAT"), new XElement(Ram + "CategoryCode", TaxCategoryCode ?? ""),
                    new XElement(Ram + "RateApplicablePercent", TaxRate ?? ""))));

        public void AddTradeTax(double CalculatedAmount, string CalculatedCurrency, double BasisAmount, string BasisCurrency, string TypeCode,
                                string CategoryCode, string Rate, string ExemptionReason = "", string p9 = "", string p10 = "", string p11 = "") =>
            taxes.Add(new XElement(Ram + "ApplicableTradeTax", new XElement(Ram + "CalculatedAmount", Num(CalculatedAmount)), new XElement(Ram + "TypeCode", TypeCode ?? "VAT"),
                Opt(Ram + "ExemptionReason", ExemptionReason), new XElement(Ram + "BasisAmount", Num(BasisAmount)),
                new XElement(Ram + "CategoryCode", CategoryCode ?? ""), new XElement(Ram + "RateApplicablePercent", Rate ?? "")));

        public void AddTradePaymentTerms(string Description, string DueDate = "", string DueDateFormat = "", string DirectDebitMandateID = "") =>
            terms.Add(new XElement(Ram + "SpecifiedTradePaymentTerms", Opt(Ram + "Description", Description),
                string.IsNullOrEmpty(DueDate) ? null : Date(Ram + "DueDateDateTime", DueDate, DueDateFormat), Opt(Ram + "DirectDebitMandateID", DirectDebitMandateID)));

        public void AddPaymentMeans(string TypeCode, string Information, string IBAN, string AccountName, string ProprietaryID, string BIC,
                                    string PayerIBAN, string InstitutionName, bool p9 = false, string p10 = "", string p11 = "") =>
            paymentMeans.Add(new XElement(Ram + "SpecifiedTradeSettlementPaymentMeans", new XElement(Ram + "TypeCode", TypeCode ?? ""), Opt(Ram + "Information", Information),
                string.IsNullOrEmpty(PayerIBAN) ? null : new XElement(Ram + "PayerPartyDebtorFinancialAccount", new XElement(Ram + "IBANID", PayerIBAN)),
                new XElement(Ram + "PayeePartyCreditorFinancialAccount", Opt(Ram + "IBANID", IBAN), Opt(Ram + "AccountName", string.IsNullOrEmpty(AccountName) ? InstitutionName : AccountName),
                    Opt(Ram + "ProprietaryID", ProprietaryID)),
                string.IsNullOrEmpty(BIC) ? null : new XElement(Ram + "PayeeSpecifiedCreditorFinancialInstitution", new XElement(Ram + "BICID", BIC))));

        public void WriteTotals(double LineTotalAmount, double GrandTotalAmount, double DuePayableAmount, double TaxBasisTotalAmount,
                                double TaxTotalAmount, double AllowanceTotalAmount, double TotalPrepaidAmount, double ChargeTotalAmount) =>
            totals = new XElement(Ram + "SpecifiedTradeSettlementHeaderMonetarySummation",
                new XElement(Ram + "LineTotalAmount", Num(LineTotalAmount)), new XElement(Ram + "ChargeTotalAmount", Num(ChargeTotalAmount)),
                new XElement(Ram + "AllowanceTotalAmount", Num(AllowanceTotalAmount)), new XElement(Ram + "TaxBasisTotalAmount", Num(TaxBasisTotalAmount)),
                new XElement(Ram + "TaxTotalAmount", new XAttribute("currencyID", InvoiceCurrencyCode ?? "EUR"), Num(TaxTotalAmount)),
                new XElement(Ram + "GrandTotalAmount", Num(GrandTotalAmount)), new XElement(Ram + "TotalPrepaidAmount", Num(TotalPrepaidAmount)),
                new XElement(Ram + "DuePayableAmount", Num(DuePayableAmount)));

        // UNTDID 5305 codes of the VAT categories.
        public string VatCategoryCode(VAT_Category Category)
        {
            switch (Category)
            {
                case VAT_Category.VAT_UmkehrDerSteuerschuldnerschaft: return "AE";
                case VAT_Category.VAT_Steuerbefreit: return "E";
                case VAT_Category.VAT_Null: return "Z";
                default: return "S";
            }
        }

        private string Guideline(ZUGFeRDVersion version)
        {
            if (version == ZUGFeRDVersion.XRechnung1p2) return "urn:cen.eu:en16931:2017:compliant:xoev-de:kosit:standard:xrechnung_1.2";
            if (version == ZUGFeRDVersion.V2_2_XRechnung) return "urn:cen.eu:en16931:2017#compliant#urn:xoev-de:kosit:standard:xrechnung_2.2";
            return Profile == ZUGFeRDProfile.BasicWithoutLines ? "urn:factur-x.eu:1p0:basicwl"
                 : Profile == ZUGFeRDProfile.Basic ? "urn:cen.eu:en16931:2017#compliant#urn:factur-x.eu:1p0:basic"
                 : Profile == ZUGFeRDProfile.Extended ? "urn:cen.eu:en16931:2017#conformant#urn:factur-x.eu:1p0:extended"
                 : Profile == ZUGFeRDProfile.Minimum ? "urn:factur-x.eu:1p0:minimum" : "urn:cen.eu:en16931:2017";
        }

        // The whole invoice as a Cross Industry Invoice document.
        public XDocument ToXDocument(ZUGFeRDVersion version)
        {
            XElement sellerParty = seller == null ? null : new XElement(seller);
            if (sellerParty != null && sellerContact != null) sellerParty.Element(Ram + "Name").AddAfterSelf(sellerContact);
            XElement buyerParty = buyer == null ? null : new XElement(buyer);
            if (buyerParty != null && buyerContact != null) buyerParty.Element(Ram + "Name").AddAfterSelf(buyerContact);
            return new XDocument(new XDeclaration("1.0", "UTF-8", null),
                new XElement(Rsm + "CrossIndustryInvoice",
                    new XAttribute(XNamespace.Xmlns + "rsm", Rsm), new XAttribute(XNamespace.Xmlns + "ram", Ram), new XAttribute(XNamespace.Xmlns + "udt", Udt),
                    new XElement(Rsm + "ExchangedDocumentContext",
                        string.IsNullOrEmpty(BusinessProcessSpecifiedDocumentContextParameter) ? null
                            : new XElement(Ram + "BusinessProcessSpecifiedDocumentContextParameter", new XElement(Ram + "ID", BusinessProcessSpecifiedDocumentContextParameter)),
                        new XElement(Ram + "GuidelineSpecifiedDocumentContextParameter", new XElement(Ram + "ID", Guideline(version)))),
                    new XElement(Rsm + "ExchangedDocument",
                        new XElement(Ram + "ID", invoice.InvoiceNumber), Opt(Ram + "Name", Document_Name),
                        new XElement(Ram + "TypeCode", ((int)Document_Type).ToString(CultureInfo.InvariantCulture)),
                        Date(Ram + "IssueDateTime", invoice.IssueDate.Document_Date, invoice.IssueDate.Document_DateFormat),
                        notes),
                    new XElement(Rsm + "SupplyChainTradeTransaction",
                        lines,
                        new XElement(Ram + "ApplicableHeaderTradeAgreement", Opt(Ram + "BuyerReference", BuyerReference), sellerParty, buyerParty, agreement),
                        new XElement(Ram + "ApplicableHeaderTradeDelivery",
                            ActualDeliveryDate == null ? null
                                : new XElement(Ram + "ActualDeliverySupplyChainEvent", Date(Ram + "OccurrenceDateTime", ActualDeliveryDate.Document_Date, ActualDeliveryDate.Document_DateFormat))),
                        new XElement(Ram + "ApplicableHeaderTradeSettlement",
                            new XElement(Ram + "InvoiceCurrencyCode", InvoiceCurrencyCode ?? "EUR"),
                            paymentMeans, taxes, billingPeriod, charges, terms, totals))));
        }

        // Writes the invoice XML in the standard the invoice was set to (ZUGfeRDStandard: the
        // callers pass the same Version for ZUGFeRD and XRechnung); False (with Last_Error) when
        // the file cannot be written.
        public bool SaveXML(string FileName, string p2, ZUGFeRDVersion Version)
        {
            Last_Error = "";
            Last_Error_Code = 0;
            try
            {
                ToXDocument(ZUGfeRDStandard).Save(FileName);
                return true;
            }
            catch (Exception ex)
            {
                Last_Error = ex.Message;
                Last_Error_Code = 2;
                return false;
            }
        }

        // Writes PdfOut: PdfIn with the invoice XML file attached (as factur-x.xml).
        public bool MergeXMLIntoPDF(string XmlFile, string PdfIn, string PdfOut, bool p4, string p5 = "", string p6 = "")
        {
            Last_Error = "";
            Last_Error_Code = 0;
            try
            {
                using (PdfDocument pdf = PdfReader.Open(PdfIn, PdfDocumentOpenMode.Modify))
                using (var xml = new MemoryStream(File.ReadAllBytes(XmlFile)))
                {
                    pdf.AddEmbeddedFile("factur-x.xml", xml);
                    pdf.Save(PdfOut);
                }
                return true;
            }
            catch (Exception ex)
            {
                Last_Error = ex.Message;
                Last_Error_Code = 3;
                return false;
            }
        }
    }
}
