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
			// Each item is appended, so storage order matches the list.
			foreach(MapItem i in items)
				Items.Add(i);
			Items.EndUpdate();
		}
	}
}
