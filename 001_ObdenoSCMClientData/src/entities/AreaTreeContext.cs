/*
 * Holds an ID, an area ID and a context type, all of which can be changed after construction.
 */
using System;

namespace Obdeno.SCMClient.Data.entities
{
	public class AreaTreeContext
	{
		public AreaTreeContext(int id, int areaId, SecureAreaTreeContextTypes type)
		{
			ID = id;
			AreaID = areaId;
			Type = type;
		}

		public int ID
		{
			get;
			set;
		}

		public int AreaID
		{
			get;
			set;
		}

		public SecureAreaTreeContextTypes Type
		{
			get;
			set;
		}
	}
}
