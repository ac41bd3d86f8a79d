/*
 * Plain data holder; ToEXml writes each instance as one attachment element.
 */
namespace Logo.Xml
{
    /// <summary>A document attached to an e-document: cac:AdditionalDocumentReference.</summary>
    public class AdditionalDocumentReference
    {
        public string Id { get; set; }
        public string IssueDate { get; set; }
        public string DocumentType { get; set; }
        public string FileName { get; set; }
        public string MimeCode { get; set; }
        public string DataBase64 { get; set; }
    }
}
