/*
 * Draws one display character of a masked edit section. The element's primary context holds the
 * DisplayCharBase, and appearance, selection, comma placement and UI role are resolved through
 * that object and the nearest EditorWithMaskEmbeddableUIElement ancestor. DrawForeground draws the
 * character at the bottom of the element, within CharHeight when that is set. It picks GDI or GDI+
 * from the owner's text rendering mode. When the char has a comma, it reserves a strip on the
 * right and passes that strip to DrawComma. Selection is shown by choosing between the draw
 * params' text brush and a brush in the mask's selected text fore color.
 */
using System;
using System.Drawing;

namespace Infragistics.Win.UltraWinMaskedEdit 
{


    /// <summary>
    /// A UI element representing a <see cref="DisplayCharBase"/> used by <see cref="SectionUIElement"/>.
    /// </summary>
    public class DisplayCharUIElement : UIElement
	{
        #region Private Var
        /// <summary>
        /// Character height in pixels, set from outside. When it is positive and smaller than the
        /// inner rectangle, DrawForeground draws into a strip of this height at the bottom. Zero
        /// keeps the full height.
        /// </summary>
        private int charHeight;
        #endregion //Private Var

        #region Constructor

        /// <summary>
        /// Constructor for DisplayCharUIElement
        /// </summary>
        /// <param name="parent">Parent element.</param>
        /// <param name="displayChar">A DisplayCharBase object.</param>
		public DisplayCharUIElement(SectionUIElement parent, DisplayCharBase displayChar ) : base( parent )
		{
            // The constructor and the internal Initialize share one null check and context
            // assignment, so the element can be pointed at another display char after
            // construction.
            this.Initialize( displayChar );
		}

        #endregion // Constructor

        #region Initialize

        internal void Initialize(DisplayCharBase displayChar)
        {
            if (displayChar == null)
            {
                // A null display char is rejected here because DisplayChar casts PrimaryContext
                // and the draw methods dereference the result.
                throw new ArgumentNullException(Shared.SR.GetString("LE_ArgumentNullException_49"));
            }

            // PrimaryContext is the only storage for the display char; DisplayChar reads it back
            // with a cast.
            this.PrimaryContext = displayChar;
        }

        #endregion // Initialize

		#region MaskedEditEmbeddableElement

        internal EditorWithMaskEmbeddableUIElement MaskedEditEmbeddableElement 
        {
            get 
			{ 
				// Walks up the parent chain and returns null when no embeddable masked editor
				// element is above this one.
				return (EditorWithMaskEmbeddableUIElement)this.GetAncestor( typeof(EditorWithMaskEmbeddableUIElement) );
			}
        }
		#endregion // MaskedEditEmbeddableElement

		#region MaskInfo

        /// <summary>
        /// Null when there is no embeddable ancestor. DrawForeground dereferences the result, so
        /// drawing requires that ancestor.
        /// </summary>
        internal MaskInfo MaskInfo
        {
            get
            {
                EditorWithMaskEmbeddableUIElement elem = this.MaskedEditEmbeddableElement;

                if (elem != null)
                    return elem.MaskInfo;

                return null;
            }
        }
        #endregion //MaskInfo		
	
		#region CharHeight
		internal int CharHeight
		{
			get { return this.charHeight; }
			set { this.charHeight = value; }
		} 
		#endregion //CharHeight

        #region DisplayChar
        /// <summary>
        /// Returns the display char object that this UI element represents.
        /// </summary>
        public DisplayCharBase DisplayChar
        {
            get { return (DisplayCharBase)this.PrimaryContext; }
        }
        #endregion //DisplayChar		

        #region InitAppearance

		/// <summary>
		/// Invoked to allow an element to calculate its appearance.
		/// </summary>
		/// <param name="appData"></param>
		/// <param name="requestedProps"></param>
		protected override void InitAppearance( ref AppearanceData appData, ref AppearancePropFlags requestedProps )
		{
            // Steps in order: the tooltip appearance when the editor is shown as a tooltip, then
            // the display char's own appearance, then a fore color from the embeddable element if
            // none was set yet.
            EditorWithMaskEmbeddableUIElement embeddableElem = this.MaskedEditEmbeddableElement;

			// Checks only the outermost embeddable element for the tooltip state.
			if (embeddableElem != null && embeddableElem.HighestLevelEmbeddableElement.IsToolTip )
			{
				EmbeddableEditorBase.ApplyToolTipAppearance(ref appData, ref requestedProps, embeddableElem );
			}

			// The last argument is false here and in DrawBackColor, and true in DrawComma.
			DisplayChar.ResolveAppearance( ref appData, ref requestedProps, embeddableElem, false );

			// Asks the embeddable element for fore color alone through a separate flags variable,
			// so the other requested flags are left as they are.
			if ( ( ( requestedProps & AppearancePropFlags.ForeColor ) == AppearancePropFlags.ForeColor )
				&& !appData.HasPropertyBeenSet( AppearancePropFlags.ForeColor ) )
			{
				AppearancePropFlags tempRequestedProps = AppearancePropFlags.ForeColor;
				embeddableElem.InitAppearanceInternal( ref appData, ref tempRequestedProps );

				// A cleared ForeColor flag in tempRequestedProps means the embeddable element
				// resolved it, so the flag is also cleared from the caller's request.
				if ( ( tempRequestedProps & AppearancePropFlags.ForeColor ) 
					!= AppearancePropFlags.ForeColor )
					requestedProps &= ~AppearancePropFlags.ForeColor;
			}
		}

		#endregion // InitAppearance

		#region DrawBackColor

		/// <summary>
		/// Overridden. Prevents background image from being drawn.
		/// </summary>
		protected override void DrawImageBackground(ref UIElementDrawParams drawParams)
		{
		}

		/// <summary>
		/// Overridden. Only draws the background color if the edit item has the masked edit's
		/// back color.
		/// </summary>
		/// <param name="drawParams">A <see cref="UIElementDrawParams"/> used to provide information regarding how to 
		/// draw the element.</param>
		protected override void DrawBackColor( ref UIElementDrawParams drawParams )
		{ 
			// Resolves only BackColor from the display char. The base fill runs only when the char
			// itself sets a back color; otherwise nothing is painted.
			AppearanceData appData = new AppearanceData();
			AppearancePropFlags requestedProps = AppearancePropFlags.BackColor;

			this.DisplayChar.ResolveAppearance( ref appData, ref requestedProps, this.MaskedEditEmbeddableElement, false );

			if ( appData.HasPropertyBeenSet(AppearancePropFlags.BackColor) )
				base.DrawBackColor( ref drawParams );
		}

		#endregion //DrawBackColor

        #region DrawComma

        /// <summary>
        /// Paints the section's comma char into rect, the strip DrawForeground cuts from the right
        /// edge. It resolves all render properties, fills the strip only when its back color
        /// differs from the element's, and swaps in a font and fore brush from that appearance when
        /// they are set. Only the replacements it creates here are disposed; the caller's brushes,
        /// font and format are not.
        /// </summary>
        private void DrawComma( ref UIElementDrawParams drawParams,
			Rectangle rect, StringFormat format, SolidBrush foreBrush1, SolidBrush foreBrush2,
            Font baseFont, GdiDrawStringFlags gdiDrawStringFlags )
        {
            AppearanceData appData = new AppearanceData();
            AppearancePropFlags requestedProps = AppearancePropFlags.AllRender;
            DisplayCharBase dc = this.DisplayChar;

            dc.ResolveAppearance( ref appData, ref requestedProps, this.MaskedEditEmbeddableElement, true );

            if ( appData.HasPropertyBeenSet( AppearancePropFlags.BackColor ) )
            {
                AppearanceData initialAppData = new AppearanceData( );

                // Gets the element's own back color settings so they can be compared with the
                // comma's.
                AppearancePropFlags initialRequestedProps = AppearancePropFlags.BackColor | AppearancePropFlags.BackColor2 | AppearancePropFlags.BackGradientStyle;

                this.InitAppearance( ref initialAppData, ref initialRequestedProps );

                bool draw = false;

                // The comma's back color is painted when the element has none, or when the two
                // colors differ. Example: element white and comma white skips the fill; element
                // unset and comma yellow paints it.
                if ( !initialAppData.HasPropertyBeenSet(AppearancePropFlags.BackColor) 
                    || !initialAppData.BackColor.Equals( appData.BackColor ) )
                    draw = true;

                if ( draw )
                    DrawUtility.DrawBackColor( drawParams.ControlElement != null ? drawParams.ControlElement.Control : null, drawParams.Graphics,
                        ref appData, rect, rect, true, drawParams.AlphaBlendMode, false );
            }

            Font fontToDispose = null;
            Font font = baseFont;

            // A null result keeps the caller's base font.
            Font tmpFont = appData.CreateFont( baseFont );
            if ( null != tmpFont ) 
            { 
                fontToDispose = tmpFont; 
                font = fontToDispose; 
            }

            bool disposeFore = false;

            if ( appData.HasPropertyBeenSet( AppearancePropFlags.ForeColor ) )
            {
                // Only the local foreBrush1 is replaced; disposeFore records that this replacement
                // must be disposed at the end.
                SolidBrush tmpFB = drawParams.CreateSolidBrush( appData.ForeColor);

                if ( null != tmpFB ) 
                { 
                    disposeFore = true; 
                    foreBrush1 = tmpFB; 
                }
            }
            
			string str = new string( dc.Section.CommaChar, 1 );
			
			// The brush choice follows DrawForeground. A first pass with NoClip lets the glyph
			// draw past the rect in one color, and a second, clipped pass repaints the part inside
			// the rect in the other color. Example: selected char, unselected next char: normal
			// brush unclipped, then selected brush clipped.
			if ( dc.DrawSelected ) 
            {
                DisplayCharBase nextDC = dc.NextDisplayChar;
                if ( null != nextDC && nextDC.DrawSelected )
                {
					format.FormatFlags |= StringFormatFlags.NoClip;
					DrawUtility.DrawString( drawParams.Graphics, str, font, foreBrush2, rect, format, gdiDrawStringFlags );
				}	
				else
				{
					format.FormatFlags |= StringFormatFlags.NoClip;
					DrawUtility.DrawString( drawParams.Graphics, str, font, foreBrush1, rect, format, gdiDrawStringFlags );
					format.FormatFlags &= ~StringFormatFlags.NoClip;
					DrawUtility.DrawString( drawParams.Graphics, str, font, foreBrush2, rect, format, gdiDrawStringFlags );
				}
			} 
			else 
			{
                DisplayCharBase nextDC = dc.NextDisplayChar;
                if ( null != nextDC && nextDC.DrawSelected )
                {
					format.FormatFlags |= StringFormatFlags.NoClip;
					DrawUtility.DrawString( drawParams.Graphics, str, font, foreBrush2, rect, format, gdiDrawStringFlags );
					format.FormatFlags &= ~StringFormatFlags.NoClip;
					DrawUtility.DrawString( drawParams.Graphics, str, font, foreBrush1, rect, format, gdiDrawStringFlags );
				} 
				else 
				{
					format.FormatFlags |= StringFormatFlags.NoClip;
					DrawUtility.DrawString( drawParams.Graphics, str, font, foreBrush1, rect, format, gdiDrawStringFlags );
				}
			}


            // Setting font and foreBrush1 to null only clears the locals.
            if ( null != fontToDispose ) 
            { 
                fontToDispose.Dispose(); 
                font = null;
            }
            
			if ( disposeFore ) 
            {
                foreBrush1.Dispose();
                foreBrush1 = null;
            }
        }

        #endregion // DrawComma

        #region DrawForeground
		
		/// <summary>
		/// Overridden. Draws the text.
		/// </summary>
		/// <param name="drawParams"></param>
		protected override void DrawForeground(ref UIElementDrawParams drawParams)
		{
            //pre calculate paint absolute rectangles
            Rectangle bounds = this.RectInsideBorders; 
            // drawRect is narrowed for the char. bounds stays unadjusted so the comma strip can be
            // computed from it later.
            Rectangle drawRect = bounds;

            // Apply the size that was calculated by the editor
            if (this.CharHeight > 0 && this.CharHeight < drawRect.Height)
            {
                // Example: inner height 20 and CharHeight 14 give Y = Bottom - 14 and Height 14,
                // placing the glyph at the bottom.
                drawRect.Y = drawRect.Bottom - this.CharHeight;
                drawRect.Height = this.CharHeight;
            }

            drawParams.AdjustForDrawing( ref drawRect );
            
			// get the desired char
			DisplayCharBase dc = DisplayChar;
            char chr = dc.GetDrawChar();
			// char.MinValue from GetDrawChar means nothing to draw; returning here also skips the
			// comma.
			if ( chr == char.MinValue )
				return;

			//intialize font
			Font font = drawParams.Font;
			if ( font == null ) 
			{
				EditorWithMaskEmbeddableUIElement embeddableElem = MaskedEditEmbeddableElement;
				// Falls back to the owning control's font when the draw params carry none.
				font = embeddableElem.Owner.GetControl( embeddableElem.OwnerContext ).Font;
			}

            // The format is cloned because its flags and alignment are changed below; the clone is
            // disposed at the end.
            StringFormat format = (StringFormat)StringFormat.GenericTypographic.Clone();

			format.FormatFlags &= ~StringFormatFlags.FitBlackBox;

			// setup the measurable character ranges
			CharacterRange [] ranges = new CharacterRange [ 1 ];
			// One measurable range covers the single character.
			ranges[ 0 ] = new CharacterRange(0, 1);

			// set the measurable character ranges for our formatting object
			format.SetMeasurableCharacterRanges(ranges);
			format.FormatFlags &= ~StringFormatFlags.LineLimit;
			format.FormatFlags &= ~StringFormatFlags.NoWrap;

			string str = new string( chr, 1 ); // CHAR.

			// get bounds

			int commaWidth = 0;
			bool drawComma = dc.DrawComma;
			MaskInfo mi = this.MaskInfo;
			// commaWidth stays 0 unless the char draws a comma. MeasureChar fills it, and that
			// width is taken from the right of drawRect. Example: width 12 and comma width 4 leave
			// 8 for the char.
			if ( drawComma )
			{
				Size size, totalSize;
				dc.Section.MeasureChar( drawParams.Graphics, dc, out size, out totalSize, out commaWidth, mi );
			}

			drawRect.Width -= commaWidth;
			
			// This brush comes from drawParams and is not disposed here. The cast gives null when
			// the text brush is not a SolidBrush.
			SolidBrush foreBrush1 = drawParams.TextBrush as SolidBrush;
			// The selected-text brush is created on every paint and disposed at the end.
			SolidBrush foreBrush2 = drawParams.CreateSolidBrush( mi.SelectedTextForeColorResolved );

			DisplayCharBase nextDC = dc.NextDisplayChar;

			// Determine whether GDI or GDI+ should be used and pass that info to the DrawString
			// method.
			// 
			TextRenderingMode textRenderingMode = mi.Owner.GetTextRenderingMode( mi.OwnerContext );
			GdiDrawStringFlags gdiDrawStringFlags = GdiDrawStringFlags.None;
			// GDI with NoPadding is used when the owner asks for GDI, or asks for Default while
			// DrawUtility.UseGDIPlusTextRendering is false. Any other mode uses GDI+.
			if ( TextRenderingMode.GDI == textRenderingMode 
				|| ( TextRenderingMode.Default == textRenderingMode && !DrawUtility.UseGDIPlusTextRendering ) )
			{
				gdiDrawStringFlags = GdiDrawStringFlags.GDI | GdiDrawStringFlags.NoPadding;
			}
			else
			{
				gdiDrawStringFlags = GdiDrawStringFlags.GDIPlus;
			}

			if ( dc.DrawSelected ) 
			{
				// If any of the chars following are selected then we want to draw the selected
				// text after drawing the text, like the else part of this.
				// 

				if ( drawComma || ( null != nextDC && nextDC.DrawSelected ) )
				{
					format.FormatFlags |= StringFormatFlags.NoClip;
					DrawUtility.DrawString( drawParams.Graphics, str, font, foreBrush2, drawRect, format, gdiDrawStringFlags );
				}	
				else
				{
					format.FormatFlags |= StringFormatFlags.NoClip;
					DrawUtility.DrawString( drawParams.Graphics, str, font, foreBrush1, drawRect, format, gdiDrawStringFlags );
					format.FormatFlags &= ~StringFormatFlags.NoClip;
					DrawUtility.DrawString( drawParams.Graphics, str, font, foreBrush2, drawRect, format, gdiDrawStringFlags );
				}
			} 
			else 
			{
				// Unselected char before a selected one: the selected brush is drawn unclipped,
				// then the normal brush clipped on top.
				if ( !drawComma && null != nextDC && nextDC.DrawSelected )
				{
					format.FormatFlags |= StringFormatFlags.NoClip;
					DrawUtility.DrawString( drawParams.Graphics, str, font, foreBrush2, drawRect, format, gdiDrawStringFlags );
					format.FormatFlags &= ~StringFormatFlags.NoClip;
					DrawUtility.DrawString( drawParams.Graphics, str, font, foreBrush1, drawRect, format, gdiDrawStringFlags );
				} 
				else 
				{
					format.FormatFlags |= StringFormatFlags.NoClip;
					DrawUtility.DrawString( drawParams.Graphics, str, font, foreBrush1, drawRect, format, gdiDrawStringFlags );
				}
			}

			// draw the comma
			//
			if ( drawComma )
			{
				// bounds gets the same drawing adjustment drawRect received earlier, and is then
				// narrowed to the rightmost commaWidth pixels.
				drawParams.AdjustForDrawing( ref bounds );

				drawRect = bounds;

				// adjust for comma
				drawRect.X		= drawRect.Right - commaWidth;
				drawRect.Width	= commaWidth;
				
				// The same format clone is reused, so its NoClip flag is whatever the last char
				// draw left.
				format.Alignment = StringAlignment.Center;

				DrawComma( ref drawParams, drawRect, format, foreBrush1, foreBrush2, font, gdiDrawStringFlags );
			}

			// dispose of the solid brush if it was created
			
			if ( foreBrush2 != null ) 
			{
				// Only foreBrush2 and the format clone were created in this method.
				foreBrush2.Dispose();
			}

			if ( format != null ) 
			{
				format.Dispose();
			}
		}
		#endregion // DrawForeground
		
		#region UIRole

		/// <summary>
		/// Returns the active UIRole for this element.
		/// </summary>
		public override Infragistics.Win.AppStyling.UIRole UIRole
		{
			get
			{
				DisplayCharBase dc = this.DisplayChar;

				if ( null != dc )
				{
					// An empty char gets the prompt role and a non-editable char the literal role.
					// Empty is tested first, so an empty non-editable char counts as prompt.
					// Filled editable chars and a null char fall back to the base role.
					if ( dc.IsEmpty )
						return this.GetUIRole( "MaskPromptChar" );
					else if ( ! dc.IsEditable ) 
						return this.GetUIRole( "MaskLiteralChar" );
				}
			
				return base.UIRole;
			}
		}
		#endregion //UIRole

	}
}
