/*
 * Defines one row of a grid color palette: its colors for each column, an optional label (the text
 * "-" makes the row a separator), a style that selects color wells or a single color button, and
 * that button's color and text. Each setter that changes a value calls NotifyPropChange with a
 * PaletteInfoPropertyIds value, and an equal value returns early without notifying. VerifyColors
 * creates the color list and pads it to the owning palette's column count; the indexer and the
 * Colors property run it before use. Rows persist through ISerializable, which writes only
 * non-default values, and through a type converter that produces an InstanceDescriptor for
 * designer code.
 */
namespace Infragistics.Win.UltraColorPalette
{
	using System;
	using System.Collections;
	using System.ComponentModel;
	using System.ComponentModel.Design;
	using System.ComponentModel.Design.Serialization;
	using System.Collections.Generic;
	using System.Drawing;
	using System.Globalization;
	using System.Reflection;
	using System.Runtime.Serialization;
	using System.Security.Permissions;
	using System.Windows.Forms;
	using Infragistics.Shared;
	using Infragistics.Shared.Serialization;

	[Serializable(), TypeConverter(typeof(GridPaletteRow.GridPaletteRowTypeConverter))]
	public class GridPaletteRow : GridPaletteCollectionBase<GridPaletteRow>.GridPaletteItemBase, ISerializable, IDeserializationCallback
	{
		/// <summary>
		/// Null until first needed or deserialized; it can hold more entries than the palette's
		/// column count because VerifyColors trims only on request.
		/// </summary>
		private List<Color> colors;
		private string labelText;
		/// <summary>
		/// Red is the default, matching ResetSingleRowButtonColor and the comparison in
		/// ShouldSerializeSingleRowButtonColor.
		/// </summary>
		private Color singleRowButtonColor = Color.Red;
		private GridPaletteRowStyle style;
		private string singleRowButtonText;

		public GridPaletteRow() : base()
		{
		}

		/// <summary>
		/// Used by the type converter's InstanceDescriptor; the colors are copied into a new list,
		/// so later changes to the source sequence do not affect the row.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public GridPaletteRow(IEnumerable<Color> rowData)
			: this()
		{
			this.colors = new List<Color>(rowData);
		}

		#region Base Class Overrides

		#region Reset

		public override void Reset()
		{
			base.Reset();
			// The color list is dropped without notification; the other resets go through their
			// setters, which notify only when a value actually changes.
			this.colors = null;
			this.ResetLabelText();
			this.ResetSingleRowButtonColor();
			this.ResetSingleRowButtonText();
			this.ResetStyle();
		}

		#endregion

		#region ShouldSerializeHelper

		/// <summary>
		/// True when the base item or any row property differs from its default; the type converter
		/// uses this to decide whether its constructor-based descriptor is complete.
		/// </summary>
		internal override bool ShouldSerializeHelper(bool typeConverter = false)
		{
			return
				base.ShouldSerializeHelper(typeConverter) ||
				this.ShouldSerializeColors() ||
				this.ShouldSerializeLabelText() ||
				this.ShouldSerializeSingleRowButtonColor() ||
				this.ShouldSerializeSingleRowButtonText() ||
				this.ShouldSerializeStyle()
			;
		}

		#endregion

		#endregion

		#region Internal Properties

		#region Colors

		private List<Color> Colors
		{
			get
			{
				this.VerifyColors();
				return this.colors;
			}
		}

		#endregion // Colors

		#region HasSeparator

		internal bool HasSeparator
		{
			get
			{
				// Only the exact label "-" counts; labelText is read directly, so a null label is
				// never a separator.
				return string.Compare( "-", this.labelText ) == 0 ? true : false;
			}
		}

		#endregion

		#region HasLabel

		internal bool HasLabel
		{
			get
			{
				// A separator label is excluded, so that row gets the fixed separator band in the
				// layout instead of measured label text.
				return !string.IsNullOrEmpty( this.LabelText ) && !this.HasSeparator;
			}
		}

		#endregion

		#region IsSingleColorButton

		internal bool IsSingleColorButton
		{
			get
			{
				// Any style value other than SingleColorButton is treated like color wells.
				switch ( this.Style )
				{
					case GridPaletteRowStyle.ColorWells:
						return false;
					case GridPaletteRowStyle.SingleColorButton:
						return true;
					default:
						return false;
				}
			}
		}

		#endregion

		#endregion

		#region Internal Methods

		#region InitializeFrom

		internal override void InitializeFrom( GridPaletteCollectionBase<GridPaletteRow>.GridPaletteItemBase sourceItem )
		{
			base.InitializeFrom( sourceItem );

			var sourceRow = sourceItem as GridPaletteRow;

			// The color list is copied from the source row, so changing one row's colors does
			// not change the other's. Button color, button text and style are not copied.
			this.colors = sourceRow.colors == null ? null : new List<Color>( sourceRow.colors );
			this.labelText = sourceRow.labelText;
		}

		#endregion

		#endregion // Internal Methods

		#region Private Methods

		#region ShouldSerializeColors

		private bool ShouldSerializeColors()
		{
			// Reads the field, not Colors, so the check never creates or pads the list.
			return ( this.colors != null && this.colors.Count > 0 );
		}

		#endregion

		#region ValidateIndex

		/// <summary>
		/// The list is padded first, so on a row that belongs to a palette any index below the
		/// column count is valid, even on a new row.
		/// </summary>
		private void ValidateIndex(int index)
		{
			this.VerifyColors();

			if(index < 0 || index >= this.colors.Count)
			{
				throw new IndexOutOfRangeException("Index must be between 0 and the number of columns");
			}
		}

		#endregion // ValidateIndex

		#region VerifyColors

		/// <summary>
		/// Does nothing until the row belongs to a palette. New slots are filled with red, and with
		/// removeInvalidColumns the list is also trimmed from the end. For 5 columns and 3 stored
		/// colors, two reds are appended; for 5 columns and 7 colors, the list is cut to 5 only
		/// when trimming is requested.
		/// </summary>
		internal void VerifyColors( bool removeInvalidColumns = false)
		{
			var palettInfo = this.PaletteInfo;

			if ( palettInfo == null )
				return;

			var columnCount = palettInfo.ColumnCount;

			// First we make sure the list is created.
			//
			if ( this.colors == null )
			{
				this.colors = new List<Color>( columnCount );
			}

			if ( removeInvalidColumns )
			{
				while ( this.colors.Count > columnCount )
				{
					this.colors.RemoveAt( this.colors.Count - 1 );
				}
			}

			while ( this.colors.Count < columnCount )
			{
				this.colors.Add( Color.Red );
			}
		}

		#endregion

		#endregion
		
		#region Public Methods

		#region LabelText

		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_GridPaletteRow_P_LabelText")]
		public string LabelText
		{
			get
			{
				return this.labelText;
			}
			set
			{
				// The equality check avoids a notification when the value is unchanged; every
				// setter below follows the same pattern.
				if ( this.labelText == value )
					return;

				this.labelText = value;

				// Mark the property as dirty.
				//
				this.NotifyPropChange( PaletteInfoPropertyIds.LabelText );
			}
		}

		#region ShouldSerializeLabelText

		[EditorBrowsable( EditorBrowsableState.Never )]
		public bool ShouldSerializeLabelText()
		{
			// Null and the empty string both count as the default, so an empty label is not
			// written.
			return !string.IsNullOrEmpty( this.labelText );
		}

		#endregion

		#region ResetLabelText

		[EditorBrowsable( EditorBrowsableState.Never )]
		public void ResetLabelText()
		{
			this.LabelText = null;
		}

		#endregion

		#endregion

		#region SingleRowButtonColor

		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_GridPaletteRow_P_SingleRowButtonColor")]
		public Color SingleRowButtonColor
		{
			get
			{
				return this.singleRowButtonColor;
			}
			set
			{
				if ( this.singleRowButtonColor == value )
					return;

				this.singleRowButtonColor = value;

				// Mark the property as dirty.
				//
				this.NotifyPropChange( PaletteInfoPropertyIds.SingleRowButtonColor );
			}
		}

		#region ShouldSerializeSingleRowButtonColor

		[EditorBrowsable( EditorBrowsableState.Never )]
		public bool ShouldSerializeSingleRowButtonColor()
		{
			// Uses ColorSelector.IsSameColor rather than ==, so a color that IsSameColor matches
			// with red is not serialized even if it is not the Color.Red value itself.
			return !Infragistics.Win.UltraImageEditor.ColorSelector.IsSameColor( this.singleRowButtonColor, Color.Red );
		}

		#endregion

		#region ResetSingleRowButtonColor

		[EditorBrowsable( EditorBrowsableState.Never )]
		public void ResetSingleRowButtonColor()
		{
			this.SingleRowButtonColor = Color.Red;
		}

		#endregion // ResetSingleRowButtonColor
		#endregion // SingleRowButtonColor

		#region SingleRowButtonText

		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_GridPaletteRow_P_SingleRowButtonText")]
		public string SingleRowButtonText
		{
			get
			{
				return this.singleRowButtonText;
			} 
			set
			{
				if ( this.singleRowButtonText == value )
					return;

				this.singleRowButtonText = value;

				// Mark the property as dirty.
				//
				this.NotifyPropChange( PaletteInfoPropertyIds.SingleRowButtonText );
			}
		}

		#region ShouldSerializeSingleRowButtonText

		[EditorBrowsable( EditorBrowsableState.Never )]
		public bool ShouldSerializeSingleRowButtonText()
		{
			return !string.IsNullOrEmpty( this.singleRowButtonText );
		}

		#endregion

		#region ResetSingleRowButtonText

		[EditorBrowsable( EditorBrowsableState.Never )]
		public void ResetSingleRowButtonText()
		{
			this.SingleRowButtonText = null;
		}

		#endregion
		
		#endregion // SingleRowButtonText

		#region Style

		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_GridPaletteRow_P_Style")]
		public GridPaletteRowStyle Style
		{
			get
			{
				return this.style;
			}
			set
			{
				// The equality check comes before validation, so assigning the current value skips
				// VerifyEnumIsValid.
				if ( this.style == value )
					return;

				Utilities.VerifyEnumIsValid(value, "Style");

				this.style = value;

				// Mark the property as dirty.
				//
				this.NotifyPropChange( PaletteInfoPropertyIds.GridPaletteRowStyle );
			}
		}

		#region ShouldSerializeStyle

		[EditorBrowsable( EditorBrowsableState.Never )]
		public bool ShouldSerializeStyle()
		{
			// Any non-zero enum value is serialized.
			return this.style != 0;
		}

		#endregion

		#region ResetStyle

		[EditorBrowsable( EditorBrowsableState.Never )]
		public void ResetStyle()
		{
			this.Style = GridPaletteRowStyle.ColorWells;
		}

		#endregion
		
		#endregion // Style

		#region Indexer

		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		public Color this[int index]
		{
			get
			{
				// The colors are padded during validation, so a read never sees a list shorter
				// than the column count.
				this.ValidateIndex( index );
				return this.colors[ index ];
			}
			set
			{
				this.ValidateIndex( index );

				// No notification when the color is unchanged; otherwise
				// PaletteInfoPropertyIds.Color is raised, whatever the index.
				if ( this.colors[ index ] == value )
					return;

				this.colors[ index ] = value;

				// Mark the property as dirty.
				//
				this.NotifyPropChange( PaletteInfoPropertyIds.Color );
			}
		}

		#endregion

		#endregion

		#region ISerializable Implementation

		#region Constructor

		/// <summary>
		/// Entries are matched by name in any order, and unknown names are ignored. Tag is written
		/// straight into the field, while the other properties go through their setters and so can
		/// raise change notifications.
		/// </summary>
		public GridPaletteRow(SerializationInfo info, StreamingContext context) : this()
		{
			// get the enumerator for the serlailization info
			SerializationInfoEnumerator infoEnum = info.GetEnumerator();

			while ( infoEnum.MoveNext() )
			{
				SerializationEntry entry = infoEnum.Current;
				String entryName = entry.Name;

				switch ( entryName )
				{
					case "Tag":
						Utils.DeserializeProperty( entry, ref this.tagValue );
						break;
					case "SpacingBefore":
						this.SpacingBefore = Utils.DeserializeProperty( entry, this.SpacingBefore );
						break;
					case "SpacingAfter":
						this.SpacingAfter = Utils.DeserializeProperty( entry, this.SpacingAfter );
						break;
					case "Colors":
						var colorsArray = Utils.DeserializeObjectProperty( entry ) as Color[];

						// The stored array becomes a new list that replaces any earlier colors.
						this.colors = new List<Color>( colorsArray );
						break;
					case "LabelText":
						this.LabelText = Utils.DeserializeProperty( entry, this.LabelText );
						break;
					case "SingleRowButtonColor":
						this.SingleRowButtonColor = Utils.DeserializeProperty( entry, this.SingleRowButtonColor );
						break;
					case "SingleRowButtonText":
						this.SingleRowButtonText = Utils.DeserializeProperty( entry, this.SingleRowButtonText );
						break;
					case "Style":
						this.Style = Utils.DeserializeProperty( entry, this.Style );
						break;
				}
			}
		}

		#endregion // Constructor

		#region GetObjectData

		/// <summary>
		/// Explicit interface member that forwards to the overridable GetObjectData, so a derived
		/// row can extend what is written.
		/// </summary>
		void ISerializable.GetObjectData( SerializationInfo info, StreamingContext context )
		{
			this.GetObjectData( info, context );
		}

		[SecurityPermission( SecurityAction.LinkDemand, Flags = SecurityPermissionFlag.SerializationFormatter )]
		protected override void GetObjectData( SerializationInfo info, StreamingContext context )
		{
			// Entry names written here must match the cases in the deserialization constructor, or
			// the values are silently skipped when read back.
			if ( this.ShouldSerializeSpacingBefore() )
				Utils.SerializeProperty( info, "SpacingBefore", this.SpacingBefore );

			if ( this.ShouldSerializeSpacingAfter() )
				Utils.SerializeProperty( info, "SpacingAfter", this.SpacingAfter );

			if ( this.ShouldSerializeTag() )
				Utils.SerializeProperty( info, "Tag", this.Tag );

			// The guard reads the field, but the array is taken through Colors, which pads the
			// list to the column count before it is written.
			if ( this.colors != null && this.colors.Count > 0 )
			{
				Utils.SerializeProperty( info, "Colors", this.Colors.ToArray() );
			}

			if ( this.ShouldSerializeLabelText() )
				Utils.SerializeProperty( info, "LabelText", this.LabelText );

			if ( this.ShouldSerializeSingleRowButtonColor() )
				Utils.SerializeProperty( info, "SingleRowButtonColor", this.SingleRowButtonColor );

			if ( this.ShouldSerializeSingleRowButtonText() )
				Utils.SerializeProperty( info, "SingleRowButtonText", this.SingleRowButtonText );

			if ( this.ShouldSerializeStyle() )
				Utils.SerializeProperty( info, "Style", this.Style );
		}

		#endregion

		#region IDeserializationCallback Members

		/// <summary>
		/// Forwards to the base OnDeserialization once the whole object graph has been
		/// deserialized.
		/// </summary>
		void IDeserializationCallback.OnDeserialization( object sender )
		{
			this.OnDeserialization();
		}

		#endregion

		#endregion // ISerializable Implementation

		#region GridPaletteRowTypeConverter class

		/// <summary>
		/// Lets the property grid expand a row and lets designer code recreate it through a
		/// constructor call.
		/// </summary>
		public sealed class GridPaletteRowTypeConverter : ExpandableObjectConverter
		{
			public override bool CanConvertTo( ITypeDescriptorContext context, Type destinationType )
			{
				if ( destinationType == typeof( InstanceDescriptor ) )
				{
					return true;
				}

				return base.CanConvertTo( context, destinationType );
			}

			public override object ConvertTo( ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType )
			{
				// Checked before anything else, so a null target type always throws.
				if ( destinationType == null )
				{
					throw new ArgumentNullException( Infragistics.Shared.SR.GetString( "LE_ArgumentNullException_20" ) );
				}

				if ( destinationType == typeof( InstanceDescriptor ) && value is GridPaletteRow )
				{
					GridPaletteRow row = (GridPaletteRow)value;
					ConstructorInfo ci = null;
					var types = new List<Type>();
					var args = new List<object>();

					{
						// Only the colors go into the constructor; reading Colors pads them to the
						// column count first.
						types.Add(typeof(IEnumerable<Color>));
						args.Add( row.Colors.ToArray() );
					}

					ci = row.GetType().GetConstructor( types.ToArray() );
					if ( ci != null )
					{
						// ShouldSerializeHelper includes the colors, so once the list is non-empty
						// the descriptor is marked incomplete and the remaining properties are
						// also written as separate assignments.
						bool isComplete = !row.ShouldSerializeHelper( true );
						return new InstanceDescriptor( ci, args.ToArray(), isComplete );
					}
				}
				// Reached for other target types, for values that are not rows, or when the
				// matching constructor is not found.
				return base.ConvertTo( context, culture, value, destinationType );
			}
		}

		#endregion // GridPaletteRowTypeConverter class
	}
}
