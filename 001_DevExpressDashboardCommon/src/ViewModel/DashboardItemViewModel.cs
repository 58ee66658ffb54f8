namespace DevExpress.DashboardCommon.ViewModel {
	/// <summary>What a viewer needs to show an item.</summary>
	public abstract class DashboardItemViewModel { }
	public class TextBoxDashboardItemViewModel : DashboardItemViewModel {
		public TextBoxDashboardItemViewModel(TextBoxDashboardItem item) { }
		public string Base64Rtf { get; set; }
		public string Html { get; set; }
	}
}
