// Stands in for System.Data.DataTableExtensions.AsDataView (System.Data.DataSetExtensions.dll), which
// throws PlatformNotSupportedException under Mono.
namespace System.Data
{
    public static class DataTableExtensions
    {
        /// <summary>A new view over all current rows of the table.</summary>
        public static DataView AsDataView(this DataTable table)
        {
            if (table == null) throw new ArgumentNullException(nameof(table));
            return new DataView(table);
        }
    }
}
