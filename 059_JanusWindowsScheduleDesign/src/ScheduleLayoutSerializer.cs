/*
 * Gives the base JanusLayoutSerializer ScheduleLayout as the type to serialize at design time, and
 * installs the assembly resolver when constructed.
 */
using System;
using Janus.Windows.Common.Design;

namespace Janus.Windows.Schedule.Design
{
	/// <summary>
	/// Provides design-time serialization of a ScheduleLayout. 
	/// </summary>
	public class ScheduleLayoutSerializer : JanusLayoutSerializer
	{
		public ScheduleLayoutSerializer()
		{
			AssemblyLoaderHelper.AttachCurrentDomainEvents();
		}

		#region Serialization-related methods

		protected override Type LayoutType
		{
			get
			{
				return typeof(ScheduleLayout);
			}
		}

		#endregion
	}
}
