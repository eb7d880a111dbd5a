// Stands in for DevExpress (DevExpress.Data, DevExpress.Data.PivotGrid): the enumerations the parts name.
namespace DevExpress.Data
{
    public enum SummaryItemType { Sum, Min, Max, Count, Average, Custom, None }
    public enum UnboundColumnType { Bound, Integer, Decimal, DateTime, String, Boolean, Object }
    public enum ColumnSortOrder { None, Ascending, Descending }
}

namespace DevExpress.Data.PivotGrid
{
    /// <summary>
    /// Lacks the StdDev, StdDevp, Var and Varp summaries of the DevExpress enum.
    /// </summary>
    public enum PivotSummaryType { Count, Sum, Min, Max, Average, Custom }
    public enum PivotSummaryDisplayType
    {
        Default, PercentOfColumn, PercentOfRow, PercentOfColumnGrandTotal, PercentOfRowGrandTotal, PercentOfGrandTotal,
        RankInColumnSmallestToLargest, RankInColumnLargestToSmallest, RankInRowSmallestToLargest, RankInRowLargestToSmallest, Index
    }
}
