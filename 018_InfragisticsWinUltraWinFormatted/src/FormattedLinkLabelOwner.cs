using Infragistics.Win.FormattedLinkLabel;

using System.Drawing;

namespace Infragistics.Win.UltraWinFormattedText.WordWriter
{
	/// <summary>
	/// Helper class that provides a dummy <see cref="ParsedFormattedTextValue.LinkLabelOwnerAdapter"/>
	/// because we don't need to be able to actually create a LinkActiveAppearance and what not.
	/// </summary>
	internal class FormattedLinkLabelOwner : ParsedFormattedTextValue.LinkLabelOwnerAdapter
	{
		#region AreLinksSupported

		/// <summary>
		/// Returns true if links are supported.
		/// </summary>
		public override bool AreLinksSupported
		{
			// Keeps the base behaviour. This owner is used when exporting a bare string, or when
			// the editor has no formatted-text element.
			get { return base.AreLinksSupported; }
		}

		#endregion // AreLinksSupported

		#region BaseFont

		/// <summary>
		/// Returns the base font that is inherited from the owner.
		/// </summary>
		public override Font BaseFont
		{
			// Creates a new Arial 10pt font on every read, giving appearance resolution a base
			// font without a control.
			get { return new Font( "Arial", 10f ); }
		}

		#endregion // BaseFont

		#region GdiDrawStringFlags

		/// <summary>
		/// Returns the flags used when drawing strings with gdi; no flags are set.
		/// </summary>
		public override GdiDrawStringFlags GdiDrawStringFlags { get { return 0; } }

		#endregion // GdiDrawStringFlags

		#region ShouldIncludeSpaceAfterParagraph

		/// <summary>
		/// Returns true to include the space after a paragraph.
		/// </summary>
		public override bool ShouldIncludeSpaceAfterParagraph { get { return true; } }

		#endregion // ShouldIncludeSpaceAfterParagraph
	}
}
