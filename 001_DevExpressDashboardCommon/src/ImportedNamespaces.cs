// Outside namespaces that the files import but from which they use nothing.
namespace DevExpress.Compatibility.System.ComponentModel { }
namespace DevExpress.Data.Utils { }
namespace DevExpress.Data.XtraReports.Wizard.Views { }
namespace DevExpress.Data.Filtering.Helpers { }
namespace DevExpress.DataAccess.ObjectBinding { }
namespace DevExpress.DataAccess.Native.Data { }
namespace DevExpress.DataAccess.Native.Sql { }
namespace DevExpress.DataAccess.Native.Excel { }
namespace DevExpress.Utils.Serializing { }
namespace DevExpress.Utils.Serializing.Helpers { }
namespace DevExpress.Utils.Extensions { }
namespace DevExpress.DashboardExport { }
namespace DevExpress.XtraMap.Native { }
