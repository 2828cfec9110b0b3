using System;
using System.Collections.Generic;

namespace Obdeno.SCMClient.Data.entities
{
  /// <summary>
  /// Object summarizing file folder attributes
  /// </summary>
  public class WebSpaceFolder
  {
    /// <summary>
    /// Constructor
    /// </summary>
    public WebSpaceFolder()
    {
      folders = new List<WebSpaceFolder>();
    }

    /// <summary>
    /// Constructor
    /// </summary>
    public WebSpaceFolder(int folderID, string folderName, int secureAreaId)
      : this()
    {
      ID = folderID;
      Name = folderName;
      SecureAreaID = secureAreaId;
    }

    /// <summary>
    /// SCM ID for the folder
    /// </summary>
    public int ID { get; set; }

    /// <summary>
    /// Name of the folder
    /// </summary>
    public string Name { get; set; }

    /// <summary>
    /// SCM secure area systemid for the currently selected SCM Secure area
    /// </summary>
    public int SecureAreaID { get; set; }

    private List<WebSpaceFolder> folders;
    /// <summary>
    /// List of subfolders
    /// </summary>
    public IList<WebSpaceFolder> Folders
    {
      get { return folders; }
    }
  }
}
