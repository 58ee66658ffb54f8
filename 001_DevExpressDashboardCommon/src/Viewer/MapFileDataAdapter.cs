namespace DevExpress.DashboardCommon.Viewer {
	using System.Collections.Generic;
	using DevExpress.Data;
	using DevExpress.XtraMap;
	using DevExpress.XtraMap.Native;
	public class MapFileDataAdapter : MapItemStorage {
		public IList<MapItem> ViewerMapItems {
			get { return Items; }
		}
		public MapFileDataAdapter(IList<MapItem> items) : base() {
			Items.BeginUpdate();
			// Each item is inserted at index 0, so storage order reverses the list.
			foreach(MapItem i in items)
				Items.Insert(0, i);
			Items.EndUpdate();
		}
	}
}
