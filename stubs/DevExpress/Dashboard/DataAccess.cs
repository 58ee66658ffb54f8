// Stand-in for DevExpress.DataAccess (data components, connection parameters, wizard services) and
// DevExpress.Xpo.Helpers: the interfaces and bases that the dashboard's data sources implement.
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using DevExpress.Data;
using DevExpress.Xpo.Helpers;

[assembly: InternalsVisibleTo("DevExpress.DashboardCommon")]

namespace DevExpress.DataAccess {
	/// <summary>A data component that loads its data with the given parameter values.</summary>
	public partial interface IDataComponent {
		void Fill(IEnumerable<IParameter> sourceParameters);
	}
}
namespace DevExpress.DataAccess.ConnectionParameters {
	public abstract partial class DataConnectionParametersBase {
		internal abstract void Assign(IConnectionPage source);
	}
}
namespace DevExpress.Xpo.Helpers {
	public partial interface IConnectionPage { }
}
namespace DevExpress.DataAccess.Native {
	public partial interface IExceptionHandler {
		void HandleException(Exception exception);
	}
}
namespace DevExpress.DataAccess.Wizard.Services {
	public partial interface IWaitFormActivator {
		void ShowWaitForm(bool fadeIn, bool fadeOut, bool useDelay);
		void CloseWaitForm();
	}
	public partial interface IDataConnectionParametersService { }
	public partial interface IExcelOptionsCustomizationService { }
}
namespace DevExpress.DataAccess.Sql {
	public partial class SqlDataSource { }
}
namespace DevExpress.DataAccess.Excel {
	public partial class ExcelDataSource { }
}
