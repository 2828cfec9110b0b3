/*
 * Event data carrying a dashboard link's ID and type to event handlers.
 */
using System;


namespace Obdeno.SCMClient.Data.entities
{
	public class DashboardLinkData : EventArgs
	{
		public DashboardLinkData(int linkId, DashboardLinkType type)
		{
			this.LinkID = linkId;
			this.LinkType = type;
		}

		public DashboardLinkType LinkType
		{
			get;
			set;
		}

		public int LinkID
		{
			get;
			set;
		}
	}
}
