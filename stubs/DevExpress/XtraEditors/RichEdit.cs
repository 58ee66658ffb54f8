// Stand-in for DevExpress.XtraRichEdit: a read-only rich text box that loads a .docx document's text
// (paragraphs) through the Open XML SDK.
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DocumentFormat.OpenXml.Packaging;
using W = DocumentFormat.OpenXml.Wordprocessing;

namespace DevExpress.XtraRichEdit
{
    public partial class RichEditControl : RichTextBox
    {
        /// <summary>Shows the paragraphs of a Word document, one per line.</summary>
        public void LoadDocument(string fileName)
        {
            using (var stream = File.OpenRead(fileName))
            using (var doc = WordprocessingDocument.Open(stream, false))
                Text = string.Join("\n", doc.MainDocumentPart.Document.Body.Descendants<W.Paragraph>().Select(p => p.InnerText));
        }
    }
}
