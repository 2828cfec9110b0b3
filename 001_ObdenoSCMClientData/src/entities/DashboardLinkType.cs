/*
 * Defines the kinds of dashboard link, of which only one exists.
 */
using System.ServiceModel;
using Obdeno.SCMClient.Data.SCMService;

namespace Obdeno.SCMClient.Data.entities
{
    public enum DashboardLinkType
    {
        /// <summary>
        /// The sole member, so it takes the value zero and is the enum's default.
        /// </summary>
        SecureArea
    }
}
