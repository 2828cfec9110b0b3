using System;

namespace Obdeno.SCMClient.Data.entities
{
  /// <summary>
  /// Row count of the current dashboard table selection
  /// </summary>
  public class DashboardTableRowCountData : EventArgs
  {

    /// <summary>
    /// Constructor
    /// </summary>
    public DashboardTableRowCountData(int rowCount)
    {
      // Passed as event data when the row count changes.
      RowCount = rowCount;
    }

    /// <summary>
    /// Number of rows in the current selection
    /// </summary>
    public int RowCount { get; set; }
  }
}
