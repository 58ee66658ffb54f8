/*
 * Connection parameters for an extract data source carry only a file name, set directly or through
 * the constructor, and BeforeFillExtractEventArgs likewise holds just a settable file name.
 */
using DevExpress.Xpo.Helpers;
using System;
using DevExpress.DataAccess.ConnectionParameters;

namespace DevExpress.DashboardCommon {
	public class ExtractDataSourceConnectionParameters : DataConnectionParametersBase {
		public string FileName { get; set; }

		public ExtractDataSourceConnectionParameters() {
		}

		public ExtractDataSourceConnectionParameters(string fileName) {
			FileName = fileName;
		}

		internal override void Assign(IConnectionPage source) { }
	}

	public class BeforeFillExtractEventArgs : EventArgs {
		public string FileName { get; set; }
	}
}
