/*
 * Four commands in declared order, SetCanceler 0 through ReadRow 3.
 */
namespace DevExpress.DashboardCommon.Native {
    public enum ExtractCreationFormCommand { SetCanceler, SetBounds, StartTimer, ReadRow}
}
