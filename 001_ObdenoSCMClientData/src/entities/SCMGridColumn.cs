namespace Obdeno.SCMClient.Data.entities
{
  /// <summary>
  /// Describes one grid column: caption, name, bound field, visibility and width.
  /// </summary>
  public class SCMGridColumn
  {
    public SCMGridColumn(string caption, string name, string fieldName, bool visible, int width)
    {
      Caption = caption;
      Name = name;
      FieldName = fieldName;
      Visible = visible;
      Width = width;
    }

    /// <summary>
    /// Header text shown for the column.
    /// </summary>
    public string Caption
    {
      get;
      set;
    }

    /// <summary>
    /// Grid column name
    /// </summary>
    public string Name
    {
      get;
      set;
    }

    /// <summary>
    /// Grid column data field name
    /// </summary>
    public string FieldName
    {
      get;
      set;
    }

    /// <summary>
    /// Indicates whether the grid column is to be displayed
    /// </summary>
    public bool Visible
    {
      get;
      set;
    }

    /// <summary>
    /// Grid column width 
    /// </summary>
    public int Width
    {
      get;
      set;
    }
  }
}
