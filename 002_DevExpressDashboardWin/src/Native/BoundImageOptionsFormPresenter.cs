/*
 * Strips unsupported brace sequences from a URI pattern before storing it, while the image data
 * binding mode passes through unchanged. Initialize fills the form from the history item and
 * subscribes to its Apply event, and each Apply updates that history item and passes it to the
 * history service.
 */
using System.Text.RegularExpressions;
using DevExpress.DashboardWin.ServiceModel;

namespace DevExpress.DashboardWin.Native {
	public class BoundImageOptionsEventArgs : System.EventArgs {
		public DashboardCommon.ImageDataBindingMode ImageDataBindingMode { get; set; }
		public string UriPattern { get; set; }
	}
	public class BoundImageOptionsFormPresenter {
		readonly IDashboardDesignerHistoryService historyService;
		readonly BoundImageOptionsHistoryItem historyItem;
		/// <summary>
		/// Removes every brace that is not part of a literal {0}, and also removes any
		/// three-character {x} group where x is not 0; for example "a{1}b{c{0}}" becomes "abc{0}".
		/// </summary>
		string uriReplaceRegex = @"\{[^0]}|(?!\{0})(\{)|(})(?<!\{0})";
		public BoundImageOptionsFormPresenter(IDashboardDesignerHistoryService historyService, BoundImageOptionsHistoryItem historyItem) {
			this.historyService = historyService;
			this.historyItem = historyItem;
		}
		public void Initialize(IBoundImageOptionsForm view) {
			view.Initialize(historyItem.DataBindingMode, historyItem.UriPattern);
			view.UpdateUI();
			// Apply is subscribed only after the view is filled and refreshed.
			view.Apply += OnApply;
		}
		void OnApply(object sender, BoundImageOptionsEventArgs e) {
			historyItem.UpdateSettings(e.ImageDataBindingMode, Regex.Replace(e.UriPattern, uriReplaceRegex, string.Empty));
			// The same history item instance is reused, so repeated Apply clicks pass that one
			// object to the history service again.
			historyService.RedoAndAdd(historyItem);
		}
	}
}
