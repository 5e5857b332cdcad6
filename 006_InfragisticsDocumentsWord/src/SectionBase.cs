/*
 * Holds a section's shared state: a properties object and four optional header and footer parts,
 * each created lazily by its public getter with this section as the owner. Serialization code
 * calls ShouldSerialize and HeaderFooterParts. Both count a part only if it has been created and
 * its own ShouldSerialize reports content, so just reading a getter does not change the output.
 * Reset discards the parts and clears the properties in place, and InitDocument points any
 * existing parts back at this section.
 */
using System.Collections.Generic;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// Base class for sections and document final section.
	/// </summary>
	public abstract class SectionBase
	{
		#region Member Variables

		private SectionProperties properties;
		private SectionHeader headerFirstPageOnly;
		private SectionHeader headerAllPages;
		private SectionFooter footerFirstPageOnly;
		private SectionFooter footerAllPages;

		#endregion // Member Variables

		#region Properties

		#region Internal

		/// <summary>
		/// Each subclass supplies this, and it is also the unit-of-measurement source handed to
		/// SectionProperties.
		/// </summary>
		internal abstract Document _Document { get; }

		internal SectionHeaderFooterParts HeaderFooterParts
		{
			get
			{
				// Sets one flag for each part that has content. For example, if only the all-pages
				// header holds blocks, the result is just HeaderAllPages, and it stays None when
				// no part qualifies.
				SectionHeaderFooterParts parts = SectionHeaderFooterParts.None;

				if ( this.headerFirstPageOnly != null && this.headerFirstPageOnly.ShouldSerialize() )
				{
					parts |= SectionHeaderFooterParts.HeaderFirstPageOnly;
				}

				if ( this.headerAllPages != null && this.headerAllPages.ShouldSerialize() )
				{
					parts |= SectionHeaderFooterParts.HeaderAllPages;
				}

				if ( this.footerFirstPageOnly != null && this.footerFirstPageOnly.ShouldSerialize() )
				{
					parts |= SectionHeaderFooterParts.FooterFirstPageOnly;
				}

				if ( this.footerAllPages != null && this.footerAllPages.ShouldSerialize() )
				{
					parts |= SectionHeaderFooterParts.FooterAllPages;
				}

				return parts;
			}
		}

		#endregion // Internal

		#region Public

		/// <summary>
		/// Gets the header displayed on the first page only.
		/// </summary>
		public SectionHeader HeaderFirstPageOnly
		{
			get
			{
				if ( this.headerFirstPageOnly == null )
				{
					this.headerFirstPageOnly = new SectionHeader( this );
				}

				return this.headerFirstPageOnly;
			}
		}

		/// <summary>
		/// Gets the header minus the first page.
		/// </summary>
		public SectionHeader HeaderAllPages
		{
			get
			{
				if ( this.headerAllPages == null )
				{
					this.headerAllPages = new SectionHeader( this );
				}

				return this.headerAllPages;
			}
		}

		/// <summary>
		/// Gets the footer displayed on the first page only.
		/// </summary>
		public SectionFooter FooterFirstPageOnly
		{
			get
			{
				if ( this.footerFirstPageOnly == null )
				{
					this.footerFirstPageOnly = new SectionFooter( this );
				}

				return this.footerFirstPageOnly;
			}
		}

		/// <summary>
		/// Gets the footer shown on all pages, except for the first page.
		/// </summary>
		public SectionFooter FooterAllPages
		{
			get
			{
				if ( this.footerAllPages == null )
				{
					this.footerAllPages = new SectionFooter( this );
				}

				return this.footerAllPages;
			}
		}

		/// <summary>
		/// Gets the properties of the section.
		/// </summary>
		public SectionProperties Properties
		{
			get
			{
				if ( this.properties == null )
				{
					// The section's document serves as the unit provider, so _Document must
					// already resolve on first access.
					this.properties = new SectionProperties( this.UnitOfMeasurementProvider );
				}

				return this.properties;
			}
		}

		internal bool HasProperties
		{
			get
			{
				return this.properties != null && this.properties.ShouldSerialize();
			}
		}

		#endregion // Public

		#region Private

		internal IUnitOfMeasurementProvider UnitOfMeasurementProvider
		{
			get
			{
				return this._Document;
			}
		}

		#endregion // Private

		#endregion // Properties

		#region Methods
		
		#region Internal

		internal void InitDocument( Document value )
		{
			// Each part that exists is pointed back at this section, and parts that were never
			// created stay null and are skipped.
			List<SectionHeaderFooter> list = new List<SectionHeaderFooter>();

			list.Add( this.headerFirstPageOnly );
			list.Add( this.headerAllPages );
			list.Add( this.footerFirstPageOnly );
			list.Add( this.footerAllPages );

			foreach ( SectionHeaderFooter hf in list )
			{
				if ( hf != null )
				{
					hf.InitSection( this );
				}
			}
		}

		internal bool ShouldSerialize()
		{
			// True when the properties need output or at least one created part has content; the
			// negated conjunction becomes true as soon as any part is non-null and reports
			// ShouldSerialize.
			return this.HasProperties ||
			!(
				( this.headerFirstPageOnly == null || !this.headerFirstPageOnly.ShouldSerialize() ) &&
				( this.headerAllPages == null || !this.headerAllPages.ShouldSerialize() ) &&
				( this.footerFirstPageOnly == null || !this.footerFirstPageOnly.ShouldSerialize() ) &&
				( this.footerAllPages == null || !this.footerAllPages.ShouldSerialize() )
			);
		}

		internal virtual void Reset()
		{
			// Parts are dropped so that later getter calls build fresh empty ones, while the
			// properties object is reset in place, so a reference a caller holds to it stays
			// valid.
			this.headerAllPages = null;
			this.headerFirstPageOnly = null;
			this.footerAllPages  = null;
			this.footerFirstPageOnly  = null;

			if ( this.properties != null )
				this.properties.Reset();
		}

		#endregion // Internal

		#endregion // Methods
	}
}
