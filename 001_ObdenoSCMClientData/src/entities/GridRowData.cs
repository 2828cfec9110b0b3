using System.Data;

namespace Obdeno.SCMClient.Data.entities
{
  /// <summary>
  /// Class for retrieving selected grid data
  /// </summary>
  public class GridRowData
  {
    /// <summary>
    /// Constructor
    /// </summary>
    public GridRowData(DataRow r, object o)
    {
      RowData = r;
      RowObject = o;
    }

    /// <summary>
    /// Datarow of datasource for the currently selected grid row
    /// </summary>
    public DataRow RowData { get; set; }

    /// <summary>
    /// An object representing the entity in the current grid row
    /// </summary>
    public object RowObject { get; set; }
  }
}
