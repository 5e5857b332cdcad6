#region Using directives

using System;
using System.Collections;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;
using Infragistics.Shared;
using System.Collections.Generic;
using System.Text;
using Microsoft.Win32;
using Infragistics.Win;
using System.Reflection;			
using Infragistics.Win.AppStyling;

#endregion Using directives

namespace Infragistics.Win.Design
{
	#region AppearanceUITypeEditor
	/// <summary>
	/// UI Type editor class that edits an appearance property.
	/// </summary>
	/// <remarks>Since this class is intended to be used as an editor with the Design Time infrastructure
	/// for Infragistics.Win.Appearance only, it does not check every parameter passed in.</remarks>
	[ComVisible(false)]
	public class AppearanceUITypeEditor : System.Drawing.Design.UITypeEditor 
	{
		/// <summary>
		/// Set on each EditValue call and read by OnListClick, so the list's Click can close the
		/// drop-down that this call opened.
		/// </summary>
		private IWindowsFormsEditorService edSvc;

		/// <summary>
		/// Implements a method that returns an editing style for this editor
		/// </summary>
		/// <param name="context">is the ITypeDescriptorContext associated with this object.</param>
		/// <returns>System.Drawing.Design.UITypeEditorEditStyle.DropDown</returns>
		public override System.Drawing.Design.UITypeEditorEditStyle GetEditStyle( System.ComponentModel.ITypeDescriptorContext context )
		{
			return System.Drawing.Design.UITypeEditorEditStyle.DropDown;
		}

		/// <summary>
		/// Implements the EditValue method that actually edits the property through the property grid.
		/// </summary>
		/// <param name="context">is the ITypeDescriptorContext associated with this object.</param>
		/// <param name="provider"></param>
		/// <param name="value"></param>
		/// <returns>An object instance.</returns>
		public override object EditValue( System.ComponentModel.ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			// just return the value if we get bad parameters
			if ( context == null || context.Instance == null ||
					provider == null )
				return value;

			// get the editor service
			edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));

			// if the editor service is available and the value is an appearance object,
			if ( edSvc != null && value != null &&
					value is AppearanceBase )
			{
				// The cast holds because the condition above has already checked the value is
				// AppearanceBase.
				AppearanceBase appearance = (AppearanceBase) value;

				// if the appearance does not belong to an appearances collection, we can't support any
				// defaults since we don't know who owns this appearance.
				// also just return the current instance since we don't have any other appearances
				// to choose from
				if ( appearance.AssociatedCollection == null ||
					 appearance.AssociatedCollection.Count == 0 )
					return value;

				// get the list box
				DropDownListBox listBox = this.CreateListBox( appearance );

				// DropDownControl blocks until the drop-down closes. OnListClick closes it on a
				// click, and the host closes it when focus leaves.
				edSvc.DropDownControl( listBox );

				// if we have a selected item and the use clicked on the item,
				// then update the value.  Otherwise, we just return the same
				// value that was given to us.
				if ( listBox.SelectedItem != null && listBox.WasItemClicked )
				{
					// The result is an item from the associated collection, so the property ends
					// up holding a shared appearance rather than a copy of one.
					value = listBox.SelectedItem;
				}
			}

			return value; // just return the current value if nothing else to do.
		}

		/// <summary>
		/// The list box starts with the current appearance as its selection. Its Click handler ends
		/// the drop-down session.
		/// </summary>
		private DropDownListBox CreateListBox( AppearanceBase appearance )
		{
			DropDownListBox listbox = null;
			// get our items
			Appearance[] items = GetAppearanceItems( appearance );

			listbox = new DropDownListBox( items, appearance);
			listbox.Click += new EventHandler(this.OnListClick);
			return listbox;
		}

		/// <summary>
		/// Returns the appearances of the associated collection in enumeration order. It returns an
		/// empty array when there is no collection and throws when appearance is null.
		/// </summary>
		private static Appearance[] GetAppearanceItems( AppearanceBase appearance )
		{
			if ( appearance == null )
				throw new System.ArgumentNullException( SR.GetString("LE_ArgumentNullException_4") );

			AppearancesCollection appearanceCollection = appearance.AssociatedCollection;

			if ( appearanceCollection == null )
				return new Appearance[0];

			// Sized to the collection count, so adding the items never has to grow the list.
			List<Appearance> list = new List<Appearance>( appearanceCollection.Count );

			using ( AppearanceEnumerator coll = appearanceCollection.GetEnumerator( ) )
			{
				while ( coll.MoveNext( ) )
				{
					// The cast to Appearance throws if the collection ever gives back another
					// AppearanceBase type.
					Appearance item = (Appearance) coll.Current;
					list.Add( item );
				}
			}

			return (Appearance[]) list.ToArray( );
		}


		private void OnListClick(object sender, EventArgs e)
		{
			if ( edSvc != null )
				edSvc.CloseDropDown();
		}
	}
	#endregion

	#region GradientStyle
	
	/// <summary>
	/// UI Type editor class that edits an Appearance.GradientStyle property.
	/// </summary>
	/// <remarks>Since this class is intended to be used as an editor with the Design Time infrastructure
	/// for Infragistics.Win.Appearance only, it does not check every parameter passed in.</remarks>
	[ComVisible(false)]
	public class GradientStyleEditor : AppearanceEnumStyleEditor
	{
		/// <summary>
		/// Returns the type of the enum
		/// </summary>
		protected override System.Type EnumType
		{
			get { return typeof( Infragistics.Win.GradientStyle ); }
		} 

		/// <summary>
		/// Paints the enum on the give graphics context
		/// </summary>
		/// <param name="value">Enum value</param>
		/// <param name="rect">Rectangle to painton</param>
		/// <param name="g">Graphics context</param>
		protected override void PaintEnum( Enum value, Rectangle rect, Graphics g )
		{
			// Default and None paint no swatch, so their rows show only the name.
			GradientStyle    val = (GradientStyle)value;
			if ( GradientStyle.Default == val || 
				GradientStyle.None == val )
				return;

			// Create an appearance with defaults
			//
			AppearanceData    temp = new AppearanceData();   

			// Uses the resolved colours, so named colours are turned into actual colours before
			// drawing.
			temp.BackColor        = this.BackColorResolved;
			temp.BackColor2       = this.BackColor2Resolved;
			temp.BackGradientStyle = val;

			// Paint it
			//
			DrawUtility.DrawBackColor(null, g, ref temp, rect, rect, true);
		}
	}
	#endregion

	#region BackHatchStyle
	
	/// <summary>
	/// UI Type editor class that edits an Appearance.BackHatchStyle property.
	/// </summary>
	/// <remarks>Since this class is intended to be used as an editor with the Design Time infrastructure
	/// for Infragistics.Win.Appearance only, it does not check every parameter passed in.</remarks>
	[ComVisible(false)]
	public class BackHatchStyleEditor : AppearanceEnumStyleEditor
	{
		/// <summary>
		/// Returns the type of the enum
		/// </summary>
		protected override System.Type EnumType
		{
			get { return typeof( Infragistics.Win.BackHatchStyle ); }
		} 

		/// <summary>
		/// Paints the enum on the give graphics context
		/// </summary>
		/// <param name="value">Enum value</param>
		/// <param name="rect">Rectangle to painton</param>
		/// <param name="g">Graphics context</param>
		protected override void PaintEnum( Enum value, Rectangle rect, Graphics g )
		{			
			// As with gradients, Default and None leave the swatch area blank.
			BackHatchStyle    val = (BackHatchStyle)value;
			if ( BackHatchStyle.Default == val || 
				 BackHatchStyle.None == val )
				return;

			// Create an appearance with defaults
			//
			AppearanceData    temp = new AppearanceData();
			temp.BackColor      = this.BackColorResolved;
			temp.BackColor2     = this.BackColor2Resolved;
			temp.BackHatchStyle = val;

			// Paint it
			//
			DrawUtility.DrawBackColor(null, g, ref temp, rect, rect, true);
		}
	}
	#endregion

	#region AppearanceEnumStyleEditor

	/// <summary>
	/// UI Type editor class that edits an appearance enum style property.
	/// </summary>
	/// <remarks>Since this class is intended to be used as an editor with the Design Time infrastructure
	/// for Infragistics.Win.Appearance only, it does not check every parameter passed in.</remarks>
	[ComVisible(false)]
	public abstract class AppearanceEnumStyleEditor: System.Drawing.Design.UITypeEditor 
	{
		#region Private Members

		/// <summary>
		/// Color.Empty here means "not yet set". InitializeMembers replaces an empty colour with a
		/// system colour.
		/// </summary>
		private IWindowsFormsEditorService edSvc;
		private Color                      backColor = Color.Empty,
											backColor2 = Color.Empty;
		#endregion

		#region Construction

		/// <summary>
		/// Constructor
		/// </summary>
		protected AppearanceEnumStyleEditor()    
		{      
		}

		#endregion	// Construction
      
		#region Abstract Members

		/// <summary>
		/// Returns the type of the enum
		/// </summary>
		protected abstract Type EnumType { get; }
	
		#endregion	// Abstract Members

		#region Protected Methods
		/// <summary>
		/// Paints the enum on the give graphics context
		/// </summary>
		/// <param name="value">Enum value</param>
		/// <param name="rect">Rectangle to painton</param>
		/// <param name="g">Graphics context</param>
		protected virtual void PaintEnum( System.Enum value, Rectangle rect, Graphics g )
		{
			// Default stub
		}
		#endregion	// Protected Methods


		#region Public Properties
		/// <summary>
		/// Resolved BackColor property of the owning appearance
		/// </summary>
		protected Color BackColor
		{
			get { return this.backColor; }
			set { this.backColor = value; }
		}
      
		/// <summary>
		/// Resolved BackColor2 property of the owning appearance
		/// </summary>
		protected Color BackColor2
		{
			get { return this.backColor2; }
			set { this.backColor2 = value; }
		}

		/// <summary>
		/// Reads the raw field through NamedColor.GetActualColor, so what gets painted is the
		/// actual colour.
		/// </summary>
		internal Color BackColorResolved
		{
			get { return NamedColor.GetActualColor(backColor); }
		}
      
		internal Color BackColor2Resolved
		{
			get { return NamedColor.GetActualColor(backColor2); }
		}

		#endregion    
		#region UITypeEditor methods

		/// <summary>
		/// Implements a method that returns an editing style for this editor
		/// </summary>
		/// <param name="context">is the ITypeDescriptorContext associated with this object.</param>
		/// <returns>System.Drawing.Design.UITypeEditorEditStyle.DropDown</returns>
		public override System.Drawing.Design.UITypeEditorEditStyle GetEditStyle( System.ComponentModel.ITypeDescriptorContext context )
		{
			return System.Drawing.Design.UITypeEditorEditStyle.DropDown;
		}

		/// <summary>
		/// Implements the EditValue method that actually edits the property through the property grid.
		/// </summary>
		/// <param name="context">is the ITypeDescriptorContext associated with this object.</param>
		/// <param name="provider"></param>
		/// <param name="value"></param>
		/// <returns>An object instance.</returns>
		public override object EditValue( System.ComponentModel.ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			// just return the value if we get bad parameters
			if ( context == null || context.Instance == null || provider == null )
				return value;

			// get the editor service
			//
			edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));

			// if the editor service is available and the value is of the edited enum type,
			//
			if ( edSvc != null && value != null && value.GetType() == EnumType )
			{               
				// Must run before the list box is built, because OnDrawItem paints swatches with
				// these colours.
				InitializeMembers( context );

				// get the list box
				DropDownListBox listBox = this.CreateListBox( (System.Enum)value );

				// Blocks until OnListClick closes the drop-down or the host dismisses it. Only a
				// click counts as a choice, not keyboard movement alone.
				edSvc.DropDownControl( listBox );

				// if we have a selected item and the use clicked on the item,
				// then update the value.  Otherwise, we just return the same
				// value that was given to us.
				if ( listBox.SelectedItem != null && listBox.WasItemClicked )
				{					
					value = listBox.SelectedItem;
				}
			}

			return value; // just return the current value if nothing else to do.
		}

		/// <summary>
		/// Implements a method that returns whether or not PaintValue is supported.
		/// </summary>
		/// <param name="context">is the ITypeDescriptorContext associated with this object.</param>
		/// <returns>Whether or not PaintValue is supported</returns>
		public override bool GetPaintValueSupported ( System.ComponentModel.ITypeDescriptorContext context )
		{ 
			// Swatches are only painted when the grid edits a property of an appearance, because
			// the colours come from that instance.
			return context != null && context.Instance is AppearanceBase;
		}

		/// <summary>
		/// Paint the Enum in the bounds of the given rectangle
		/// </summary>
		/// <param name="e"></param>
		public override void PaintValue( System.Drawing.Design.PaintValueEventArgs e )
		{
			if ( e.Value == null )
				return;

			// Colours are refreshed on every paint, since the same editor instance may paint
			// values for different appearances.
			this.InitializeMembers( e.Context );

			this.PaintEnum( (Enum)e.Value, e.Bounds, e.Graphics );
		}
		#endregion	// UITypeEditor methods

		#region Virtual/Protected Methods
		/// <summary>
		/// Initializes member variables. 
		/// </summary>
		protected virtual void InitializeMembers( ITypeDescriptorContext context )
		{   
			if ( context != null )
			{
				AppearanceBase appearance = context.Instance as AppearanceBase;
				if ( appearance != null )
				{
					this.backColor  = appearance.BackColor;
					this.backColor2 = appearance.BackColor2;
				}
			}
			// Fallback colours, so a swatch is visible even when the appearance has no colours
			// set: Control for the first colour and ControlText for the second.
			if ( this.backColor.IsEmpty )
				this.backColor = SystemColors.Control;
			if ( this.backColor2.IsEmpty )
				this.backColor2 = SystemColors.ControlText;
		}
      
		/// <summary>
		/// Initializes the list box
		/// </summary>
		/// <param name="listbox"></param>
		protected virtual void InitializeListBox( ListBox listbox )
		{    
			// 18 pixels leaves room for the 20 × 16 swatch that OnDrawItem draws at an offset of 1
			// pixel.
			listbox.ItemHeight = 18;
		}
		#endregion
		#region Private Methods
		private void OnDrawItem(object sender, DrawItemEventArgs e)
		{
			ListBox listbox = sender as ListBox;
			if ( listbox == null )
				return;

			e.DrawBackground();

			// Each item is a boxed enum value built by GetEnumValues, so the cast holds.
			System.Enum enumValue = (System.Enum)listbox.Items[e.Index];

			// The swatch is 20 pixels wide and 2 pixels shorter than the row. With the 18-pixel
			// row this gives a 20 × 16 swatch drawn at (1, 1) from the row origin.
			Size    sz   = new Size( 20, e.Bounds.Height - 2 );
			Rectangle rect = new Rectangle(e.Bounds.Location, sz); 
			rect.Offset(1, 1);

			// Paint the enum
			//
			PaintEnum( enumValue, rect, e.Graphics );

			// Draw Text
			StringFormat fmt = new StringFormat(StringFormatFlags.NoWrap);
			fmt.LineAlignment = StringAlignment.Center;
			fmt.Alignment     = StringAlignment.Near;

			Type   type = enumValue.GetType();
			string name = System.Enum.GetName( type, enumValue );

			SolidBrush brush = Utilities.CreateSolidBrush( e.ForeColor );

			// The text starts 1 pixel right of the swatch and fills the rest of the row. For
			// example, if the row starts at x = 0, the swatch's Right is 21 and the text starts at
			// 22.
			Rectangle rc = new Rectangle( rect.Right + 1, 
											e.Bounds.Top, 
											e.Bounds.Width - (rect.Right + 1), 
											e.Bounds.Height );

			DrawUtility.DrawString( e.Graphics, name, e.Font, brush, rc, fmt );
						
			brush.Dispose();
			fmt.Dispose();
         
			if ( ( e.State & DrawItemState.Focus ) != 0 )
			{
				e.DrawFocusRectangle();
			}
		}

		private DropDownListBox CreateListBox( System.Enum defaultItem)
		{
			DropDownListBox listbox = null;

			// get our items
			object[] items = GetEnumValues( defaultItem );
			
			// Pass in false for includeDefaultInList.
			// 
			listbox = new DropDownListBox( items, defaultItem, false );

			listbox.Click += new EventHandler(this.OnListClick);
			listbox.DrawItem += new DrawItemEventHandler(this.OnDrawItem);
			// Owner drawing is needed so that OnDrawItem can paint a swatch next to each name.
			listbox.DrawMode = DrawMode.OwnerDrawFixed;

			InitializeListBox( listbox );

			return listbox;
		}

		private static object[] GetEnumValues( System.Enum defaultItem )
		{
			System.Collections.ArrayList items = new System.Collections.ArrayList( );

			System.Type type = defaultItem.GetType();

			System.Array values = System.Enum.GetValues( type );

			// Each value is unboxed as int, which assumes the enum's underlying type is int. Enums
			// with any other underlying type would throw here.
			foreach ( int value in values )
				items.Add( System.Enum.ToObject( type, value ) );
			
			// ToArray(typeof(object)) gives an object[], so the cast is valid.
			return (object[])items.ToArray( typeof( object ) );
		}

		private void OnListClick(object sender, EventArgs e)
		{
			if ( edSvc != null )
				edSvc.CloseDropDown();
		}

		#endregion
	}
	#endregion	// AppearanceEnumStyleEditor

	#region ImageEditorEx
	/// <summary>
	/// Image editor that facilitates editing of an image with the dialogs from AppearanceImageEditorForm.
	/// </summary>
	/// <remarks>Since this class is intended to be used as an editor with the Design Time infrastructure
	/// for Infragistics.Win.Appearance only, it does not check every parameter passed in.</remarks>
	[ComVisible(false)]
	public class ImageEditorEx : System.Drawing.Design.UITypeEditor 
	{

		#region Private Members

		/// <summary>
		/// Shared by all instances and loaded lazily on first use. If the resource stream is
		/// missing, the field stays null and the load is tried again on the next access.
		/// </summary>
		static Bitmap imageSetToImageGraphic;
		static Bitmap imageSetToIndexGraphic;
		#endregion Private Members

		#region UITypeEditor Overrides

		/// <summary>
		/// Implements a method that returns an editing style for this editor
		/// </summary>
		/// <param name="context">is the ITypeDescriptorContext associated with this object.</param>
		/// <returns>System.Drawing.Design.UITypeEditorEditStyle.Modal</returns>
		public override System.Drawing.Design.UITypeEditorEditStyle GetEditStyle( System.ComponentModel.ITypeDescriptorContext context )
		{
			return System.Drawing.Design.UITypeEditorEditStyle.Modal;
		}

		private static Bitmap ImageSetToImageGraphic
		{
			get
			{
				if (ImageEditorEx.imageSetToImageGraphic == null)
				{
					// The resource is looked up in the namespace of Appearance, in the assembly
					// that holds this editor.
					System.IO.Stream stream = typeof(ImageEditorEx).Module.Assembly.GetManifestResourceStream(typeof(Infragistics.Win.Appearance), "ImageSetToImage.bmp");
					if (stream != null)
						ImageEditorEx.imageSetToImageGraphic = new Bitmap(stream);
				}
				return ImageEditorEx.imageSetToImageGraphic;
			}            
		}

		private static Bitmap ImageSetToIndexGraphic
		{
			get
			{
				if (imageSetToIndexGraphic == null)
				{
					System.IO.Stream stream = typeof(ImageEditorEx).Module.Assembly.GetManifestResourceStream(typeof(Appearance), "ImageSetToIndex.bmp");
					if (stream != null)
						imageSetToIndexGraphic = new Bitmap(stream);
				}
				return imageSetToIndexGraphic;
			}            
		}		
		/// <summary>
		/// Implements the EditValue method that actually edits the property through the property grid.
		/// </summary>
		/// <param name="context">is the ITypeDescriptorContext associated with this object.</param>
		/// <param name="provider"></param>
		/// <param name="value"></param>
		/// <returns>An object instance.</returns>
		public override object EditValue(  System.ComponentModel.ITypeDescriptorContext context, IServiceProvider provider, object value )
		{
			// just return the value if we get bad parameters

			// get the editor service
			if ( context != null && provider != null )
			{
				IWindowsFormsEditorService edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
				// Accepts null, an int, a string or an Image. A value of any other type is
				// returned unchanged, with no dialog shown.
				if ( edSvc != null && 
						( 
						value == null ||
						value.GetType() == typeof( int ) ||
						value is String ||
						value is Image)
						)
				{
					ImageList imageList = this.GetImageList(context, provider, value);

					// The dialog's title text uses the property's display name, or an empty string
					// when there is no descriptor.
					AppearanceImageEditorForm appearanceImageEditorForm = new AppearanceImageEditorForm( context, provider, value, imageList, context.PropertyDescriptor == null ? string.Empty : context.PropertyDescriptor.DisplayName );

					appearanceImageEditorForm.UITypeEditorForFileorResourceImageOverride = this.UITypeEditorForFileorResourceImage;

					// The value changes only if the user confirms with OK and the dialog produced
					// a selected image. Cancel, or OK with nothing selected, keeps the old value.
					if ( System.Windows.Forms.DialogResult.OK == edSvc.ShowDialog( appearanceImageEditorForm ) && 
						appearanceImageEditorForm.SelectedImage != null)
					{
						value = appearanceImageEditorForm.SelectedImage;
					}

					appearanceImageEditorForm.Dispose();
				}
			}

			return value; // just return the current value if nothing else to do.
		}

		/// <summary>
		/// Implements a method that returns whether or not PaintValue is supported.
		/// </summary>
		/// <param name="context">is the ITypeDescriptorContext associated with this object.</param>
		/// <returns>Whether or not PaintValue is supported</returns>
		public override bool GetPaintValueSupported(System.ComponentModel.ITypeDescriptorContext context)
		{ 
			// Always true, but PaintValue only draws for int, string and Image values and hands
			// anything else to the base class.
			return true; 
		}

		/// <summary>
		/// Paint the Enum in the bounds of the given rectangle
		/// </summary>
		/// <param name="e"></param>
		public override void PaintValue( System.Drawing.Design.PaintValueEventArgs e )
		{
			if ( e.Value == null )
				return;

			Image image = null;
				
			// An int or a string means an image-list reference, shown with the "index" glyph. An
			// Image value gets the "image" glyph.
			if ( e.Value is int || e.Value is string)
				image = ImageEditorEx.ImageSetToIndexGraphic;
			else if ( e.Value is Image )
				image = ImageEditorEx.ImageSetToImageGraphic;
			else
			{
				base.PaintValue (e);
				return;
			}

			ImageAttributes attributes = new ImageAttributes();
			// Magenta pixels are remapped to Transparent, so the bitmap's magenta background does
			// not show in the grid.
			attributes.ClearColorKey();
			ColorMap colorMap = new ColorMap();
			colorMap.NewColor = Color.Transparent;
			colorMap.OldColor = Color.Magenta;
			attributes.SetRemapTable(new ColorMap[]{ colorMap});

			// The glyph is drawn at its natural size from the top-left of e.Bounds, not scaled to
			// e.Bounds. A null glyph, from a missing resource, would throw here.
			Rectangle rect = new Rectangle(e.Bounds.X, e.Bounds.Y, image.Size.Width, image.Size.Height);

			e.Graphics.DrawImage( image, rect, 0,0, rect.Width, rect.Height, GraphicsUnit.Pixel, attributes);
			attributes.Dispose();
		}
		#endregion // UITypeEditor Overrides


		#region Virtual methods

		/// <summary>
		/// Returns a reference to the <see cref="System.Windows.Forms.ImageList"/> object from which an image can be selected.
		/// </summary>
		/// <param name="context">Typically used to obtain additional information about the context this editor is invoked from.</param>
		/// <param name="provider">Typically, used to obtain services such as opening a connection to a database. Refer to <see cref="System.IServiceProvider"/> for more information.</param>
		/// <param name="value">The value of the object to edit.</param>
		/// <returns>A reference to the <see cref="System.Windows.Forms.ImageList"/> object from which an image can be selected or null if no there is no list of images to select from.</returns>
		protected virtual ImageList GetImageList(System.ComponentModel.ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			// With no list, the form only offers images from outside a list.
			return null;
		}

		/// <summary>
		/// Returns a reference to the <see cref="System.Drawing.Design.UITypeEditor"/> which should be used when editing an image set to an image.
		/// </summary>
		/// <remarks>
		/// If a non-null value is returned from this property, 
		/// the value can either be an instance of the <see cref="System.Drawing.Design.UITypeEditor"/> class itself,  
		/// or an instance of a derrived class.
		/// </remarks>
		protected virtual UITypeEditor UITypeEditorForFileorResourceImage
		{
			// A null result means the form uses its own default editor for file or resource
			// images.
			get { return null; }
		} 

		#endregion // Virtual methods
	}
	#endregion // ImageEditorEx

	#region AppearanceImageEditor

	/// <summary>
	/// Image editor that facilitates editing of an image with the dialogs from AppearanceImageEditorForm.
	/// </summary>
	/// <remarks>Since this class is intended to be used as an editor with the Design Time infrastructure
	/// for Infragistics.Win.Appearance only, it does not check every parameter passed in.</remarks>
	[ComVisible(false)]
	public class AppearanceImageEditor : ImageEditorEx 
	{

		#region DropDown Overrides

		/// <summary>
		/// Returns a reference to the image list associated with the appearance.
		/// </summary>
		/// <param name="context">Typically used to obtain additional information about the context this editor is invoked from.</param>
		/// <param name="provider">Typically, used to obtain services such as opening a connection to a database. Refer to <see cref="System.IServiceProvider"/> for more information.</param>
		/// <param name="value">The value of the object to edit.</param>
		/// <returns>A reference to the <see cref="System.Windows.Forms.ImageList"/> object from which an image can be selected or null if no there is no list of images to select from.</returns>
		protected override ImageList GetImageList(System.ComponentModel.ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			// The image list comes from the appearance being edited. It is null when the instance
			// is not an AppearanceBase or has no associated list.
			AppearanceBase appearanceBase = AppearanceFromContext(context);
			return GetImageList(appearanceBase);
		}

		private static AppearanceBase AppearanceFromContext(System.ComponentModel.ITypeDescriptorContext context)
		{
			if (context != null)
				return context.Instance as AppearanceBase;
			else
				return null;
		}

		private static ImageList GetImageList(AppearanceBase appearanceBase)
		{
			return (appearanceBase == null) ? null : appearanceBase.AssociatedImageList;
		}
		
		#endregion // DropDown Overrides
	}
	#endregion // AppearanceImageEditor

	#region AlphaLevelEditor

	/// <summary>
	/// UI Type editor class that edits an alphalevel property of the appearance.
	/// </summary>
	[ComVisible(false)]
	public class AlphaLevelEditor: System.Drawing.Design.UITypeEditor 
	{
		private IWindowsFormsEditorService edSvc;
		private AlphaLevelEditorForm alphaLevelEditorForm;

		/// <summary>
		/// -1 means "no change made". Any level reported by the form is at least 0, so -1 can never
		/// be mistaken for a chosen level.
		/// </summary>
		private short selectedAlphaLevel = -1;

		/// <summary>
		/// Returns the editor style of our UITypeEditor
		/// </summary>
		/// <param name="context"></param>
		/// <returns></returns>
		public override System.Drawing.Design.UITypeEditorEditStyle GetEditStyle( System.ComponentModel.ITypeDescriptorContext context )
		{
			return System.Drawing.Design.UITypeEditorEditStyle.DropDown;
		}

		/// <summary>
		/// The value of the AlphaLevel property is edited through the drop down editor.
		/// The drop down editor provides the user a trackbar from which they can select
		/// the alpha level for the appearance.
		/// </summary>
		/// <param name="context">Provides additional control of the context of the editor</param>
		/// <param name="provider">A provider of additional services like the edit service</param>
		/// <param name="value">Value to be edited. In our case we expect this to be an integer value from 0 to 255.</param>
		/// <returns></returns>
		public override object EditValue(  System.ComponentModel.ITypeDescriptorContext context, IServiceProvider provider, object value )
		{
			if ( context != null && context.Instance != null && provider != null )
			{
				edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));

				if (edSvc == null) 
				{
					return value;
				}

				// Only short values open the slider. This line throws if value is null.
				if ( value.GetType() == typeof( short ) )
				{
					// Reset before each drop-down, so a level left over from an earlier edit
					// cannot be applied.
					this.selectedAlphaLevel = -1;

					alphaLevelEditorForm = new AlphaLevelEditorForm( ( short )value );
					// TopLevel must be false so the form can be hosted inside the grid's drop-down
					// as a child control.
					alphaLevelEditorForm.TopLevel = false;
					alphaLevelEditorForm.OnAlphaLevelChanged += 
							new AlphaLevelEditorForm.OnAlphaLevelChangedEventHandler( this.OnAlphaLevelChanged );

					edSvc.DropDownControl( alphaLevelEditorForm );

					if ( this.selectedAlphaLevel  > -1 )
					{
						// The last level reported while the drop-down was open is used.
						value = selectedAlphaLevel;
					}
				}
			}

			return value; // just return the current value if nothing else to do.

		}


		/// <summary>
		/// Implements a method that returns whether or not PaintValue is supported.
		/// </summary>
		/// <param name="context">is the ITypeDescriptorContext associated with this object.</param>
		/// <returns>Whether or not PaintValue is supported</returns>
		public override bool GetPaintValueSupported ( System.ComponentModel.ITypeDescriptorContext context )
		{ 
			// we do not want to draw the value.
			return false;
		}

		private void OnAlphaLevelChanged( Object s, AlphaLevelEditorForm.AlphaLevelChangedEventArgs e )
		{
			this.selectedAlphaLevel = e.AlphaLevel;
		}

	}
	#endregion // AlphaLevelEditor

}
