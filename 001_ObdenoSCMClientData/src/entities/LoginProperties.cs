namespace Obdeno.SCMClient.Data.entities
{
  /// <summary>
  /// Summary object for login properties
  /// </summary>
  internal class LoginProperties
  {
    /// <summary>
    /// Constructor
    /// </summary>
    public LoginProperties(string adminUser, string adminPassword, string siteURL)
    {
      AdminUser = adminUser;
      AdminPassword = adminPassword;
      SiteURL = siteURL;
    }

    /// <summary>
    /// Admin username for login
    /// </summary>
    public string AdminUser { get; set; }

    /// <summary>
    /// Admin password for login
    /// </summary>
    public string AdminPassword { get; set; }

    /// <summary>
    /// SCM Plus Service URL
    /// </summary>
    public string SiteURL { get; set; }
  }
}
