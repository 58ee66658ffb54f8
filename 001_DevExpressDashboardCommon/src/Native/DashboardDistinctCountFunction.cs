/*
 * Pairs a lower-case function name with a separate expression editor name.
 */
namespace DevExpress.DashboardCommon.Native {
    public static class DashboardDistinctCountFunction {
        public const string FunctionName = "dashboarddistinctcount";
        public const string ExpressionEditorName = "CountDistinct";
    }
}
