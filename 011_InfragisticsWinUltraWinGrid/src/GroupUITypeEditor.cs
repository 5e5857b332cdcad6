using System;
using System.Collections.Generic;
using System.Drawing.Design;
using System.Security.Permissions;
using System.ComponentModel;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinGrid
{
	/// <summary>
	/// Provides support for display groups.
	/// </summary>
	[PermissionSet(SecurityAction.LinkDemand, Name = "FullTrust")]
	[PermissionSet(SecurityAction.InheritanceDemand, Name = "FullTrust")]
	[System.Runtime.InteropServices.ComVisible(false)]
	public class GroupUITypeEditor : Infragistics.Shared.UITypeEditorListBase
	{
		protected override object[] GetListItems(ITypeDescriptorContext context, IServiceProvider provider, object value, ref object currentEntry)
		{
			// Returns null, meaning no list, when the edited object is not column layout info or
			// it has no band.
			RowLayoutColumnInfo ci = context.Instance as RowLayoutColumnInfo;

			// We need a column for this to work.
			if (ci == null)
				return null;

			UltraGridBand band = ci.GetBand();

			if (band == null)
				return null;

			// Get the column's group.
			UltraGridGroup group = ci.Group;

			// Create a list of groups from the band to select from.
			List<UltraGridGroup> groupsList = new List<UltraGridGroup>();

			// Leaves out the current group and any group that contains it, so a group cannot end
			// up nested inside itself.
			foreach (UltraGridGroup bandGroup in band.Groups)
			{
				// Don't allow groups that are already selected or contained within
				// the selected group.
				if (bandGroup != group &&
					UltraGridGroup.IsDescendantOfGroup(group, bandGroup) == false)
					groupsList.Add(bandGroup);
			}

			return groupsList.ToArray();
		}

		/// <summary>
		/// Any chosen entry is accepted as is.
		/// </summary>
		protected override object ValidateEditItem(ITypeDescriptorContext context, System.IServiceProvider provider, object value, object selectedEntry)
		{
			return selectedEntry;
		}
	}
}
