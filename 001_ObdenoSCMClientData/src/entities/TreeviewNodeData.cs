using System;

namespace Obdeno.SCMClient.Data.entities
{
  /// <summary>
  /// Summary object for tree node
  /// </summary>
  public class TreeviewNodeData : EventArgs
  {

    /// <summary>
    /// Constructor
    /// </summary>
    public TreeviewNodeData(string nodeKey, bool isChecked)
    {
      // Passed as event data for a tree node's check state.
      NodeKey = nodeKey;
      Checked = isChecked;
    }

    /// <summary>
    /// Node key
    /// </summary>
    public string NodeKey { get; set; }

    /// <summary>
    /// Node checked state
    /// </summary>
    public bool Checked { get; set; }
  }
}
