using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Reflection;

namespace Infragistics.Win
{
    /// <summary>
    /// Used to draw glyphs.  Supports theming.
    /// </summary>
	#region GlyphDrawingInfo

    public struct GlyphDrawingInfo
    {
        private System.Drawing.Graphics graphics;
        private System.Drawing.Rectangle destRect;
        private UIElementButtonState uiElementButtonState;
        private short alphaLevel;
        private AlphaBlendMode alphaBlendMode;
        private ColorRenderMode colorRenderMode;
        private System.Drawing.Rectangle invalidRect;

		private bool flatMode;

        /// <summary>
        /// Creates a new <see cref="GlyphDrawingInfo"/>.
        /// </summary>
        public GlyphDrawingInfo(System.Drawing.Graphics graphics, System.Drawing.Rectangle destRect, UIElementButtonState uiElementButtonState, short alphaLevel, AlphaBlendMode alphaBlendMode, ColorRenderMode colorRenderMode, System.Drawing.Rectangle invalidRect, bool flatMode)
        {
            this.graphics = graphics;
            this.destRect = destRect;
            this.uiElementButtonState = uiElementButtonState;
            this.alphaLevel = alphaLevel;
            this.alphaBlendMode = alphaBlendMode;
            this.colorRenderMode = colorRenderMode;
            this.invalidRect = invalidRect;

			this.flatMode = flatMode;
        }

        /// <summary>
        /// The graphics object used for drawing.
        /// </summary>
        public System.Drawing.Graphics Graphics
        {
            get { return this.graphics; }
        }

        /// <summary>
        /// The rectangle in which to draw the glyph.
        /// </summary>
        public System.Drawing.Rectangle DestRect
        {
            get { return this.destRect; }
        }

        /// <summary>
        /// Describes the current appearance of the glyph.
        /// </summary>
        public UIElementButtonState UIElementButtonState
        {
            get { return this.uiElementButtonState; }
        }

		/// <summary>
		/// Describes the current appearance of the glyph in terms accepted by the <see cref="System.Windows.Forms.ControlPaint"/> glyph drawing methods.
		/// </summary>
        public System.Windows.Forms.ButtonState ButtonState
        {
            get { return XPThemes.ButtonStateFromElementButtonState(this.UIElementButtonState, this.FlatMode); }
        }

        /// <summary>
        /// The alpha level indicating the transparency of the object being drawn. 0 (transparent) to 255 (opaque).
        /// </summary>
        public short AlphaLevel
        {
            get { return alphaLevel; }
        }

        /// <summary>
        /// Method of alpha blending used for drawing.
        /// </summary>
        public AlphaBlendMode AlphaBlendMode
        {
            get { return this.alphaBlendMode; }
        }

        /// <summary>
        /// Specifies how to render images or xp theming colors.
        /// </summary>
        public ColorRenderMode ColorRenderMode
        {
            get { return this.colorRenderMode; }
        }

        /// <summary>
        /// Specifies the rectangle that should be invalidated.
        /// </summary>
        public System.Drawing.Rectangle InvalidRect
        {
            get { return this.invalidRect; }
        }

		/// <summary>
		/// Returns flag indicating if flat mode appearances are appropriate for this button.
		/// </summary>
        public bool FlatMode
        {
            get { return this.flatMode; }
        }
    }

	#endregion //GlyphDrawingInfo

	#region GlyphInfoBase

    /// <summary>
    /// Abstract base class for glyphs.
    /// </summary>
    [Serializable]
	[TypeConverter(typeof(GlyphInfoBase.GlyphInfoTypeConverter))]
	public abstract class GlyphInfoBase : IDisposable
    {
        private System.Drawing.Size glyphSize;
        private GlyphType glyphType;
        private string description;

		private GlyphInfoId glyphInfoId = GlyphInfoId.Custom;

        /// <summary>
        /// Paints the glyph into the specified rectangle.  The caller is responsible for ensuring that the specified rectangle has 
        /// the same dimensions as the glyph.  The glyph must apply sensible defaults to unspecified properties, ensuring that it always 
        /// paints something.
        /// </summary>
        public abstract void DrawGlyph(GlyphDrawingInfo glyphDrawingInfo);

		internal GlyphInfoBase(GlyphType glyphType, System.Drawing.Size glyphSize, string description, GlyphInfoId glyphInfoId)
			: this(glyphType, glyphSize, description)
		{
			this.glyphInfoId = glyphInfoId;
		}

        /// <summary>
        /// Default constructor.
        /// </summary>
        public GlyphInfoBase(GlyphType glyphType, System.Drawing.Size glyphSize, string description)
        {
            this.glyphType = glyphType;
            this.glyphSize = glyphSize;
            this.description = description;
        }

        /// <summary>
        /// Initializes this instance from a serialization stream.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
#pragma warning disable 1591
        protected GlyphInfoBase(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
		{
			// Enumerate through each serialized field and set the appropriate member.
			System.Runtime.Serialization.SerializationInfoEnumerator iEnumerator = info.GetEnumerator();
	
			while (iEnumerator.MoveNext())
			{
				System.Runtime.Serialization.SerializationEntry item = iEnumerator.Current;
				
				// Deserialize the field
				switch (item.Name)
				{	
					case "GlyphType": 
                        // Each field falls back to its own default when its entry cannot be read.
                        // A field absent from the stream keeps its initial value, so GlyphSize
                        // stays 0 x 0 and the id stays Custom.
                        this.glyphType = (GlyphType)Infragistics.Shared.Serialization.Utils.DeserializeProperty(item, typeof(GlyphType), GlyphType.CheckBox); 
                        break;
					case "GlyphSize":
                        this.glyphSize = (System.Drawing.Size)Infragistics.Shared.Serialization.Utils.DeserializeProperty(item, typeof(System.Drawing.Size), DefaultGlyphSize); 
                        break;
					case "Description"  : 
                        this.description = (string)Infragistics.Shared.Serialization.Utils.DeserializeProperty(item, typeof(string), string.Empty); 
                        break;

					case "GlyphInfoId":
						this.glyphInfoId = (GlyphInfoId)Infragistics.Shared.Serialization.Utils.DeserializeProperty(item, typeof(GlyphInfoId), GlyphInfoId.Custom );
						break;
				}
			}
		}
#pragma warning restore 1591
        /// <summary>
        /// Short description of this instance.
        /// </summary>
        public string Description
        {
            get { return this.description; }
        }

        /// <summary>
        /// Does not include check mark margins, which may affect the actually allocated space.
        /// </summary>
        public virtual System.Drawing.Size GlyphSize
        {
            get { return this.glyphSize; }
        }

        /// <summary>
        /// The type of this instance.
        /// </summary>
        public GlyphType GlyphType
        {
            get { return this.glyphType; }
        }

		internal GlyphInfoId GlyphInfoId { get { return this.glyphInfoId; } }

        /// <summary>
        /// Default size of a glyph (e.g., radio buttons and check boxes). 13 x 13.
        /// </summary>
        public static readonly Size DefaultGlyphSize = new Size(13, 13);
    
        /// <summary>
        /// Draws the glyph.
        /// </summary>
        /// <param name="g">The graphics object used for drawing.</param>
        /// <param name="destRect">Location at which the glyph should be drawn.</param>
        /// <param name="buttonState">Appearance in which to draw the glyph.</param>
        public void DrawGlyph(Graphics g, Rectangle destRect, UIElementButtonState buttonState)
        {
            // Full opacity, color rendering, and the whole destination as the area to repaint.
            this.DrawGlyph(g, destRect, buttonState, 255, ColorRenderMode.Color, destRect);
        }

		// Allows the caller to specify a 0 - 255 alpha level number that
		// describes how transparent the image is.  A value of 0 would make the image completely
		// transparent and a value of 255 would mean completely opaque.
		/// <summary>
		/// Draws the image.
		/// </summary>
		/// <param name="g">The graphics object used for drawing.</param>
		/// <param name="destRect">Location at which the image should be drawn.</param>
		/// <param name="buttonState">Appearance in which to draw the glyph.</param>
		/// <param name="alphaLevel">The level of alpha blending to use(0 -255). 0 = transparent; 255 = completely opaque.</param>
        /// <param name="colorRenderMode">Specifies how to render images or xp theming colors.</param>
        /// <param name="invalidRect">The rectangle that actually must be painted.</param>
        public void DrawGlyph(Graphics g, Rectangle destRect, UIElementButtonState buttonState, short alphaLevel, ColorRenderMode colorRenderMode, Rectangle invalidRect)
		{
            // Uses optimized alpha blending and flat mode.
            GlyphDrawingInfo glyphDrawingInfo = new GlyphDrawingInfo(g, destRect, buttonState, alphaLevel, AlphaBlendMode.Optimized, colorRenderMode, invalidRect, true);
			this.DrawGlyph(glyphDrawingInfo);
		}
		
		/// <summary>
		/// Returns the default size of the glyph which may be different if using themed glyphs.
		/// </summary>
		public System.Drawing.Size GetGlyphSizeResolved( System.Windows.Forms.Control control )
		{
			System.Drawing.Size size;

			// A themed size, when available for the control, replaces GlyphSize. Otherwise
			// GlyphSize is scaled to the control's DPI.
			if ( UIElementDrawParams.GetThemedGlyphSize( control, this, out size ) == true )
				return size;

			return DpiUtilities.ConvertToScaledDpi( control, this.GlyphSize );
		}

		// Compares against the known glyph info objects so that multiple glyph
		// info objects that are known to produce the same output are supported.
		//
		internal bool IsGlyphInfoIdMatch(GlyphInfoId glyphInfoId)
		{
			// never match a custom object
			if ( this.GlyphInfoId == GlyphInfoId.Custom || glyphInfoId == GlyphInfoId.Custom )
				return false;

			// Equal ids match directly. Otherwise the object matches only when it is the very same
			// instance as the well-known static for that id.
			if ( this.GlyphInfoId == glyphInfoId )
				return true;

			GlyphInfoBase glyphInfo = null;

			// spin through all the known glyphinfo objects to determine if the one 
			// we are dealing with uses any of them behind the scenes.
			switch (glyphInfoId)
			{
				case GlyphInfoId.StandardCheckBoxGlyphInfo:
					glyphInfo = UIElementDrawParams.StandardCheckBoxGlyphInfo;
					break;
				case GlyphInfoId.StandardRadioButtonGlyphInfo:
					glyphInfo = UIElementDrawParams.StandardRadioButtonGlyphInfo; 
					break;
				case GlyphInfoId.Office2007CheckBoxGlyphInfo:
					glyphInfo = UIElementDrawParams.Office2007CheckBoxGlyphInfo; 
					break;
				case GlyphInfoId.ScenicRibbonCheckBoxGlyphInfo:
					glyphInfo = UIElementDrawParams.ScenicRibbonCheckBoxGlyphInfo;
					break;
				case GlyphInfoId.Office2010CheckBoxGlyphInfo:
					glyphInfo = UIElementDrawParams.Office2010CheckBoxGlyphInfo;
					break;
				case GlyphInfoId.Office2013CheckBoxGlyphInfo:
					glyphInfo = UIElementDrawParams.Office2013CheckBoxGlyphInfo;
					break;
				case GlyphInfoId.Office2007RadioButtonGlyphInfo: 
					glyphInfo = UIElementDrawParams.Office2007RadioButtonGlyphInfo; 
					break;
				case GlyphInfoId.ScenicRibbonRadioButtonGlyphInfo:
					glyphInfo = UIElementDrawParams.ScenicRibbonRadioButtonGlyphInfo;
					break;
				case GlyphInfoId.Office2010RadioButtonGlyphInfo:
					glyphInfo = UIElementDrawParams.Office2010RadioButtonGlyphInfo;
					break;
				case GlyphInfoId.Office2013RadioButtonGlyphInfo:
					glyphInfo = UIElementDrawParams.Office2013RadioButtonGlyphInfo;
					break;
				// Ids with no well-known static cannot match by instance.
				default:
					return false;
			}

			if (this == glyphInfo)
				return true;

			return false;
        }

		/// <summary>
		/// Returns <see cref="Description"/>.
		/// </summary>
		public override string ToString( )
		{
			// Falls back to the type name when no description was given.
			if ( this.description != null )
				return this.description;

			return base.ToString( );
		}
        #region IDisposable
        /// <summary>
        /// Called when disposing.
        /// <para >Disposes of the gdi objects.</para>
        /// </summary>
        public virtual void Dispose( )
        {
        }

        /// <summary>
        /// Routes the interface call to the virtual Dispose, so subclasses release their resources
        /// either way.
        /// </summary>
        void IDisposable.Dispose( )
        {
            this.Dispose();
        }
        #endregion //IDisposable    

		#region GlyphInfoTypeConverter
		
		/// <summary>
		/// Custom type converter supports generating an InstanceDescriptor for the well known glyph info objects and for ImageGlyphInfo objects.
		/// </summary>
		/// <remarks>
		/// <para  class="body">
		/// Adapted from http://support.microsoft.com/default.aspx?scid=kb;en-us;311329
		/// </para>
		/// </remarks>
		public sealed class GlyphInfoTypeConverter : TypeConverter
		{
			/// <summary>
			/// Gets if destinationType is an InstanceDescriptor.
			/// </summary>
			public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
			{
				if ( destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor) )
					return true;

				return base.CanConvertTo (context, destinationType);
			}
		
			/// <summary>
			/// Returns the InstanceDescriptor for specific well known glyph infos.
			/// </summary>
			public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType) 
			{
				if ( destinationType == null )
					throw new ArgumentNullException( "destinationType" );

				// Well-known glyphs are emitted as a reference to the static member on
				// UIElementDrawParams. Only image glyphs are emitted as constructor calls, and
				// anything else falls to the base converter.
				if ( destinationType == typeof( System.ComponentModel.Design.Serialization.InstanceDescriptor ) &&
					value is GlyphInfoBase )
				{
					GlyphInfoBase glyphInfo = value as Infragistics.Win.GlyphInfoBase;
					MemberInfo[] members = null;

					// Compare against multiple glyph info objects that are known
					// to produce the same results.
					//
					if ( glyphInfo.IsGlyphInfoIdMatch( GlyphInfoId.StandardCheckBoxGlyphInfo ) )
					{
						members = typeof( UIElementDrawParams ).GetMember( "StandardCheckBoxGlyphInfo" );
					}
					else if ( glyphInfo.IsGlyphInfoIdMatch( GlyphInfoId.StandardRadioButtonGlyphInfo ) )
					{
						members = typeof( UIElementDrawParams ).GetMember( "StandardRadioButtonGlyphInfo" );
					}
					else if ( glyphInfo.IsGlyphInfoIdMatch( GlyphInfoId.Office2007CheckBoxGlyphInfo ) )
					{
						members = typeof( UIElementDrawParams ).GetMember( "Office2007CheckBoxGlyphInfo" );
					}
					else if ( glyphInfo.IsGlyphInfoIdMatch( GlyphInfoId.Office2007RadioButtonGlyphInfo ) )
					{
						members = typeof( UIElementDrawParams ).GetMember( "Office2007RadioButtonGlyphInfo" );
					}
					else if ( glyphInfo.IsGlyphInfoIdMatch( GlyphInfoId.ScenicRibbonCheckBoxGlyphInfo ) )
					{
						members = typeof( UIElementDrawParams ).GetMember( "ScenicRibbonCheckBoxGlyphInfo" );
					}
					else if ( glyphInfo.IsGlyphInfoIdMatch( GlyphInfoId.ScenicRibbonRadioButtonGlyphInfo ) )
					{
						members = typeof( UIElementDrawParams ).GetMember( "ScenicRibbonRadioButtonGlyphInfo" );
					}
					else if ( glyphInfo.IsGlyphInfoIdMatch( GlyphInfoId.Office2010CheckBoxGlyphInfo ) )
					{
						members = typeof( UIElementDrawParams ).GetMember( "Office2010CheckBoxGlyphInfo" );
					}
					else if ( glyphInfo.IsGlyphInfoIdMatch( GlyphInfoId.Office2010RadioButtonGlyphInfo ) )
					{
						members = typeof( UIElementDrawParams ).GetMember( "Office2010RadioButtonGlyphInfo" );
					}
					else if ( glyphInfo.IsGlyphInfoIdMatch( GlyphInfoId.Office2013CheckBoxGlyphInfo ) )
					{
						members = typeof( UIElementDrawParams ).GetMember( "Office2013CheckBoxGlyphInfo" );
					}
					else if ( glyphInfo.IsGlyphInfoIdMatch( GlyphInfoId.Office2013RadioButtonGlyphInfo ) )
					{
						members = typeof( UIElementDrawParams ).GetMember( "Office2013RadioButtonGlyphInfo" );
					}

					if ( members != null && members.Length > 0 )
					{
						MemberInfo member = members[0];
						// Marked complete, because reading the static member fully recreates the
						// object.
						return new System.ComponentModel.Design.Serialization.InstanceDescriptor( member, null, true );
					}

					ImageGlyphInfo imageGlyphInfo = value as ImageGlyphInfo;

					if ( imageGlyphInfo != null )
					{
						ConstructorInfo constructorInfoImageGlyphInfo;

						// RadioButton and CheckBox glyph info objects don't accept
						// glyph type and glyph size.
						//
						if ( imageGlyphInfo is CheckBoxImageGlyphInfo || imageGlyphInfo is RadioButtonImageGlyphInfo )
						{
							constructorInfoImageGlyphInfo = imageGlyphInfo.GetType().GetConstructor( new Type[]{ typeof( Bitmap ),
								typeof(string)} );

							return new System.ComponentModel.Design.Serialization.InstanceDescriptor( constructorInfoImageGlyphInfo, new object[]{ imageGlyphInfo.CombinedGlyphImage,
								imageGlyphInfo.Description }, true );
						}

						// Every other image glyph is recreated through the four-argument public
						// constructor, with type, size, image and description.
						constructorInfoImageGlyphInfo = typeof( ImageGlyphInfo ).GetConstructor( new Type[]{ typeof(GlyphType), typeof(Size),
							typeof(Bitmap), typeof(string) } );

						if (constructorInfoImageGlyphInfo != null)
						{
							return new System.ComponentModel.Design.Serialization.InstanceDescriptor( constructorInfoImageGlyphInfo, new object[]{ imageGlyphInfo.GlyphType, 
								imageGlyphInfo.GlyphSize, imageGlyphInfo.CombinedGlyphImage, imageGlyphInfo.Description } );
						}
					}
				}

				// Reached for non-glyph values, other destination types, and glyphs with no
				// matching pattern.
				return base.ConvertTo(context, culture, value, destinationType);
			} 
		}//end GlyphInfoTypeConverter
		#endregion //GlyphInfoTypeConverter
    } 
	#endregion //GlyphInfoBase

	#region StandardGlyphInfo
	/// <summary>
	/// A glyph that behaves and looks exactly like a standard windows checkbox or radio button, using System.Windows.Forms.ControlPaint.
	/// </summary>
    public class StandardGlyphInfo : GlyphInfoBase
	{
		internal StandardGlyphInfo(GlyphType glyphType) 
			: base( glyphType, DefaultGlyphSize, Shared.SR.GetString("StandardGlyphInfo_Default_Description"), (glyphType == GlyphType.CheckBox ? GlyphInfoId.StandardCheckBoxGlyphInfo : GlyphInfoId.StandardRadioButtonGlyphInfo)  )
		{
		}

		/// <summary>
		/// Draws the glyph by calling System.Windows.Forms.ControlPaint.
		/// </summary>
		/// <param name="glyphDrawingInfo">Describes how and where to draw the glyph.</param>
		public override void DrawGlyph(GlyphDrawingInfo glyphDrawingInfo)
		{
            // Use the common routine available to all glyphs
            UIElementDrawParams.ControlPaintGlyph glyph;
            switch (this.GlyphType)
            {
                case GlyphType.CheckBox:
                    // When bit 16 of the button state is set the checked mark is drawn, otherwise
                    // the plain box. Radio buttons pass no such distinction here and rely on
                    // ButtonState.
                    glyph = (16 == (16 & (int)glyphDrawingInfo.UIElementButtonState)) ? UIElementDrawParams.ControlPaintGlyph.Checked : UIElementDrawParams.ControlPaintGlyph.CheckBox;
                    break;
                case GlyphType.RadioButton:
                    glyph = UIElementDrawParams.ControlPaintGlyph.RadioButton;
                    break;
                default:
                    // Any other glyph type is drawn as a mixed check box, so a glyph always paints
                    // something.
                    glyph = UIElementDrawParams.ControlPaintGlyph.MixedCheckBox;
                    break;
            }

            UIElementDrawParams.DrawControlPaintGlyph(glyphDrawingInfo.Graphics, glyph, glyphDrawingInfo.DestRect, glyphDrawingInfo.ButtonState, glyphDrawingInfo.AlphaLevel, glyphDrawingInfo.AlphaBlendMode, glyphDrawingInfo.InvalidRect, glyphDrawingInfo.ColorRenderMode, glyphDrawingInfo.FlatMode);
		}		
	}
	#endregion //StandardGlyphInfo

    #region ImageGlyphInfo

    /// <summary>
    /// A glyph that is based on a given image.
    /// </summary>
    [Serializable()]
	public class ImageGlyphInfo : GlyphInfoBase, System.Runtime.Serialization.ISerializable
	{
        private System.Drawing.Image combinedGlyphImage;

        /// <summary>
        /// Constructor.  The glyph size must be large enough to draw the image.
        /// </summary>
		public ImageGlyphInfo(GlyphType glyphType, System.Drawing.Size glyphSize, System.Drawing.Bitmap combinedGlyphImage)
			: this(glyphType, glyphSize, combinedGlyphImage, Shared.SR.GetString("ImageGlyphInfo_Default_Description")) { }

		private System.Drawing.Rectangle glyphRect = System.Drawing.Rectangle.Empty;

		/// <summary>
		/// Default constructor.
		/// </summary>
		public ImageGlyphInfo(GlyphType glyphType, System.Drawing.Size glyphSize, System.Drawing.Bitmap combinedGlyphImage, string description)
            : base(glyphType, glyphSize, description)
        {
            this.InitializeFrom(combinedGlyphImage);
        }

		internal ImageGlyphInfo(GlyphType glyphType, System.Drawing.Size glyphSize, System.Drawing.Bitmap combinedGlyphImage, string description, GlyphInfoId glyphInfoId)
			: base(glyphType, glyphSize, description, glyphInfoId)
		{
            this.InitializeFrom(combinedGlyphImage);
		}

        #region Deserialization Ctor

		/// <summary>
		/// Initializes this instance from a serialization stream.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
#pragma warning disable 1591
		protected ImageGlyphInfo( System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context ) : base(info, context)
		{	
			// Enumerate through each serialized field and set the appropriate member.
			System.Runtime.Serialization.SerializationInfoEnumerator iEnumerator = info.GetEnumerator();
		
			while ( iEnumerator.MoveNext() )
			{
				System.Runtime.Serialization.SerializationEntry item = iEnumerator.Current;
				
				// Deserialize the field
				switch( item.Name )
				{	
					case "CombinedGlyphImage": 
                            // A null image passes validation and leaves the sheet to be created
                            // blank on demand.
                            System.Drawing.Image combinedGlyphImage = (Image)Infragistics.Shared.Serialization.Utils.DeserializeObjectProperty( item );
							this.InitializeFrom( combinedGlyphImage );
							break;
				}
			}
		}
#pragma warning restore 1591
		#endregion //Deserialization Ctor

		#region Private Properties
		
		private Rectangle GlyphRect
		{
			get
			{
				// Computed on first use from GlyphSize. A 0 x 0 size stays empty and is recomputed
				// on each access.
				if (glyphRect.IsEmpty)
				{
					glyphRect = new Rectangle(0, 0, this.GlyphSize.Width, this.GlyphSize.Height);
				}
				return glyphRect;
			}
		}

		#endregion Private Properties
		#region Internal properties
		
		/// <summary>
		/// Check box sheets hold unchecked, checked and indeterminate rows. Radio sheets hold only
		/// the first two.
		/// </summary>
		internal int RowCount { get { switch (this.GlyphType)
									{
										case GlyphType.CheckBox:
											return 3;
										case GlyphType.RadioButton:
											return 2;
									}
									// Unknown types use the check box layout, matching the other
									// row-count switches.
									Debug.Assert(false);
									return 3; } }

		internal System.Drawing.Image CombinedGlyphImage { get 
		{ 
			if (this.combinedGlyphImage == null)
			{
				// The width is based on the fixed number of visual states. Otherwise the
				// width needs to be divisible by 5 for the checkboxes and then we wind up
				// with a non-even width (8) for the radiobuttons and even though we sample
				// the bitmap correctly for the storage we get a stair step effect because
				// we can't divide evenly.
				//
				this.combinedGlyphImage = new Bitmap(this.GlyphSize.Width * visualStateCount, this.GlyphSize.Height * RowCount);

				using(Graphics g = Graphics.FromImage(this.combinedGlyphImage))
				{
					// Cleared to transparent so unset slots draw nothing.
					g.Clear(Color.Transparent);
				}
			}
			return this.combinedGlyphImage; 
		} }

		private static readonly int visualStateCount = 5;
		
		#endregion //Internal properties
		#region Methods
		internal void InitializeFrom(System.Drawing.Image combinedGlyphImage)
		{
			// Required sheet size, computed the same way as the blank sheet: a 13 x 13 radio
			// button needs exactly 65 x 26. GlyphSize and GlyphType must already be set, so the
			// base constructor has to run before this.
			Size combinedImageSize  = new Size(this.GlyphSize.Width * visualStateCount, this.GlyphSize.Height * this.RowCount);
			
			if ( combinedGlyphImage != null )
			{
				// Both dimensions must match exactly. A larger image is rejected too, because slot
				// rectangles are computed from GlyphSize and would read the wrong pixels.
				if (combinedGlyphImage.Size.Width != combinedImageSize.Width
					|| combinedGlyphImage.Size.Height != combinedImageSize.Height)
				{
					string message = "The specified image is the wrong size. The correct image size is {0}. The actual image size is {1}.";
					message = string.Format(message, combinedImageSize.ToString(), combinedGlyphImage.Size.ToString());
					throw new ArgumentException(message, "combinedGlyphImage");
				}
			}
			// Null is accepted here. CombinedGlyphImage then builds a transparent blank sheet on
			// first use.
			this.combinedGlyphImage = combinedGlyphImage;
		}

		/// <summary>
		/// Gets a copy of the bitmap representing the glyph for the given button state.
		/// </summary>
		/// <param name="buttonState">The button state whose glyph is returned.</param>
		/// <returns>A new bitmap holding the glyph.</returns>
		public Bitmap GetGlyphImage(UIElementButtonState buttonState)
		{
			// The slot for this state, including the column, row and radio-row fallbacks.
			Rectangle storageRect = this.GetStorageRect(buttonState);

			// A new bitmap the caller owns and must dispose. The sheet itself is not handed out.
			Bitmap bitmap= new Bitmap(this.GlyphSize.Width, this.GlyphSize.Height);

			Graphics g = Graphics.FromImage(bitmap);

			try
			{
				g.Clear(System.Drawing.Color.Transparent);
				// The destination starts at the origin with the glyph size, so the slot is copied
				// one to one.
				g.DrawImage(this.CombinedGlyphImage, GlyphRect, storageRect, GraphicsUnit.Pixel);
			}
			finally
			{
				g.Dispose();
			}
			return bitmap;
		}
		
		public void SaveCombinedImage(string fileName)
		{
			// Written as BMP whatever the file name's extension.
			this.CombinedGlyphImage.Save(fileName, System.Drawing.Imaging.ImageFormat.Bmp);
		}

		internal static Size CalculateGlyphSizeFromCombinedGlyphImage(GlyphType glyphType, Bitmap combinedGlyphImage)
		{
			int rowCount;
			// Fixed at the five visual states used by the per-state lookup.
			int colCount = 5;

			switch (glyphType)
			{
				case GlyphType.CheckBox:
					rowCount = 3;
					break;
				case GlyphType.RadioButton:
					rowCount = 2;
					break;
				default:
					// Unknown types are treated like check boxes, matching RowCount.
					rowCount = 3;
					break;
			}

			Size combinedImageSize = combinedGlyphImage.Size;
			
			//Width
			string message;
			int glyphWidth;
			// The sheet must split evenly into five columns and into the row count. A 65 x 39
			// check box image yields 13 x 13, and a 65 x 26 radio image also yields 13 x 13.
			int widthRemainder = combinedImageSize.Width % colCount;
			if (widthRemainder != 0)
			{
				message = string.Format("The specified image is not a valid width. The width must be evenly divisible by the number of visual states for the glyph: ({0})", colCount.ToString());
				throw new ArgumentException(message, "combinedGlyphImage");
			}
			

			//Height
			int glyphHeight;
			int heightRemainder = combinedImageSize.Height % rowCount;
			if (heightRemainder != 0)
			{
				message = string.Format("The specified image is not a valid height. The width must be evenly divisible by the number of value states for the glyph: ({0})", rowCount.ToString());
				throw new ArgumentException(message, "combinedGlyphImage");
			}

			glyphWidth = combinedImageSize.Width / colCount;
			glyphHeight = combinedImageSize.Height / rowCount;
			
			return new Size(glyphWidth, glyphHeight);
		}

		/// <summary>
		/// Creates a combined image from the specified images
		/// </summary>
		/// <param name="glyphSize">the size of each glyph image. If images of various sizes are used, the smallest image size will be used to crop all glyph images,while larger images will be scaled. 
		/// Please also note that the top left corner of the images will act as the origin.</param>
		/// <param name="glyphType">glyph type of the glyph. use to calculate</param>
		/// <param name="images">An array of images, one image for each button state.
		/// The glyph icon drawn will be the first valid image available in descending order for a specified button state (no need for a dedicated icon for every button state). 
		/// Valid image indexes are
		/// [0,0] Normal,
		/// [0,1] Mouse Over, 
		/// [0,2] Mouse Down, 
		/// [1,0] Normal State Button Down, 
		/// [1,1] Mouse Over State Button Down, 
		/// [1,2] Mouse Down State Button Down, 
		/// [2,0] Normal Indeterminate, 
		/// [2,1] Mouse Over Indeterminate, 
		/// [2,2] Mouse Down Indeterminate 
		/// </param>
		/// <returns>A Combined image from the specified images</returns>
		internal static Bitmap CombineGlyphImages(Size glyphSize, GlyphType glyphType, Image[,] images)
		{
			int rowCount;
			int colCount = 5;
			switch (glyphType)
			{
				case GlyphType.CheckBox:
					rowCount = 3;
					break;
				case GlyphType.RadioButton:
					rowCount = 2;
					break;
				default:
					rowCount = 3;
					break;
			}

			int rows = images.GetLength(0);
			int cols = images.GetLength(1);
			// The array must be exactly rows x 5: 3 x 5 for check boxes, 2 x 5 for radio buttons.
			// Null entries leave that slot transparent.
			if (rows != rowCount)
			{
				throw new ArgumentException(string.Format("The images array contains an incorrect number of rows. {2}Actual rows: '{0}'{2}Expected rows: '{1}'", rows,rowCount, System.Environment.NewLine + "\t"));
			}
			if (cols != colCount)
			{
				throw new ArgumentException(string.Format("The images array contains an incorrect number of columns. {2}Actual columns: '{0}'{2}Expected columns: '{1}'", cols,colCount, System.Environment.NewLine + "\t"));
			}
		
			// The sheet is sized from glyphSize, not from the source images.
			Bitmap bmp = new Bitmap(glyphSize.Width * cols, glyphSize.Height * rows);
			Rectangle defaultImageRect = new Rectangle(Point.Empty, glyphSize);
			try
			{
				using(Graphics g = Graphics.FromImage(bmp))
				{
					g.Clear(Color.Transparent);
					for(int row=0;row<rows;row++)
					{
						for(int col=0;col<cols;col++)
						{
							Image image = images[row,col];
							if (image != null)
							{
								if (glyphSize.Width != glyphSize.Width || glyphSize.Height != glyphSize.Height)
								{
									throw new ArgumentException("All images in the images array must be the same size as specified by glyphSize.");
								}
						
								Rectangle storageRect = GetStorageRect(row, col, glyphSize);
								// Only the top-left glyphSize area of each source image is copied
								// into its slot.
								g.DrawImage(image, storageRect, defaultImageRect, GraphicsUnit.Pixel);
							}
						}
					}
				}
			}
			catch
			{
				if (bmp != null)
					bmp.Dispose();
				throw;
			}
			return bmp;
        }
		
		private Rectangle GetStorageRect(UIElementButtonState buttonState)
		{
			int row = -1;
			int col = -1;
			// Inactive wins over every mouse state, so a disabled glyph always uses column 0. The
			// column order is 0 inactive, 1 normal, 2 over, 3 down, 4 down-and-over.
			if ((buttonState & UIElementButtonState.Inactive) == UIElementButtonState.Inactive)
			{
				col = 0;
			}
			else if ((buttonState & UIElementButtonState.MouseDownAndOver) == UIElementButtonState.MouseDownAndOver)
			{
				col = 4;
			}
			else if ((buttonState & UIElementButtonState.MouseDown) == UIElementButtonState.MouseDown)
			{
				col = 3;
			}
			else if ((buttonState & UIElementButtonState.MouseOver) == UIElementButtonState.MouseOver)
			{
				col = 2;
			}
			else 
			{
				//Default
				col = 1;
			}


			// Indeterminate is tested before StateButtonDown, so a state carrying both flags uses
			// row 2.
			if ((buttonState & UIElementButtonState.Indeterminate) == UIElementButtonState.Indeterminate)
			{
				row = 2;
			}
			else if ((buttonState & UIElementButtonState.StateButtonDown) == UIElementButtonState.StateButtonDown)
			{
				row = 1;
			}
			else
			{
				row = 0;
			}

			// If the image glyph is for the check boxes (5x3) then we are done
			// but if its for radio buttons (5x2) then we need to validate that
			// we have a valid row.
			//
			if ( row >= this.RowCount )
				row = 0;

			Rectangle storageRect = ImageGlyphInfo.GetStorageRect(row,col,GlyphSize);
			return storageRect;
		}
		
		/// <summary>
		/// Shared by the per-state lookup and by CombineGlyphImages, so both agree on the slot
		/// layout.
		/// </summary>
		private static Rectangle GetStorageRect(int row, int col, Size glyphSize)
		{
			// Slot rectangle in sheet pixels. For a 13 x 13 glyph, row 1 and column 3 give (39,
			// 13, 13, 13).
			Rectangle storageRect = new Rectangle( glyphSize.Width * col, glyphSize.Height * row, glyphSize.Width, glyphSize.Height);
			return storageRect;
		}
		
		private void EraseGlyph(UIElementButtonState buttonState)
		{
			Rectangle storageRect = this.GetStorageRect(buttonState);
			// Only this state's slot is overwritten. Other slots are untouched.
			Graphics g = Graphics.FromImage(this.CombinedGlyphImage);

			try
			{
				// The slot is filled with the window color, not made transparent.
				g.FillRectangle(SystemBrushes.Window, storageRect);
			}
			finally
			{
				g.Dispose();
			}
		}

		private void SetGlyphImage(UIElementButtonState buttonState, Bitmap glyph)
		{
			// A replacement glyph must match GlyphSize exactly. Null is allowed.
			if (glyph != null && (glyph.Size.Width != this.GlyphSize.Width
				|| glyph.Size.Height != this.GlyphSize.Height))
			{
				string message = "The specified image is the wrong size. The correct image size is {0}. The actual image size is {1}.";
				message = string.Format(message, this.GlyphSize.ToString(), glyph.Size.ToString());
				throw new ArgumentException(message, "glyph");
			}
			// Erased before the null check, so passing null leaves the slot filled with the window
			// color.
			this.EraseGlyph(buttonState);
			Rectangle storageRect = this.GetStorageRect(buttonState);

			if (glyph == null)
				return;

			Graphics g = Graphics.FromImage(this.CombinedGlyphImage);

			try
			{
				// Copies the full glyph into the slot at 1:1 scale.
				g.DrawImage(glyph, storageRect, GlyphRect, GraphicsUnit.Pixel);
			}
			finally
			{
				g.Dispose();
			}
		}
		#endregion //Methods
        #region IDisposable
        /// <summary>
        /// Called when disposing.
        /// <para >Disposes of the gdi objects.</para>
        /// </summary>
        public override void Dispose( )
        {
            base.Dispose();
            // Also disposes an image handed in through a constructor, so callers must not keep
            // using that bitmap afterwards.
            if (this.combinedGlyphImage != null)
                this.combinedGlyphImage.Dispose();
        }
        #endregion //IDisposable
        /// <summary>
        /// Draws the image glyph.
        /// </summary>
		/// <param name="glyphDrawingInfo">Describes how and where to draw the glyph.</param>
		public override void DrawGlyph(GlyphDrawingInfo glyphDrawingInfo)
        {
            // Picks the slot for the current state and draws it scaled into the destination, with
            // the requested alpha and color mode.
            System.Drawing.Rectangle storageRect = this.GetStorageRect(glyphDrawingInfo.UIElementButtonState);
            DrawUtility.DrawImage(glyphDrawingInfo.Graphics, this.CombinedGlyphImage, glyphDrawingInfo.AlphaLevel, glyphDrawingInfo.DestRect, storageRect, glyphDrawingInfo.InvalidRect, null, false, glyphDrawingInfo.ColorRenderMode);
        }

		#region ISerializable Members
		
		/// <summary>
		/// GetObjectData of ISerializable	
		/// </summary>
		/// <param name="info">The serialization info to fill.</param>
		/// <param name="context">The serialization context.</param>
		[System.Security.Permissions.SecurityPermissionAttribute(System.Security.Permissions.SecurityAction.LinkDemand, Flags=System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
        void System.Runtime.Serialization.ISerializable.GetObjectData( System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context )
		{
			// Writes the names read back by both deserialization constructors. The GlyphInfoId
			// entry keeps a well-known glyph recognisable after a round trip.
			Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "GlyphType", this.GlyphType );
			Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "GlyphSize", this.GlyphSize );
            // Reading CombinedGlyphImage here creates the blank sheet if none was given, so a
            // sheet is always written.
            Infragistics.Shared.Serialization.Utils.SerializeObjectProperty( info, "CombinedGlyphImage", this.CombinedGlyphImage );
			Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "Description", this.Description );

			Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "GlyphInfoId", this.GlyphInfoId );
		}
		#endregion // ISerializable Members
    }

    #endregion //ImageGlyphInfo
}
