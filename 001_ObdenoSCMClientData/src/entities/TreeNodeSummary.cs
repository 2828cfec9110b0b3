using System.Collections.Generic;

namespace Obdeno.SCMClient.Data.entities
{
  /// <summary>
  /// Summary object for tree node
  /// </summary>
  public class TreeNodeSummary
  {
    /// <summary>
    /// Constructor
    /// </summary>
    public TreeNodeSummary()
    {
      childNodes = new List<TreeNodeSummary>();
    }

    /// <summary>
    /// Node text
    /// </summary>
    public string NodeText { get; set; }

    /// <summary>
    /// Node key
    /// </summary>
    public string NodeKey { get; set; }

    private List<TreeNodeSummary> childNodes;
    /// <summary>
    /// Collection of child nodes
    /// </summary>
    public List<TreeNodeSummary> ChildNodes
    {
      get { return childNodes; }
    }
  }
}
