// Replacement of DevExpress written for this project (KassenbuchII): DevExpress.Data types of the grid
// (summaries, sort order, unbound column types).
using System;

namespace DevExpress.Data
{
    public enum CustomSummaryProcess { Start, Calculate, Finalize }
    public enum SummaryItemType { Sum, Min, Max, Count, Average, Custom, None }
    public enum ColumnSortOrder { None, Ascending, Descending }
    public enum UnboundColumnType { Bound, Integer, Decimal, DateTime, String, Boolean, Object }

    /// <summary>
    /// Unlike DevExpress, whose arguments also give the group level and TotalValueReady, this stub
    /// carries only row, value, step and item.
    /// </summary>
    public class CustomSummaryEventArgs : EventArgs
    {
        public CustomSummaryEventArgs(int rowHandle, object fieldValue, CustomSummaryProcess process, object item)
        {
            RowHandle = rowHandle; FieldValue = fieldValue; SummaryProcess = process; Item = item;
        }
        public int RowHandle { get; }
        public object FieldValue { get; }
        public CustomSummaryProcess SummaryProcess { get; }
        public object Item { get; }
        public object TotalValue { get; set; }
    }
    public delegate void CustomSummaryEventHandler(object sender, CustomSummaryEventArgs e);
}
