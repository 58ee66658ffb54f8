using System.Collections.Generic;

namespace DevExpress.DashboardWin.ServiceModel {
	/// <summary>A designer change that can be done again and undone.</summary>
	public interface IHistoryItem {
		void Redo();
		void Undo();
	}
	public interface IDashboardDesignerHistoryService {
		void RedoAndAdd(IHistoryItem item);
	}
	/// <summary>The designer's undo history: each change is made and pushed, Undo takes back the latest.</summary>
	public class DashboardDesignerHistoryService : IDashboardDesignerHistoryService {
		readonly Stack<IHistoryItem> undoStack = new Stack<IHistoryItem>();
		public void RedoAndAdd(IHistoryItem item) {
			item.Redo();
			undoStack.Push(item);
		}
		public void Undo() {
			if(undoStack.Count > 0)
				undoStack.Pop().Undo();
		}
	}
}
