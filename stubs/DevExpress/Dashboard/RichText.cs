// Stand-in for the rich text document model and document server (DevExpress.XtraRichEdit) and the RTF helpers of
// DevExpress.XtraPrinting: a document keeps its text and RTF; RtfPipe turns the RTF into HTML.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using DevExpress.XtraRichEdit.API.Native;
using DevExpress.XtraRichEdit.Model;
using DevExpress.XtraRichEdit.Services;
using DevExpress.XtraRichEdit.Services.Implementation;
using DevExpress.XtraRichEdit.Utils;

namespace DevExpress.XtraRichEdit {
	public class CalculateDocumentVariableEventArgs : EventArgs {
		public CalculateDocumentVariableEventArgs(string variableName) { VariableName = variableName; }
		public string VariableName { get; }
		public object Value { get; set; }
		public bool Handled { get; set; }
	}
}

namespace DevExpress.XtraRichEdit.Model {
	public class DocumentModel {
		public DocumentModel(DocumentFormatsDependencies formatsDependencies) { }
		public DocumentBehaviorOptions BehaviorOptions { get; } = new DocumentBehaviorOptions();
		public PieceTable MainPieceTable { get; } = new PieceTable();
	}
	public class DocumentBehaviorOptions {
		public bool DocumentPropertiesAutoUpdate { get; set; } = true;
	}
	/// <summary>The document's content: its plain text and the RTF it was imported from or that the text gives.</summary>
	public class PieceTable {
		public string Text { get; set; } = "";
		public string Rtf { get; set; }
	}
	public class HyperlinkInfo {
		public string NavigateUri { get; set; }
	}
}

namespace DevExpress.XtraRichEdit.Utils {
	public class DocumentFormatsDependencies { }
	public static class RichEditDocumentFormatsDependecies {
		public static DocumentFormatsDependencies CreateDocumentFormatsDependecies() { return new DocumentFormatsDependencies(); }
	}
	public static class TextManipulatorHelper {
		public static void SetText(PieceTable pieceTable, string text) {
			pieceTable.Text = text;
			pieceTable.Rtf = RtfText.FromPlainText(text);
		}
	}
	/// <summary>Plain text to RTF and back, and RTF to HTML through RtfPipe.</summary>
	static class RtfText {
		public static string Escape(string text) {
			var rtf = new StringBuilder();
			foreach(char c in text)
				if(c == '\\' || c == '{' || c == '}')
					rtf.Append('\\').Append(c);
				else if(c > 127)
					rtf.Append("\\u").Append((int)(short)c).Append('?');
				else
					rtf.Append(c);
			return rtf.ToString();
		}
		public static string FromPlainText(string text) {
			string[] lines = (text ?? "").Replace("\r\n", "\n").Split('\n');
			return @"{\rtf1\ansi\deff0{\fonttbl{\f0 Calibri;}}\pard " + string.Join(@"\par ", lines.Select(Escape)) + "}";
		}
		public static string ToHtml(string rtf) { return RtfPipe.Rtf.ToHtml(rtf); }
		public static string ToPlainText(string rtf) {
			string html = Regex.Replace(ToHtml(rtf), @"</p>|<br\s*/?>", "\n");
			return WebUtility.HtmlDecode(Regex.Replace(html, "<[^>]+>", "")).TrimEnd('\n').Replace("\n", "\r\n");
		}
	}
}

namespace DevExpress.XtraRichEdit.API.Native {
	public class CharacterProperties {
		public Color? ForeColor { get; set; }
	}
	public class Document {
		public string RtfText { get; set; }
		public CharacterProperties DefaultCharacterProperties { get; } = new CharacterProperties();
	}
}

namespace DevExpress.XtraRichEdit.Services {
	public interface IHyperlinkUriProviderService {
		string GetUri(HyperlinkInfo hyperlinkInfo);
	}
}

namespace DevExpress.XtraRichEdit.Services.Implementation {
	public class HyperlinkUriProviderService : IHyperlinkUriProviderService {
		public virtual string GetUri(HyperlinkInfo hyperlinkInfo) { return hyperlinkInfo.NavigateUri; }
	}
}

namespace DevExpress.XtraRichEdit.Internal {
	/// <summary>
	/// Turns the document's RTF into HTML: DOCVARIABLE fields show the value their handler gives, HYPERLINK
	/// fields link to the URI the hyperlink service gives (plain text when it gives none), and text takes the
	/// default colour.
	/// </summary>
	public class InternalRichEditDocumentServer {
		const string Balanced = @"(?>[^{}]+|\{(?<d>)|\}(?<-d>))*(?(d)(?!))";
		static readonly Regex fieldPattern = new Regex(@"\{\\field\s*\{\\\*\\fldinst\s*(?<inst>" + Balanced + @")\}\s*\{\\fldrslt\s*(?<res>" + Balanced + @")\}\s*\}");
		readonly Dictionary<Type, object> services = new Dictionary<Type, object> { { typeof(IHyperlinkUriProviderService), new HyperlinkUriProviderService() } };
		/// <summary>
		/// Ignores its argument, as DocumentModel's constructor does; DevExpress's document server
		/// gets its import and export formats from these dependencies.
		/// </summary>
		public InternalRichEditDocumentServer(DocumentFormatsDependencies formatsDependencies) { }
		public event EventHandler<CalculateDocumentVariableEventArgs> CalculateDocumentVariable;
		public Document Document { get; } = new Document();
		public void ReplaceService<T>(T service) { services[typeof(T)] = service; }
		public string HtmlText {
			get {
				// Fields are found by a regular expression over the RTF text, and are worked out
				// again each time this is read. DevExpress parses the RTF into a document model
				// that holds its fields.
				string html = RtfText.ToHtml(fieldPattern.Replace(Document.RtfText ?? RtfText.FromPlainText(""), UpdateField));
				Color? color = Document.DefaultCharacterProperties.ForeColor;
				return color == null ? html : string.Format("<div style=\"color:#{0:X2}{1:X2}{2:X2}\">{3}</div>", color.Value.R, color.Value.G, color.Value.B, html);
			}
		}
		string UpdateField(Match match) {
			string instruction = Regex.Replace(match.Groups["inst"].Value, @"\\[a-z]+-?\d* ?|[{}]", "").Trim();
			string result = match.Groups["res"].Value;
			Match variable = Regex.Match(instruction, @"^DOCVARIABLE\s+""?([^""\s]+)", RegexOptions.IgnoreCase);
			if(variable.Success) {
				var e = new CalculateDocumentVariableEventArgs(variable.Groups[1].Value);
				CalculateDocumentVariable?.Invoke(this, e);
				return "{" + (e.Handled ? RtfText.Escape(Convert.ToString(e.Value)) : result) + "}";
			}
			Match link = Regex.Match(instruction, @"^HYPERLINK\s+""([^""]*)""", RegexOptions.IgnoreCase);
			if(link.Success) {
				string uri = ((IHyperlinkUriProviderService)services[typeof(IHyperlinkUriProviderService)]).GetUri(new HyperlinkInfo { NavigateUri = link.Groups[1].Value });
				return string.IsNullOrEmpty(uri) ? "{" + result + "}" : @"{\field{\*\fldinst HYPERLINK """ + uri + @"""}{\fldrslt " + result + "}}";
			}
			return match.Value;
		}
	}
}

namespace DevExpress.XtraPrinting.Export.Rtf {
	public static class RtfTags {
		public static bool IsRtfContent(string text) { return text.TrimStart().StartsWith(@"{\rtf", StringComparison.Ordinal); }
	}
}

namespace DevExpress.XtraPrinting.Native.RichText {
	public static class XtraRichTextEditHelper {
		public static void ImportRtfTextToDocManager(string rtf, DocumentModel documentModel) {
			documentModel.MainPieceTable.Rtf = rtf;
			documentModel.MainPieceTable.Text = RtfText.ToPlainText(rtf);
		}
		public static string GetTextFromDocManager(DocumentModel documentModel) { return documentModel.MainPieceTable.Text; }
		public static string GetRtfFromDocManager(DocumentModel documentModel) {
			return documentModel.MainPieceTable.Rtf ?? RtfText.FromPlainText(documentModel.MainPieceTable.Text);
		}
	}
}
