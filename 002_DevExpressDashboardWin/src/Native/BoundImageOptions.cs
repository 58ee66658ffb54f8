using System;
using DevExpress.DashboardCommon;
using DevExpress.DashboardWin.ServiceModel;

namespace DevExpress.DashboardWin.Native {
	/// <summary>The bound image options dialog as its presenter sees it.</summary>
	public interface IBoundImageOptionsForm {
		event EventHandler<BoundImageOptionsEventArgs> Apply;
		void Initialize(ImageDataBindingMode dataBindingMode, string uriPattern);
		void UpdateUI();
	}
	/// <summary>
	/// A change of a bound image item's binding mode and URI pattern: it starts from the item's settings, takes the
	/// new ones from UpdateSettings, and hands new (Redo) or old (Undo) settings to the item through apply.
	/// </summary>
	public class BoundImageOptionsHistoryItem : IHistoryItem {
		readonly ImageDataBindingMode oldDataBindingMode;
		readonly string oldUriPattern;
		readonly Action<ImageDataBindingMode, string> apply;
		public BoundImageOptionsHistoryItem(ImageDataBindingMode dataBindingMode, string uriPattern, Action<ImageDataBindingMode, string> apply) {
			DataBindingMode = oldDataBindingMode = dataBindingMode;
			UriPattern = oldUriPattern = uriPattern;
			this.apply = apply;
		}
		public ImageDataBindingMode DataBindingMode { get; private set; }
		public string UriPattern { get; private set; }
		public void UpdateSettings(ImageDataBindingMode dataBindingMode, string uriPattern) {
			DataBindingMode = dataBindingMode;
			UriPattern = uriPattern;
		}
		public void Redo() { apply(DataBindingMode, UriPattern); }
		public void Undo() { apply(oldDataBindingMode, oldUriPattern); }
	}
}
