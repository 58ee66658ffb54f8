using System.Data;
using System.IO;
using DevExpress.DashboardCommon.DataProcessing.ExtractStorage;

namespace DevExpress.DashboardCommon {
	public static class ExtractCacheOptions {
		/// <summary>How extract files are opened unless a caller says otherwise: read-only, shared for reading.</summary>
		public static FileIOContext DefaultFileIOContext { get; } = new FileIOContext();
	}
}

namespace DevExpress.DashboardCommon.DataProcessing.ExtractStorage {
	/// <summary>How an extract file is opened.</summary>
	public class FileIOContext {
		public FileShare Share { get; set; } = FileShare.Read;
	}

	public partial class ExtractDataFlowStorage {
		/// <summary>Opens an extract file as the context says; throws if the file is missing, locked or not an extract.</summary>
		public static ExtractDataFlowStorage Create(string fileName, FileIOContext context) {
			var table = new DataTable();
			using(var stream = new FileStream(fileName, FileMode.Open, FileAccess.Read, context.Share))
				table.ReadXml(stream);
			return new ExtractDataFlowStorage(table);
		}
	}
}

namespace DevExpress.DashboardCommon.Native {
	/// <summary>What the platform does for the common layer, such as letting the UI process its messages during long work.</summary>
	public interface IPlatformDependenciesService {
		void DoEvents();
	}
}
