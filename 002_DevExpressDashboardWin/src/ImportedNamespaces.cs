// Outside namespaces that the files import but from which they use nothing.
namespace DevExpress.DataAccess.ObjectBinding { }
namespace DevExpress.DataAccess.Native.Sql { }
namespace DevExpress.DataAccess.UI.Native.Wizard { }
namespace DevExpress.DataAccess.UI.Native.DataSourceWizard { }
namespace DevExpress.DataAccess.DataSourceWizard.Native { }
