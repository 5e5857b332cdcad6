using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinMaskedEdit
{
    /// <summary>
    /// Element that is parent to Section UIElements.
    /// </summary>
    public class EditAreaUIElement : UIElement
    {		
        #region Constructor

        /// <summary>
        /// Constructor for EditAreaUIElement
        /// </summary>
        /// <param name="parent">Parent element</param>
        public EditAreaUIElement(UIElement parent) : base(parent)
        {            
            
        }
        #endregion Constructor

        #region MaskedEdit

        internal EditorWithMask MaskedEdit 
        {
            get 
			{ 
				return (EditorWithMask)this.GetContext( typeof(EditorWithMask), true ); 
			}
        }

        #endregion MaskedEdit		
	
		#region MaskedEditEmbeddableElement

        internal EditorWithMaskEmbeddableUIElement MaskedEditEmbeddableElement 
        {
            get 
			{ 
				return (EditorWithMaskEmbeddableUIElement)this.GetAncestor( typeof(EditorWithMaskEmbeddableUIElement) ); 
			}
        }
		#endregion // MaskedEditEmbeddableElement

        #region MaskInfo

        internal MaskInfo MaskInfo
        {
            get
            {
                if( this.MaskedEditEmbeddableElement != null)
                    return this.MaskedEditEmbeddableElement.MaskInfo;

                return null;
            }
        }
        #endregion			
	
		#region CalcSize

        /// <summary>
        /// Returns the width of all sections plus a border allowance, and the height of the tallest
        /// section. It also stores the left offset that PositionChildElements uses for the
        /// sections.
        /// </summary>
        internal Size CalcSize()
		{
            SectionsCollection sections = this.MaskInfo.Sections;

            if ( null == sections )
                return Rectangle.Empty.Size;
            
			// Cached char locations are dirtied so they are recalculated for the new layout.
			this.MaskInfo.DirtyDisplayCharLocations( );
          
			int totalWidth = 0;
			int maxHeight = 0;

            int count = sections.Count; 
						
			// iterate through all contained elements and sum their widths and calculate maximum height 
			for ( int i = 0; i < count; i++ ) 
			{
                SectionBase sb = sections[i]; 
				Size tmpSize = sb.CalcSize();

				// increment totalWidth
				totalWidth += tmpSize.Width;

				// replace maximum height if it's larger
				if( maxHeight < tmpSize.Height ) 
					maxHeight = tmpSize.Height; 
            
            }

			AppearanceData prePostAppData = new AppearanceData();
			AppearancePropFlags prePostReqProps = AppearancePropFlags.TextHAlign;
			this.MaskInfo.ResolveAppearance( ref prePostAppData, ref prePostReqProps );
			
			// Worked number: maxHeight 14 gives 2.0, so width 2; prepostWidth is 2 with GDI+
			// (ceiling) or 1 otherwise (half, rounded).
			double lineWidthDblRes = maxHeight / 7.0;

			// The line width calculation is taken from DrawUtility.DrawBorders method and
			// should be kept in sync with it.
			//
			int width = (int)System.Math.Round( lineWidthDblRes );

			// Also compensate for the 1 pixel border that we and outlook bar draw.
			//
			int prepostWidth = 0;
			bool useGdiPlus = false;
			EditorWithMaskEmbeddableUIElement mbme = this.MaskedEditEmbeddableElement;
			if ( null != mbme )
			{
				useGdiPlus = mbme.UseGdiPlus;

				prepostWidth = useGdiPlus ? 
					(int)System.Math.Ceiling( lineWidthDblRes ) :
					(int)System.Math.Round( lineWidthDblRes / 2.0 );
			}

			bool rtl = this.ParentIsRightToLeft;
			HAlign halign = prePostAppData.TextHAlign;

			// Under right-to-left, left and right alignment swap, and the allowance shifts by 2
			// pixels in either direction.
			if ( rtl )
			{
				if ( HAlign.Left == halign )
				{
					width += 2;
					halign = HAlign.Right;
				}
				else if ( HAlign.Right == halign )
				{
					width -= 2;
					halign = HAlign.Left;
				}
			}
			
			// With left alignment the whole allowance goes before the sections. With center or
			// right alignment only prepostWidth is placed before them and the rest goes after.
			if ( HAlign.Center == halign )
			{
				totalWidth += width + prepostWidth;
				this.sectionsOffset = prepostWidth;
			}
			else if ( HAlign.Right == halign )
			{
				totalWidth += width + ( useGdiPlus ? 0 : prepostWidth );
				this.sectionsOffset = prepostWidth;
			}
			else 
			{
				this.sectionsOffset = width + ( useGdiPlus ? 0 : prepostWidth );
				totalWidth += this.sectionsOffset;
			}

			return new Size( totalWidth, maxHeight );
		}

		#endregion // CalcSize

		#region PositionChildElements

		/// <summary>
		/// called to reposition child elements and create any required new elements
		/// </summary>
		protected override void PositionChildElements()
		{
			// Positioning is skipped when no EditorWithMask context is found or no sections exist;
			// the current children are then kept.
			if ( null == this.MaskedEdit )
				return;

            SectionsCollection sections = null != this.MaskedEditEmbeddableElement.MaskInfo ?             
                this.MaskedEditEmbeddableElement.MaskInfo.Sections : null; 

            if ( null == sections )
                return ;

			// Old children are kept so their section elements can be reused; any not reused are
			// cleared at the end.
			UIElementsCollection oldChildren = this.ChildElements;

			// explicitly clear the child element collection
			this.childElementsCollection = null;
			
			Rectangle rect = this.RectInsideBorders;
			rect.X += this.sectionsOffset;
			rect.Width -= this.sectionsOffset;

			// create a temporary collection to hold the new children
            // initialized with the actual size needed
            UIElementsCollection newChildren = 
                new UIElementsCollection( sections.Count + 1 );

            int count = sections.Count; 
			// iterate through each element that has to be realized
			for ( int i = 0; i < count; i++ ) 
			{ 
                SectionBase sb = sections[i]; 

				// first see if there is an existing element that we can use
				SectionUIElement resultElement = 
					(SectionUIElement)UIElement.ExtractExistingElement( oldChildren, typeof( SectionUIElement ), true ); 

				Size size = sb.CalcSize();
				int width = size.Width;

                // Only create a section UI element if it is visible or
                // if we're editing.
                //
				if ( width == 0 && !this.MaskInfo.IsBeingEditedAndFocused )
					continue;
                
				if ( resultElement == null ) 
                {
					// create a new element. 
					resultElement = new SectionUIElement( this, sb ); 
                }
				else
					resultElement.Initialize( sb );
				
				// position the element
				resultElement.Rect = new Rectangle( rect.X, rect.Y, width, rect.Height );

				// increment for next element
				rect.Offset( width, 0 );
                
				// add to the collection
				newChildren.Add( resultElement );
			}						

            // finally, add them to the actual list of children. In reverse since the way section element extraction
            // works is to grab the last element first.
            for ( int i = newChildren.Count - 1; i >= 0; i-- )
            {
                if ( newChildren[i] != null )
                    this.ChildElements.Add( newChildren[i] ); 
            }

			// remove any remaining elements
			oldChildren.Clear();
			
		}

		#endregion // PositionChildElements

		#region InitAppearance

		/// <summary>
		/// Invoked to allow an element to calculate its appearance.
		/// </summary>
		/// <param name="appData"></param>
		/// <param name="requestedProps"></param>
		protected override void InitAppearance(ref AppearanceData appData, ref AppearancePropFlags requestedProps)
		{
		}

		#endregion // InitAppearance
		
		#region DrawBackColor

		/// <summary>
		/// Overridden. Does nothing.
		/// </summary>
		/// <param name="drawParams">A <see cref="UIElementDrawParams"/> used to provide information regarding how to 
		/// draw the element.</param>
		protected override	void DrawBackColor( ref UIElementDrawParams drawParams )
		{
		}

		#endregion //DrawBackColor
	
		#region DrawImageBackground


		/// <summary>
		/// Overridden. Prevents background image from being drawn.
		/// </summary>
		protected override void DrawImageBackground(ref UIElementDrawParams drawParams)
		{
		}

		#endregion //DrawImageBackground
		
		#region BorderStyle

        /// <summary>
        /// Returns the border style of the UI element. Returns UIElementBorderStyle.None so that nothing is drawn.
        /// </summary>
        public override UIElementBorderStyle BorderStyle
        {	
            get			
            {
                return UIElementBorderStyle.None;
            }
        }
		#endregion // BorderStyle

		#region RightToLeft

		/// <summary>
		/// Indicates whether the element&apos;s content should be drawn right to left independent of the ancestors' rtl state.
		/// </summary>
		public override RightToLeft RightToLeft
		{
			// Always left to right; each section applies its own right-to-left setting.
			get 
			{
				// Always draw edit area ui elements ltr. The child sections control their own rtl
				// as per their text rtl states.
				// 
				return RightToLeft.No;
			}
		}
		#endregion // RightToLeft

		#region Private Vars

        /// <summary>
        /// Left offset in pixels for the first section, set by CalcSize; it is zero until CalcSize
        /// runs.
        /// </summary>
        private int sectionsOffset;

		#endregion // Private Vars
	}
}
