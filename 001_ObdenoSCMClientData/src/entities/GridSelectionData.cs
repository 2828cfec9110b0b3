using System;
using System.Collections.Generic;

namespace Obdeno.SCMClient.Data.entities
{
  /// <summary>
  /// Event data listing the selected rows; the list is created empty and cannot be replaced.
  /// </summary>
  public class GridSelectionData : EventArgs
  {
    /// <summary>
    /// Constructor
    /// </summary>
    public GridSelectionData()
    {
      selectedItems = new List<GridRowData>();
    }

    private IList<GridRowData> selectedItems;
    /// <summary>
    /// List of currently selected grid rows
    /// </summary>
    public IList<GridRowData> SelectedItems
    {
      get { return selectedItems; }
    }
  }
}
