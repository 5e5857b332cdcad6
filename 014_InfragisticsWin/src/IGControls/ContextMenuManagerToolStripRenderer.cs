/*
 * Paints context-menu drop-downs for a ContextMenuManager, choosing colors, margins and item
 * layout from the MenuStyle held in Style. Windows Forms calls the OnRender overrides. Most of
 * them are left empty so that nothing is drawn for those parts. The strip background, the image
 * margin, menu item backgrounds and non-Standard separators are routed into style-specific code.
 * Item painting goes through DrawItem, which dispatches to one of six per-style painters. Each
 * painter builds a fresh ItemDrawingInfo, then draws the highlight, the check box, the image or
 * check glyph, and finally the text through DrawText. Sizes come from GetImageSize,
 * ImageAreaPadding, PreTextSpace and ArrowAreaWidth, which depend on DPI, zoom and the manager's
 * items. Colors mostly come from MSColors, and Style is read again on every paint.
 */
using System;
using Infragistics.Shared;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.Drawing;

namespace Infragistics.Win.IGControls
{
    /// <summary>
    /// A ToolStrip renderer tied to one ContextMenuManager for its whole life. The manager supplies
    /// the right-to-left flag, shortcut visibility, image size, source control and item collection
    /// consulted while painting.
    /// </summary>
    internal class ContextMenuManagerToolStripRenderer : ToolStripProfessionalRenderer
    {
	/// <summary>
	/// Assigned once in the constructor and never replaced. GetItemState reaches it through the
	/// renderer attached to an item's parent strip.
	/// </summary>
	private ContextMenuManager contextMenuManager;
        private MenuStyle menuStyle;
        /// <summary>
        /// Fallback image size used by GetImageSize only when no manager is present; font-based
        /// enlargement can still grow it.
        /// </summary>
        internal static readonly Size ImageSizeDefault = new Size(16, 16);
        /// <summary>
        /// Cache for the check bitmap, filled on first use by Office2007CheckGlyph and then kept
        /// for the lifetime of the renderer.
        /// </summary>
        private System.Drawing.Bitmap office2007CheckGlyph;

        public ContextMenuManagerToolStripRenderer(ContextMenuManager contextMenuManager)
        {
            this.contextMenuManager = contextMenuManager;
        }

        /// <summary>
        /// Defers to the professional renderer, so submenu arrows keep the base look in every
        /// MenuStyle.
        /// </summary>
        protected override void OnRenderArrow(ToolStripArrowRenderEventArgs e)
        {
            base.OnRenderArrow(e);
        }

        /// <summary>
        /// Empty on purpose, like the other no-op overrides in this class: the professional
        /// renderer paints nothing for this part, and item visuals come entirely from DrawItem.
        /// </summary>
        protected override void OnRenderButtonBackground(ToolStripItemRenderEventArgs e)
        {
        }

        protected override void OnRenderDropDownButtonBackground(ToolStripItemRenderEventArgs e)
        {
        }

        protected override void OnRenderGrip(ToolStripGripRenderEventArgs e)
        {
        }

        /// <summary>
        /// The image margin is the column behind item images, painted once for the whole strip
        /// before the items draw over it; DrawImageArea decides its look per style.
        /// </summary>
        protected override void OnRenderImageMargin(ToolStripRenderEventArgs e)
        {
            this.DrawImageArea(e);
        }

        protected override void OnRenderItemBackground(ToolStripItemRenderEventArgs e)
        {
        }

        /// <summary>
        /// Check marks and check boxes are drawn inside the per-style item painters, so base check
        /// rendering is suppressed to avoid a second mark on top.
        /// </summary>
        protected override void OnRenderItemCheck(ToolStripItemImageRenderEventArgs e)
        {
        }

        /// <summary>
        /// Item images are scaled, copied and drawn by the item painters, which position them by
        /// DPI-scaled padding; the base image pass would draw them again.
        /// </summary>
        protected override void OnRenderItemImage(ToolStripItemImageRenderEventArgs e)
        {
        }

        /// <summary>
        /// Text and shortcut strings are drawn by DrawText from the item painters, so base text
        /// rendering must stay off or the text would appear twice.
        /// </summary>
        protected override void OnRenderItemText(ToolStripItemTextRenderEventArgs e)
        {
        }

        protected override void OnRenderLabelBackground(ToolStripItemRenderEventArgs e)
        {
        }

        /// <summary>
        /// Every menu item, selected or not, is fully drawn here: background, check, image and text
        /// all come from the DrawItem dispatch.
        /// </summary>
        protected override void OnRenderMenuItemBackground(ToolStripItemRenderEventArgs e)
        {
            this.DrawItem(e);
        }

        protected override void OnRenderOverflowButtonBackground(ToolStripItemRenderEventArgs e)
        {
        }

        /// <summary>
        /// Standard keeps the base separator. Every other style passes the separator to DrawItem,
        /// which works because ToolStripSeparatorRenderEventArgs derives from
        /// ToolStripItemRenderEventArgs; the painters then detect it through
        /// ItemDrawingInfo.IsSeparator.
        /// </summary>
        protected override void OnRenderSeparator(ToolStripSeparatorRenderEventArgs e)
        {
            if (this.Style == MenuStyle.Standard)
                base.OnRenderSeparator(e);
            else
                this.DrawItem(e);
        }

        protected override void OnRenderSplitButtonBackground(ToolStripItemRenderEventArgs e)
        {
        }

        protected override void OnRenderStatusStripSizingGrip(ToolStripRenderEventArgs e)
        {
        }

        /// <summary>
        /// Clears the whole drop-down and draws its outer border; the items and image margin are
        /// painted afterwards on top of this.
        /// </summary>
        protected override void OnRenderToolStripBackground(ToolStripRenderEventArgs e)
        {
            MenuStyle style = this.Style;

            switch (style)
            {
                case MenuStyle.Standard:
                case MenuStyle.Office2000:
                    // Standard and Office2000 use the system control color with a raised 3D frame
                    // instead of a flat border line.
                    e.Graphics.Clear(SystemColors.Control);
                    ControlPaint.DrawBorder3D(e.Graphics, e.AffectedBounds, Border3DStyle.Raised, Border3DSide.All);
                    break;

                // System leaves the background untouched, so whatever the strip already holds
                // stays visible.
                case MenuStyle.System:
                    break;

                // WindowsVistaToolbar also leaves the background as it is.
                case MenuStyle.WindowsVistaToolbar:
                    break;

                case MenuStyle.Office2003:
                case MenuStyle.VisualStudio2005:
                case MenuStyle.Office2007:
                case MenuStyle.VisualStudio2008:
                case MenuStyle.ScenicRibbon:
				case MenuStyle.Office2010:
				case MenuStyle.Office2013:
                    // These styles all have a color table in MSColors, so the dropped-menu back
                    // color and the popup border come from the table matching the current style.
                    e.Graphics.Clear(this.MSColors.MenuDroppedBackColor);
				    Color menuBorder = this.MSColors.PopupMenuBorder;
				    ControlPaint.DrawBorder(e.Graphics, e.AffectedBounds,
					menuBorder, ButtonBorderStyle.Solid);

				    break;

                case MenuStyle.OfficeXP:
				    // OfficeXP has no table in MSColors (the property returns null for it), so its
				    // colors come straight from XPItemColor.
				    e.Graphics.Clear(Infragistics.Shared.XPItemColor.MenuDroppedBackColor);
				    Color xpMenuBorder = Infragistics.Shared.XPItemColor.MenuDroppedBorder;
				    ControlPaint.DrawBorder(e.Graphics, e.AffectedBounds,
					xpMenuBorder, ButtonBorderStyle.Solid);

				    break;

                case MenuStyle.OwnerStyled:
				
					// OwnerStyled first clears to the Office2013 table's back color, because
					// MSColors maps OwnerStyled to that table. The manager's event may then supply
					// an AppearanceData that overrides the fill and the border color.
					e.Graphics.Clear(this.MSColors.MenuDroppedBackColor);
                    AppearanceData appData = contextMenuManager.FireResolveOwnerStyledMenuAppearanceEvent();

                    // Only draw the background color if a property h/out a default value is set
                    //
                    if (appData.HavePropertiesBeenSet(AppearancePropFlags.BackColor | AppearancePropFlags.BackColor2))
                        Infragistics.Win.DrawUtility.DrawBackColor(null, e.Graphics, ref appData, e.AffectedBounds, e.AffectedBounds, true);

                    // Uses the appearance border color only when the event handler set it
                    // explicitly; otherwise the Office2013 popup border color is used.
                    Color customMenuBorder = appData.HasPropertyBeenSet(AppearancePropFlags.BorderColor) ? appData.BorderColor : this.MSColors.PopupMenuBorder;

                    ControlPaint.DrawBorder(e.Graphics, e.AffectedBounds,
                        customMenuBorder, ButtonBorderStyle.Solid);

                    break;

                default:
				    break;
            }

        }

        protected override void OnRenderToolStripBorder(ToolStripRenderEventArgs e)
        {
        }

        protected override void OnRenderToolStripContentPanelBackground(ToolStripContentPanelRenderEventArgs e)
        {
        }

        protected override void OnRenderToolStripPanelBackground(ToolStripPanelRenderEventArgs e)
        {
        }

        protected override void OnRenderToolStripStatusLabelBackground(ToolStripItemRenderEventArgs e)
        {
        }

        /// <summary>
        /// Width kept free at the right of the text in left-to-right layouts for a submenu arrow.
        /// It is a fixed 16 pixels, not passed through DPI scaling, and is 0 when RequiresArrowArea
        /// is false.
        /// </summary>
        protected int ArrowAreaWidth
        {
            get
            {
                if (!this.RequiresArrowArea)
                    return 0;

                return 16;
            }
        }

        /// <summary>
        /// Maps Style to a shared color table. OwnerStyled borrows the Office2013 table. Standard,
        /// Office2000, OfficeXP, System, WindowsVistaToolbar and any other value get null, so only
        /// the styles listed here may read colors from this property.
        /// </summary>
        internal MicrosoftColorTable MSColors
        {
            get
            {
                if (this.Style == MenuStyle.Office2003)
                    return Office2003ColorTable.Colors;

                if (this.Style == MenuStyle.VisualStudio2005)
                    return VisualStudio2005ColorTable.Colors;

                if (this.Style == MenuStyle.Office2007)
                    return Office2007ColorTable.Colors;

                if (this.Style == MenuStyle.VisualStudio2008)
                    return VisualStudio2008ColorTable.Colors;

                if (this.Style == MenuStyle.ScenicRibbon)
                    return ScenicRibbonColorTable.Colors;

				if (this.Style == MenuStyle.Office2010)
					return Office2010ColorTable.Colors;

				if (this.Style == MenuStyle.Office2013)
					return Office2013ColorTable.Colors;
                
                if (this.Style == MenuStyle.OwnerStyled)
					return Office2013ColorTable.Colors;

                return null;
            }
        }

        /// <summary>
        /// Loads the check bitmap the first time it is asked for. GetManifestResourceStream(Type,
        /// string) resolves the name relative to the namespace of UltraControlBase inside that
        /// type's assembly.
        /// </summary>
        internal System.Drawing.Bitmap Office2007CheckGlyph
        {
            get
            {
                if (this.office2007CheckGlyph == null)
                {
                    // use the type of any class in the assembly
                    Type type = typeof(Infragistics.Win.UltraControlBase);

                    // load the glyph (assumes its an embedded resource)
                    System.IO.Stream stream = type.Module.Assembly.GetManifestResourceStream(type, @"Graphics.Glyphs.ContextMenu.Office2007ContextMenuCheckGlyph.bmp");
                    // The stream is not disposed: a Bitmap built from a stream needs that stream
                    // to stay open for the bitmap's lifetime.
                    this.office2007CheckGlyph = new System.Drawing.Bitmap(stream);

                    // make the magenta portions transparent
                    this.office2007CheckGlyph.MakeTransparent(Color.Magenta);
                }
                // The same instance is returned every time. Callers draw it with
                // DrawImageUnscaled, so its on-screen size is its pixel size whatever the DPI.
                return this.office2007CheckGlyph;
            }
        }

		/// <summary>
		/// Horizontal gap in pixels, not DPI scaled, that the separator painters add to the image
		/// column width to find where a separator line starts. Draw2008Item also uses it to widen
		/// the text rectangle. For example, Office2003 with a 16x16 image at 96 DPI has an image
		/// area width of 23, so separators start 8 + 23 = 31 pixels in.
		/// </summary>
		protected virtual int PreTextSpace
		{
			get
			{
                switch (this.Style)
                {
                    case MenuStyle.Office2000:
						return 2;

                    case MenuStyle.OfficeXP:
                    case MenuStyle.Office2003:
                    case MenuStyle.VisualStudio2005:
                    case MenuStyle.Office2007:
                    case MenuStyle.VisualStudio2008:
                    case MenuStyle.ScenicRibbon:
                    case MenuStyle.Office2010:
                    case MenuStyle.Office2013:
						return 8;

                    default:
						return 7;
				}
			}
		}

        /// <summary>
        /// True only when the OS supports themes, a theme is active and the application's controls
        /// are themed. DrawImageArea uses it to choose the VisualStudio2005 gradient blend.
        /// </summary>
        internal static bool ThemesActive
        {
            get
            {
				return
					XPThemes.ThemesSupported && 
					XPThemes.IsThemeActive &&
					XPThemes.AppControlsThemeThemed;
            }
        }

        /// <summary>
        /// Read on every paint callback, so assigning a new value changes the look at the next
        /// repaint without rebuilding the renderer.
        /// </summary>
        public MenuStyle Style
        {
            get
            {
                return this.menuStyle;
            }
            set
            {
                this.menuStyle = value;
            }
        }

	    /// <summary>
	    /// Returns a new image scaled to imageSize, which the caller owns and must dispose. When
	    /// asked, MakeTransparent() clears the bitmap's default transparent color. Any exception
	    /// from it is swallowed, so the image is then drawn opaque instead of aborting the paint.
	    /// </summary>
	    private static Image CopyImageHelper(Image original, Size imageSize, bool makeTransparent)
	    {
		// CopyImage may return a type other than Bitmap, so the transparency step below checks the
		// type before casting.
		Image img = DrawUtility.CopyImage(original, null, imageSize);

		if (makeTransparent && img is Bitmap)
		{
		    try
		    {
			((Bitmap)img).MakeTransparent();
		    }
		    catch { }
		}
		return img;
	    }

	    /// <summary>
	    /// Reuses an existing pen by changing its color and width, so each painter can draw several
	    /// colored lines with one pen and dispose it once at the end. Only when no pen exists yet
	    /// is a new one created.
	    /// </summary>
	    private static Pen CreatePen( Pen oldPen, Color color, float width )
	    {
		if (oldPen == null) 
		{
		    return Infragistics.Shared.Utilities.CreatePen(color, width);
		}
		// On the reuse path the color goes through GetNonSystemColor before being stored on the
		// pen.
		oldPen.Color = Infragistics.Shared.Utilities.GetNonSystemColor(color);
		oldPen.Width = width;
		return oldPen;
	    }

	    /// <summary>
	    /// Draws img in the disabled look at destination and does nothing when the image or
	    /// graphics is null. An image whose size differs from imgSize is first drawn scaled into a
	    /// temporary bitmap compatible with g. That temporary bitmap and its Graphics are disposed
	    /// in the finally block even if drawing throws.
	    /// </summary>
	    private static void DrawDisabledImage(Graphics g, Image img, Point destination, Size imgSize)
	    {
		if (img == null || g == null) 
		{
		    return;
		}

		Image image = img;
		Image toDispose = null;
		Graphics gToDispose = null;
		try
		{
		    // A matching size skips the temporary bitmap entirely, so the caller's image is drawn
		    // disabled directly with no extra allocation.
		    if (image.Size != imgSize)
		    {
			toDispose = new Bitmap(imgSize.Width, imgSize.Height, g);
			gToDispose = Graphics.FromImage(toDispose);
			gToDispose.DrawImage(image, 0, 0, imgSize.Width, imgSize.Height);
			image = toDispose;
		    }
		    DrawUtility.DrawImageDisabled(g, image, destination.X, destination.Y, Color.Transparent);
		}
		finally
		{
		    if (toDispose != null)
		    {
			toDispose.Dispose();
		    }
		    if (gToDispose != null)
		    {
			gToDispose.Dispose();
		    }
		}
	    }
	    
	    /// <summary>
	    /// ControlPaint.DrawMenuGlyph draws a black glyph on white. The glyph is rendered into an
	    /// offscreen bitmap, then copied through a color remap that turns black into foreColor and
	    /// white into transparent, so the mark takes the menu's text color and the background
	    /// painted beneath shows through.
	    /// </summary>
	    protected static void DrawMenuGlyph(Graphics g, Rectangle rect, MenuGlyph glyph, Color foreColor)
	    {
		Bitmap overlayBitmap = null;
		Graphics overlayBitmapGraphics = null;

		Graphics newGraphics = null;
		Bitmap newBitmap = null;

		ImageAttributes newImageAttributes = null;
		try
		{
		    // Both offscreen bitmaps take rect's size and are created compatible with g. For
		    // example, a 16x16 check rectangle gives two 16x16 bitmaps.
		    overlayBitmap = new Bitmap(rect.Width, rect.Height, g);
		    overlayBitmapGraphics = Graphics.FromImage(overlayBitmap);
		    Rectangle overlayRect = new Rectangle(0, 0, rect.Width, rect.Height);

		    ControlPaint.DrawMenuGlyph(overlayBitmapGraphics, overlayRect, glyph);

		    newBitmap = new Bitmap(rect.Width, rect.Height, g);
		    newGraphics = Graphics.FromImage(newBitmap);

		    newImageAttributes = new ImageAttributes();
		    ColorMap blackToForeColor = new ColorMap();
		    blackToForeColor.OldColor = Color.Black;
		    blackToForeColor.NewColor = foreColor;

		    ColorMap whiteToTransparent = new ColorMap();
		    whiteToTransparent.OldColor = Color.White;
		    whiteToTransparent.NewColor = Color.Transparent;

		    newImageAttributes.SetRemapTable(new ColorMap[]{blackToForeColor, whiteToTransparent});

		    newGraphics.DrawImage(overlayBitmap, overlayRect, 0, 0, rect.Width, rect.Height, GraphicsUnit.Pixel, newImageAttributes);

		    // rect is a copy, so this one-pixel shift to the right only moves where the recolored
		    // glyph is placed on g.
		    rect.X += 1;

		    // Drawn unscaled, so the glyph keeps the pixel size it was rendered at inside the
		    // offscreen bitmap.
		    g.DrawImageUnscaled(newBitmap, rect);

		}
		finally
		{
		    // All five GDI objects are released here whether or not drawing threw. The null checks
		    // cover a failure partway through allocation.
		    if (newBitmap != null)
			newBitmap.Dispose();

		    if (newGraphics != null)
			newGraphics.Dispose();

		    if (newImageAttributes != null)
			newImageAttributes.Dispose();

		    if (overlayBitmap != null)
			overlayBitmap.Dispose();

		    if (overlayBitmapGraphics != null)
			overlayBitmapGraphics.Dispose();
		}


	    }

	    /// <summary>
	    /// The caller's StringFormat is modified: its Alignment is rewritten for the item text and
	    /// again for the shortcut. Callers therefore pass a fresh format from GetStringFormat and
	    /// dispose it afterwards.
	    /// </summary>
	    protected void DrawText(Graphics g, ToolStripItem item, Color foreColor, Rectangle textRect, StringFormat stringFormat)
	    {
            // This method handles drawing the text and optionally the shortcut, which is done on the left
            // hand side in case this thread is in a right to left language context

		Font scaledZoomedMenuFont = SystemInformation.MenuFont;
            Font menuFontToDispose = scaledZoomedMenuFont;
            Font scaledZoomedScaledFontToDispose = null;
            try
            {
                // The same combined zoom and DPI factor that GetImageSize uses through
                // GetScaledZoomedMenuFont, so the text grows in step with the image column.
                float? combinedZoomFactorAndDpiScalingFactor = this.GetCombinedZoomFactorAndDpiScalingFactorResolved();
                if (combinedZoomFactorAndDpiScalingFactor != null)
                {
					scaledZoomedScaledFontToDispose = Infragistics.Shared.Utilities.GetFontForZoomFactor(scaledZoomedMenuFont, combinedZoomFactorAndDpiScalingFactor.Value, false);
					scaledZoomedMenuFont = scaledZoomedScaledFontToDispose;
                }

                RectangleF textRectF = new RectangleF(textRect.X, textRect.Y, textRect.Width, textRect.Height);
				// The text rectangle is shifted by half a pixel before drawing.
				textRectF.Offset(.5f, .5f);
				using (SolidBrush solidBrush = Infragistics.Shared.Utilities.CreateSolidBrush( foreColor ))
				{
					bool showShortcuts = this.contextMenuManager.ShowShortcuts;
					// The item text and the shortcut always get opposite alignments. With
					// shortcuts shown, right-to-left swaps which one is Near and which is Far.
					// With shortcuts hidden, the text is Near in either direction.
					if (showShortcuts && this.contextMenuManager.IsRightToLeft)
						stringFormat.Alignment = StringAlignment.Far;
					else
						stringFormat.Alignment = StringAlignment.Near;
					DrawUtility.DrawString(g, item.Text, scaledZoomedMenuFont, solidBrush, textRectF, stringFormat);

				if (showShortcuts)
				{
                    // An item without a shortcut gives a null or empty string, in which case only
                    // the text is drawn.
                    string str = ContextMenuManager.GetShortcutKeyDisplayString(item);
					if (!string.IsNullOrEmpty(str))
					{
						if (this.contextMenuManager.IsRightToLeft)
							stringFormat.Alignment = StringAlignment.Near;
						else
							stringFormat.Alignment = StringAlignment.Far;
						DrawUtility.DrawString(g, str, scaledZoomedMenuFont, solidBrush, textRectF, stringFormat);
					}
				}
			}
                }
            finally
            {
                // Both the scaled font and the menu font taken at the start are disposed, even
                // when drawing throws.
                if (scaledZoomedScaledFontToDispose != null)
				    scaledZoomedScaledFontToDispose.Dispose();
                menuFontToDispose.Dispose();
            }
	    }

	    /// <summary>
	    /// Paints the image margin column for styles that have one. Each branch insets
	    /// AffectedBounds and returns without painting if the inset leaves no area; for example,
	    /// bounds 3 pixels high become -1 high after the 4-pixel trim.
	    /// </summary>
	    private void DrawImageArea(ToolStripRenderEventArgs e)
        {
            MenuStyle style = this.Style;

            switch (style)
            {
                case MenuStyle.Standard:
                    break;

                case MenuStyle.Office2003:
                case MenuStyle.VisualStudio2005:
                case MenuStyle.Office2007:
                case MenuStyle.ScenicRibbon:
				case MenuStyle.Office2010:
				case MenuStyle.Office2013:
                    // For these styles the margin is shifted one pixel right and trimmed two
                    // pixels at top and bottom, then filled with a horizontal light-to-dark
                    // gradient from the current style's table.
                    Rectangle imageRect = e.AffectedBounds;
                    imageRect.X++;
                        imageRect.Y += 2;
                        imageRect.Height -= 4;

                        if (imageRect.Height <= 0 || imageRect.Width <= 0)
                            return;

                        LinearGradientBrush imageBrush = new LinearGradientBrush(imageRect, this.MSColors.MenuIconAreaGradientLight,
                            this.MSColors.MenuIconAreaGradientDark, LinearGradientMode.Horizontal);
					try
					{
						// With VisualStudio2005 and themes active, the blend keeps the light color
						// through most of the width and then ramps. Factor 0.1 at the midpoint and
						// 0.35 at 60% give way to the full dark color at 95%.
						if (this.Style == MenuStyle.VisualStudio2005 && ThemesActive)
						{
							Blend blend = new Blend();

							float[] factors = new float[5] { 0f, 0.1f, 0.35f, 1f, 1f };
							float[] positions = new float[5] { 0f, 0.5f, 0.6f, 0.95f, 1f };

							blend.Factors = factors;
							blend.Positions = positions;
							imageBrush.Blend = blend;
						}
						e.Graphics.FillRectangle(imageBrush, imageRect);
					}
					finally
					{
						if (imageBrush != null)
							imageBrush.Dispose();
					}
					break;

                // VisualStudio2008 insets two pixels on the left and reads its own table directly
                // rather than going through MSColors.
                case MenuStyle.VisualStudio2008:

                    Rectangle iconAreaRect = e.AffectedBounds;
                    iconAreaRect.X += 2;
                    iconAreaRect.Y += 2;
                    iconAreaRect.Height -= 4;

                    if (iconAreaRect.Height <= 0 || iconAreaRect.Width <= 0)
                        return;

                    // The brush rectangle starts one pixel left of the filled area and is one
                    // pixel wider, so the gradient is laid out over a slightly larger span than
                    // the pixels actually filled.
                    LinearGradientBrush iconAreaBrush = new LinearGradientBrush(new Rectangle(iconAreaRect.X - 1, iconAreaRect.Y, iconAreaRect.Width + 1, iconAreaRect.Height), VisualStudio2008ColorTable.Colors.MenuIconAreaGradientLight, VisualStudio2008ColorTable.Colors.MenuIconAreaGradientDark, LinearGradientMode.Horizontal);
                    try
                    {
                        e.Graphics.FillRectangle(iconAreaBrush, iconAreaRect);
                    }
                    finally
                    {
                        if (iconAreaBrush != null)
                            iconAreaBrush.Dispose();
                    }

                    Pen separatorLine = new Pen(VisualStudio2008ColorTable.Colors.MenuIconAreaSeparator);

                    try
                    {
                        // The separator line sits on the margin's Right coordinate, just past the
                        // filled pixels, and ends one pixel above Bottom.
                        e.Graphics.DrawLine(separatorLine, iconAreaRect.Right, iconAreaRect.Top, iconAreaRect.Right, iconAreaRect.Bottom - 1);
                    }
                    finally
                    {
                        if (separatorLine != null)
                            separatorLine.Dispose();
                    }

                    Pen separatorAccentLine = new Pen(Color.White);

                    try
                    {
                        // A white accent line one pixel further right pairs with the separator to
                        // give an etched edge between the margin and the text area.
                        e.Graphics.DrawLine(separatorAccentLine, iconAreaRect.Right + 1, iconAreaRect.Top, iconAreaRect.Right + 1, iconAreaRect.Bottom - 1);
                    }
                    finally
                    {
                        if (separatorAccentLine != null)
                            separatorAccentLine.Dispose();
                    }
                    break;



                case MenuStyle.Office2000:
					// Doing nothing is needed for Office2000 rendering mode.
				    break;

                case MenuStyle.OwnerStyled:
					// Doing nothing is needed for OwnerStyled rendering mode.
				    break;

                // OfficeXP, System, WindowsVistaToolbar and any other unlisted style get a flat
                // XPItemColor margin, inset two pixels on the left and at top and bottom and one
                // pixel narrower.
                default:
                    Rectangle defaultAreaRect = e.AffectedBounds;
                        defaultAreaRect.X += 2;
                        defaultAreaRect.Y += 2;
                        defaultAreaRect.Width--;
                        defaultAreaRect.Height -= 4;

                        if (defaultAreaRect.Height <= 0 || defaultAreaRect.Width <= 0)
                            return;

                        FillRect(e.Graphics, defaultAreaRect, XPItemColor.MenuIconArea);
                        break;
            }
        }

        /// <summary>
        /// Chooses the per-style item painter. Office2003, VisualStudio2005, Office2007,
        /// ScenicRibbon, Office2010 and Office2013 share Draw2003Item, and unlisted styles such as
        /// OfficeXP use DrawXPItem.
        /// </summary>
        private void DrawItem(ToolStripItemRenderEventArgs e)
        {
            switch (this.Style)
            {
                case MenuStyle.Standard:
                    this.DrawStandardItem(e);
                    break;

                case MenuStyle.Office2000:
                    this.Draw2000Item(e);
                    break;

                case MenuStyle.Office2003:
                case MenuStyle.VisualStudio2005:
                case MenuStyle.Office2007:
                case MenuStyle.ScenicRibbon:
				case MenuStyle.Office2010:
				case MenuStyle.Office2013:
                    this.Draw2003Item(e);
                    break;

                case MenuStyle.VisualStudio2008:
                    this.Draw2008Item(e);
                    break;

                case MenuStyle.OwnerStyled:
                    this.DrawOwnerStyledItem(e);
                    break;

                default:
                    this.DrawXPItem(e);
                    break;
            }
        }

        /// <summary>
        /// Standard look. The whole row is filled with Highlight when selected or Menu otherwise,
        /// then the image or a check glyph is drawn, then the text. Separators never reach here
        /// because OnRenderSeparator sends Standard separators to the base renderer.
        /// </summary>
        private void DrawStandardItem(ToolStripItemRenderEventArgs e) 
		{
			ItemDrawingInfo info = new ItemDrawingInfo(e.Item, this.contextMenuManager);
			Rectangle imageRect = info.ContentRectangle;
			Size handleImageSize = this.GetImageSize();
			Size imageAreaSize = this.GetImageAreaSize();

			// Display selected rect
			if (info.Selected) 
			{
				FillRect(e.Graphics, imageRect, SystemColors.Highlight);
			}
			else 
			{
				FillRect(e.Graphics, imageRect, SystemColors.Menu);
			}

				// Only the width of imageAreaSize is used afterwards; the height is set to the row
				// height.
				imageAreaSize.Height = imageRect.Height;

			Pen frame = null;
			
			bool mirrorVertical = this.contextMenuManager.IsRightToLeft;
			Image img = info.GetImage();
			Point imageP = imageRect.Location;
			// In right-to-left layouts the image origin is reflected across the row, then moved
			// left by the image width and a DPI-scaled 4-pixel margin, so the image sits just
			// inside the right edge.
			if (mirrorVertical)
			{
				UIElementDrawParams.MirrorPoint(imageRect, ref imageP);
				imageP.X -= handleImageSize.Width;
				// make sure there's a margin between image and right edge of controlrect					
				imageP.X -= DpiUtilities.ConvertToScaledDpi(info.Control, 4);
			}
			int imagePadding = DpiUtilities.ConvertToScaledDpi(info.Control, 2);
			Rectangle imageX = 
				new Rectangle(imageP.X + imagePadding, imageP.Y + imagePadding, handleImageSize.Width, handleImageSize.Height);

			// Display image?
			if (img != null)
			{
				Image toDispose = null;

				try
				{
					Image imageToDraw = img;
					// Only bitmaps are copied through CopyImageHelper, which scales them and may
					// apply transparency. Other Image types are drawn directly and scaled by
					// DrawImage to the image rectangle.
					if (imageToDraw is Bitmap)
					{
						imageToDraw = toDispose = CopyImageHelper(imageToDraw, handleImageSize, info.MakeImageTransparent);
					}

					if (info.Enabled )
						e.Graphics.DrawImage(imageToDraw, imageX.X, imageX.Y, imageX.Width, imageX.Height);
					else
						DrawDisabledImage(e.Graphics, imageToDraw, imageX.Location, imageX.Size);
				}
				finally
				{
					if (toDispose != null)
						toDispose.Dispose();
				}
			} 
			else if (info.Checked) 
			{
				Color foreColor = info.Selected ? SystemColors.HighlightText : SystemColors.MenuText;
					
				DrawMenuGlyph(e.Graphics, imageX, MenuGlyph.Checkmark, foreColor);
			}

			// Builds the text rectangle from the row. The image column width is always removed. In
			// left-to-right layouts X also moves past that column and the arrow area is reserved.
			// For example, a 200-wide row with a 20-wide image area and arrows starts text at 20
			// with width 164. In right-to-left only the width shrinks.
			imageRect.Width -= imageAreaSize.Width;

			if (!mirrorVertical)
			{
				imageRect.X += imageAreaSize.Width;
				imageRect.Width -= this.ArrowAreaWidth;
			}

			if (info.Selected) 
			{
				if (info.Checked || img != null) 
				{
					FillRect(e.Graphics, imageRect, SystemColors.Highlight);
				}
            }

            // Display text
            Color color;
            // Disabled wins over selected, so a highlighted disabled item still gets GrayText.
            if (!info.Enabled)
                color = SystemColors.GrayText;
            else if (info.Selected )
                color = SystemColors.HighlightText;
            else 
				color = SystemColors.MenuText;

		using (StringFormat stringFormat = this.GetStringFormat(info.Selected))
		{
			this.DrawText(e.Graphics, e.Item, color, imageRect, stringFormat);
		}

		if (frame != null)
			frame.Dispose();
		}

		/// <summary>
		/// Office2000 look: a Control-colored row with a beveled box around the image or check, and
		/// a highlight that covers only the text area when an image or check is present.
		/// </summary>
		private void Draw2000Item(ToolStripItemRenderEventArgs e)
        {
            ItemDrawingInfo info = new ItemDrawingInfo(e.Item, this.contextMenuManager);
            Rectangle contentRect = info.ContentRectangle;
            Size handleImageSize = this.GetImageSize();
            Size imageAreaSize = this.GetImageAreaSize();

            imageAreaSize.Height = info.ContentRectangle.Height;

            Pen pen = null;
            bool isRightToLeft = this.contextMenuManager.IsRightToLeft;
            // Separator
            if (info.IsSeparator)
            {
                // Default the background to the control background color
                // Draw a bottom line
                FillRect(e.Graphics, contentRect, SystemColors.Control);

                // A separator is indented by a DPI-scaled 12 pixels and drawn at the row's
                // vertical middle. The dark line and the light line one pixel below give an etched
                // groove. In right-to-left the indented rectangle is mirrored within the item's
                // content rectangle.
                int pad = DpiUtilities.ConvertToScaledDpi(info.Control, 12);
                contentRect.X += pad;
                contentRect.Width -= pad;

                int top = contentRect.Top + contentRect.Height / 2;
                pen = CreatePen(pen, SystemColors.ControlDark, 1);

                if (isRightToLeft)
                    UIElementDrawParams.MirrorRect(e.Item.ContentRectangle, ref contentRect, false);

                e.Graphics.DrawLine(pen, contentRect.Left, top, contentRect.Right, top);
                top++;
                pen = CreatePen(pen, SystemColors.ControlLightLight, 1);
                e.Graphics.DrawLine(pen, contentRect.Left, top, contentRect.Right, top);

                pen.Dispose();
                return;
            }

            // Display image area and image?
            Image image = info.GetImage();
            // A selected item with neither image nor check gets a full-width highlight. In every
            // other case the row starts as Control, and the highlight is added only over the text
            // area further down, leaving the image column in Control.
            if (image == null && !info.Checked && info.Selected)
            {
                // if no image, --and-- we are not checked, then draw the 
                // complete background as Highlight, otherwise we will
                // have a Control background area (image area).
                FillRect(e.Graphics, contentRect, SystemColors.Highlight);
            }
            else
            {
                FillRect(e.Graphics, contentRect, SystemColors.Control);
            }

            Point imageP = contentRect.Location;
            if (isRightToLeft)
            {
                UIElementDrawParams.MirrorPoint(contentRect, ref imageP);
                imageP.X -= handleImageSize.Width;
                // make sure there's a margin between image and right edge of controlrect					
                imageP.X -= DpiUtilities.ConvertToScaledDpi(info.Control, 4);
            }

            // draw border around image and image area if checked
            if (info.Checked || (info.Selected && image != null))
            {
                // The box is two pixels larger than the image. Because its right and bottom lines
                // are drawn on the Right and Bottom coordinates, a 16x16 image gets a frame
                // spanning 19 pixels each way.
                Rectangle imageRect = new Rectangle(imageP.X, imageP.Y, handleImageSize.Width + 2, handleImageSize.Height + 2);
				// A checked item gets a 50% hatch of Control and ControlLightLight inside the box,
				// and its dark top-left with light bottom-right edges give a sunken look. A
				// selected unchecked item with an image gets the reverse colors, giving a raised
				// look.
				if (info.Checked)
				{
					using (HatchBrush brush = new HatchBrush(
						HatchStyle.Percent50,
                        Utilities.GetNonSystemColor(SystemColors.Control),
                        Utilities.GetNonSystemColor(SystemColors.ControlLightLight)))
					{
						e.Graphics.FillRectangle(brush, imageRect);
					}
				}

                if (info.Checked)
				pen = CreatePen(pen, SystemColors.ControlDark, 1);
				else
					pen = CreatePen(pen, SystemColors.ControlLightLight, 1);
                e.Graphics.DrawLine(pen, imageRect.Left, imageRect.Top, imageRect.Right - 1, imageRect.Top);
                e.Graphics.DrawLine(pen, imageRect.Left, imageRect.Top, imageRect.Left, imageRect.Bottom - 1);
                
                if (info.Checked)
				pen = CreatePen(pen, SystemColors.ControlLightLight, 1);
				else
					pen = CreatePen(pen, SystemColors.ControlDark, 1);

                e.Graphics.DrawLine(pen, imageRect.Right, imageRect.Top, imageRect.Right, imageRect.Bottom);
                e.Graphics.DrawLine(pen, imageRect.Left, imageRect.Bottom, imageRect.Right, imageRect.Bottom);
            }

            // Image area is drawn offset to item, 
            // so image is always drawn this way so render correctly.
            Rectangle imgRect = new Rectangle(imageP.X + 1, imageP.Y + 1, handleImageSize.Width, handleImageSize.Height);
            // The image sits one pixel inside the box. When checked it moves one more pixel right
            // and down, so a checked item looks pressed in.
            if (info.Checked)
            {
                imgRect.Offset(1, 1);
            }
            if (image != null)
            {
                Image imageToDraw = image;
                Image toDispose = null;
                try
                {
                    if (imageToDraw is Bitmap)
                    {
                        imageToDraw = toDispose = CopyImageHelper(imageToDraw, handleImageSize, info.MakeImageTransparent);
                    }

                    if (info.Enabled )
						e.Graphics.DrawImage(imageToDraw, imgRect.X, imgRect.Y, imgRect.Width, imgRect.Height);
					else
						DrawDisabledImage(e.Graphics, imageToDraw, imgRect.Location, imgRect.Size);

                }
                finally
                {
                    if (toDispose != null)
                        toDispose.Dispose();
                }
            }
            else if (info.Checked)
            {
                Color color = SystemColors.MenuText;
                DrawMenuGlyph(e.Graphics, imgRect, MenuGlyph.Checkmark, color);
            }

            contentRect.Width -= imageAreaSize.Width;

            if (!isRightToLeft)
            {
                contentRect.X += imageAreaSize.Width;
                contentRect.Width -= this.ArrowAreaWidth;
            }

            // This is the partial highlight that completes the case chosen earlier: an image or
            // check keeps its Control column, and only the text area turns Highlight.
            if (info.Selected)
            {
                // use this for hightlight instead of checked image rect - we need selected rect including image area /text area
                if (info.Checked || image != null)
                {
                    FillRect(e.Graphics, contentRect, SystemColors.Highlight);
                }
            }

            // Display text
            Color foreColor;
            if (!info.Enabled)
                foreColor = SystemColors.GrayText;
            else if (info.Selected)
                foreColor = SystemColors.HighlightText;
            else
                foreColor = SystemColors.ControlText;

			using (StringFormat stringFormat = this.GetStringFormat(info.Selected))
			{
				this.DrawText(e.Graphics, e.Item, foreColor, contentRect, stringFormat);
			}

			if (pen != null)
				pen.Dispose();
		}

        /// <summary>
        /// Shared painter for the Office-like styles listed in DrawItem. The row is inset by one
        /// pixel on each side. It then draws the selection highlight for the current style, a
        /// separator line or the check box, the image or check glyph, and the text with
        /// style-specific colors.
        /// </summary>
        private void Draw2003Item(ToolStripItemRenderEventArgs e)
        {
            ItemDrawingInfo info = new ItemDrawingInfo(e.Item, this.contextMenuManager);
            Rectangle contentRect = info.ContentRectangle;
            bool isBottomItem = this.IsBottomItem(e.Item);

            Size handleImageSize = this.GetImageSize();
            Size imageAreaSize = this.GetImageAreaSize();
            imageAreaSize.Height = info.ContentRectangle.Height;
            Pen pen = null;
            bool isRightToLeft = this.contextMenuManager.IsRightToLeft;
            Control sourceControl = info.Control;

            // Always inset by 1 pixel in x,width direction
            contentRect.Width -= 2;
            contentRect.X += 1;

            // Mouse over button highlighting
            if ((info.IsSeparator == false) && (info.Selected == true))
            {
                // Only non-separator selected items get a highlight. Each style below has its own
                // look, and the default branch serves Office2003 and VisualStudio2005.
                switch (this.Style)
                {
                    case MenuStyle.Office2007:
                    case MenuStyle.ScenicRibbon:
                        // The idea here is that we draw the gradient for the selected item
                        // at the whole width/height of the highlighted item's rectangle. Then
                        // we want to draw a selective glass over the top of it by calculating
                        // a rectangle around the glass and then making a blend
                        // to apply to the brush that we draw with
                        float glassCurve = 0.5f;

                        // Both Office2007 and ScenicRibbon take these colors from the Office2007
                        // table. Blend factors 0, 0, 1 at positions 0, 0.5, 1 keep the top half at
                        // the dark color and ramp to the light color over the bottom half.
                        LinearGradientBrush lgb = new LinearGradientBrush(contentRect, Office2007ColorTable.Colors.ButtonHighlightGradientDark, Office2007ColorTable.Colors.ButtonHighlightGradientLight, LinearGradientMode.Vertical);
                        Blend blnd = new Blend(3);
                        blnd.Positions = new float[] { 0.0f, glassCurve, 1.0f };
                        blnd.Factors = new float[] { 0.0f, 0.0f, 1.0f };

                        lgb.Blend = blnd;

                        e.Graphics.FillRectangle(lgb, contentRect);

                        Rectangle glassRectangle = contentRect;
                        // The glass overlay covers the top half of the row, for example 11 of 22
                        // pixels. It fades from nearly opaque white (alpha 240) to faint white
                        // (alpha 50).
                        glassRectangle.Height = (int)(glassRectangle.Height * glassCurve);

                        int whiteHighlightAlpha = 240;
                        int whiteShadowAlpha = 50;

                        Color whiteHighlight = Color.FromArgb(whiteHighlightAlpha, Color.White);
                        Color whiteShadow = Color.FromArgb(whiteShadowAlpha, Color.White);

                        LinearGradientBrush glassBrush = new LinearGradientBrush(glassRectangle, whiteHighlight, whiteShadow, LinearGradientMode.Vertical);
                        e.Graphics.FillRectangle(glassBrush, glassRectangle);

                        lgb.Dispose();
                        glassBrush.Dispose();

                        DrawUtility.DrawOffice2007RibbonButtonBorders(e.Graphics, contentRect, contentRect, Infragistics.Win.Corners.None, Office2007ColorTable.Colors.ButtonHighlightBorderGradientDark, Office2007ColorTable.Colors.ButtonHighlightBorderGradientLight, Office2007ColorTable.Colors.ButtonHighlightBorderInner);

                        break;
					case MenuStyle.Office2010:
					// The idea here is that we draw the gradient for the selected item
					// at the whole width/height of the highlighted item's rectangle. Then
					// we want to draw a selective glass over the top of it by calculating
					// a rectangle around the glass and then making a blend
					// to apply to the brush that we draw with
					glassCurve = 0.5f;

					// Office2010 repeats the glass highlight with colors from MSColors, which
					// holds the Office2010 table for this style, and then uses the Office2010
					// border routine.
					lgb = new LinearGradientBrush(contentRect, this.MSColors.ButtonHighlightGradientDark, this.MSColors.ButtonHighlightGradientLight, LinearGradientMode.Vertical);
					blnd = new Blend(3);
					blnd.Positions = new float[] { 0.0f, glassCurve, 1.0f };
					blnd.Factors = new float[] { 0.0f, 0.0f, 1.0f };

					lgb.Blend = blnd;

					e.Graphics.FillRectangle(lgb, contentRect);

					glassRectangle = contentRect;
					glassRectangle.Height = (int)(glassRectangle.Height * glassCurve);

					whiteHighlightAlpha = 240;
					whiteShadowAlpha = 50;

					whiteHighlight = Color.FromArgb(whiteHighlightAlpha, Color.White);
					whiteShadow = Color.FromArgb(whiteShadowAlpha, Color.White);

					glassBrush = new LinearGradientBrush(glassRectangle, whiteHighlight, whiteShadow, LinearGradientMode.Vertical);
					e.Graphics.FillRectangle(glassBrush, glassRectangle);

					lgb.Dispose();
					glassBrush.Dispose();

					DrawUtility.DrawOffice2010ButtonBorders(e.Graphics, contentRect, contentRect, Infragistics.Win.Corners.None, this.MSColors.ButtonHighlightBorderColor, this.MSColors.ButtonHighlightBorderInner);

					break;

				case MenuStyle.Office2013:
					// Office2013 uses a flat fill with no border or glass.
					FillRect(e.Graphics, contentRect, this.MSColors.MenuItemBackColor);

					break;

                    default:
                        // Office2003 and VisualStudio2005 get a flat highlight framed by the
                        // table's tool border color.
                        FillRect(e.Graphics, contentRect, this.MSColors.HighlightPopupMenuItem);
                        pen = CreatePen(pen, this.MSColors.ToolBorder, 1);
                        e.Graphics.DrawRectangle(pen, contentRect);
                        break;
                }
            }

            // Separator
            if (info.IsSeparator)
            {
                // Draw a bottom line
                int pad = this.PreTextSpace + imageAreaSize.Width;
                contentRect.X += pad;
                contentRect.Width -= pad;
                contentRect.Y += 1;

                Point start = contentRect.Location;
                Point end = start;
                end.X += contentRect.Width;
                if (isRightToLeft)
                {
                    UIElementDrawParams.MirrorPoint(info.ContentRectangle, ref start);
                    UIElementDrawParams.MirrorPoint(info.ContentRectangle, ref end);
                }
                pen = CreatePen(pen, this.MSColors.SeparatorDark, 1);
                e.Graphics.DrawLine(pen, start, end);
                pen.Dispose();
                return;
            }

			Point imageP = contentRect.Location;
			if (isRightToLeft)
			{
				UIElementDrawParams.MirrorPoint(contentRect, ref imageP);
                imageP.X -= handleImageSize.Width;
			}
			
			// Display checkstate background
			if (info.Checked)
			{
				// The check box starts one pixel right of the image origin, or three pixels left
				// of it in right-to-left layouts. It is three pixels larger than the image, so a
				// 16x16 image gives a 19x19 rectangle whose outline spans 20 pixels.
				int offset = isRightToLeft ? -3 : 1;

                Rectangle checkRect = new Rectangle(imageP.X + offset, imageP.Y + 1, handleImageSize.Width + 3, handleImageSize.Height + 3);
				if (info.Enabled)
				{
					MenuStyle compareStyle = this.Style;

					// Office2003 and VisualStudio2005 use the darker pressed color when the item
					// is selected and the lighter one otherwise. The other styles use their
					// table's image back color whatever the selection. A disabled item gets no
					// fill, only a GrayText outline.
					if (info.Selected && compareStyle != MenuStyle.Office2007 && compareStyle != MenuStyle.ScenicRibbon && compareStyle != MenuStyle.Office2010 && compareStyle != MenuStyle.Office2013)
						FillRect(e.Graphics, checkRect, this.MSColors.HighlightPressedGradientDark);
					else if (compareStyle == MenuStyle.Office2007)
						FillRect(e.Graphics, checkRect, Office2007ColorTable.Colors.ContextMenuImageBackColor);
					else if (compareStyle == MenuStyle.ScenicRibbon)
						FillRect(e.Graphics, checkRect, ScenicRibbonColorTable.Colors.ContextMenuImageBackColor);
					else if (compareStyle == MenuStyle.Office2010)
						FillRect(e.Graphics, checkRect, Office2010ColorTable.Colors.ContextMenuImageBackColor);
					else if (compareStyle == MenuStyle.Office2013)
						FillRect(e.Graphics, checkRect, Office2013ColorTable.Colors.ContextMenuImageBackColor);
					else
						FillRect(e.Graphics, checkRect, this.MSColors.HighlightPressedGradientLight);

					if (compareStyle == MenuStyle.Office2007)
						pen = CreatePen(pen, Office2007ColorTable.Colors.ColorBoxHotTrackedBorder1, 1);
					else if (compareStyle == MenuStyle.ScenicRibbon)
						pen = CreatePen(pen, ScenicRibbonColorTable.Colors.ContextMenuImageBorderColor, 1);
					else if (compareStyle == MenuStyle.Office2010)
						pen = CreatePen(pen, Office2010ColorTable.Colors.ContextMenuImageBorderColor, 1);
					else if (compareStyle == MenuStyle.Office2013)
						pen = CreatePen(pen, Office2013ColorTable.Colors.ContextMenuImageBorderColor, 1);
					else
						pen = CreatePen(pen, this.MSColors.PopupMenuBorder, 1);
				}
				else
					pen = CreatePen(pen, SystemColors.GrayText, 1);

				e.Graphics.DrawRectangle(pen, checkRect);
			}

			// The row shrinks by one pixel on every side before the text rectangle is derived from
			// it.
			contentRect.Inflate(-1, -1);

			// In right-to-left layouts the image moves a further DPI-scaled 4 pixels left, keeping
			// a margin from the right edge.
			if (isRightToLeft)
				imageP.X -= DpiUtilities.ConvertToScaledDpi(sourceControl, 4);

			Image img = info.GetImage();
			if (img != null)
			{
				Image toDispose = null;

				try
				{
					Image imageToDraw = img;
					if (imageToDraw is Bitmap)
					{
						imageToDraw = toDispose = CopyImageHelper(imageToDraw, handleImageSize, info.MakeImageTransparent);
					}

						// The image is placed a DPI-scaled 3 pixels from the image origin, so it
						// lands inside the check box drawn above.
						int imagePadding = DpiUtilities.ConvertToScaledDpi(sourceControl, 3);
						if (info.Enabled)
							e.Graphics.DrawImage(imageToDraw, imageP.X + imagePadding, imageP.Y + imagePadding, handleImageSize.Width, handleImageSize.Height);
						else
							DrawDisabledImage(e.Graphics, imageToDraw, new Point(imageP.X + imagePadding, imageP.Y + imagePadding), handleImageSize);
				}
				finally
				{
					if (toDispose != null)
						toDispose.Dispose();
				}
			}
			else if (info.Checked)
			{
				// Checked items without an image get the bitmap check in the newer styles, offset
				// two pixels and drawn at its own pixel size. Office2003 and VisualStudio2005
				// reach the default branch, which draws a vector checkmark.
				switch (this.Style)
				{
					case MenuStyle.Office2007:
					case MenuStyle.ScenicRibbon:
					case MenuStyle.Office2013:
					case MenuStyle.Office2010:
						Bitmap img2007 = this.Office2007CheckGlyph;
                        e.Graphics.DrawImageUnscaled(img2007, new Rectangle(imageP.X + 2, imageP.Y + 2, img2007.Width, img2007.Height));
						break;
					default:
						Color foreColor;
						if (this.Style == MenuStyle.Office2007)
							foreColor = Office2007ColorTable.Colors.ContextMenuForeColor;
						else if (this.Style == MenuStyle.ScenicRibbon)
							foreColor = ScenicRibbonColorTable.Colors.MenuItemForeColor;
						else if (this.Style == MenuStyle.Office2010)
							foreColor = Office2010ColorTable.Colors.MenuItemForeColor;
						else if (this.Style == MenuStyle.Office2013)
							foreColor = Office2013ColorTable.Colors.MenuItemForeColor;
						else
							foreColor = SystemColors.MenuText;
						
						DrawMenuGlyph(e.Graphics, new Rectangle(imageP.X + 3,
                            imageP.Y + 3, handleImageSize.Width, handleImageSize.Height),
                            MenuGlyph.Checkmark, foreColor);

						break;
				}
			}

			// Same text layout rule as the other painters: the image column is removed, and in
			// left-to-right layouts the arrow area is reserved as well.
			contentRect.Width -= imageAreaSize.Width;

			if (!isRightToLeft)
			{
				contentRect.X += imageAreaSize.Width;
				contentRect.Width -= this.ArrowAreaWidth;
			}

			// Display text

			Color color;
			// Selection does not change the text color in these styles. Disabled items use the
			// table's disabled color where one exists and GrayText otherwise, while Office2003 and
			// VisualStudio2005 use WindowText when enabled.
			if (!info.Enabled)
			{
				if (this.Style == MenuStyle.ScenicRibbon)
					color = ScenicRibbonColorTable.Colors.MenuItemForeColorDisabled;
				else if (this.Style == MenuStyle.Office2010)
					color = Office2010ColorTable.Colors.MenuItemForeColorDisabled;
				else if (this.Style == MenuStyle.Office2013)
					color = Office2013ColorTable.Colors.MenuItemForeColorDisabled;
				else
					color = SystemColors.GrayText;
			}
			else if (this.Style == MenuStyle.Office2007)
				color = Office2007ColorTable.Colors.ContextMenuForeColor;
			else if (this.Style == MenuStyle.ScenicRibbon)
				color = ScenicRibbonColorTable.Colors.MenuItemForeColor;
			else if (this.Style == MenuStyle.Office2010)
				color = Office2010ColorTable.Colors.MenuItemForeColor;
			else if (this.Style == MenuStyle.Office2013)
				color = Office2013ColorTable.Colors.MenuItemForeColor;
			else
				color = SystemColors.WindowText;

			using (StringFormat stringFormat = this.GetStringFormat(info.Selected))
			{
				this.DrawText(e.Graphics, e.Item, color, contentRect, stringFormat);
			}

			if (pen != null)
				pen.Dispose();
		}

		/// <summary>
		/// VisualStudio2008 look. Unlike Draw2003Item, the separator branch does not return early,
		/// so the shared pen is disposed once at the end on both paths.
		/// </summary>
		private void Draw2008Item(ToolStripItemRenderEventArgs e)
        {
            ItemDrawingInfo info = new ItemDrawingInfo(e.Item, this.contextMenuManager);
            bool isBottomItem = this.IsBottomItem(e.Item);
            Rectangle contentRect = info.ContentRectangle;
            bool isSeparator = info.IsSeparator;
            bool isSelected = info.Selected;

            // The row is inset two pixels per side, then one more per side below. Non-bottom rows
            // also lose one pixel of height.
            contentRect.Size -= new Size(4, 0);
            contentRect.X += 2;
            if (!isBottomItem)
            {
                contentRect.Height -= 1;
            }

            Size handleImageSize = this.GetImageSize();
            Size imageAreaSize = this.GetImageAreaSize();
            imageAreaSize.Height = info.ContentRectangle.Height;
            Pen pen = null;
            bool isRightToLeft = this.contextMenuManager.IsRightToLeft;

            // Always inset by 1 pixel
            contentRect.Width -= 2;
            contentRect.X += 1;

            // Mouse over button highlighting
            if ((isSeparator == false) && (isSelected == true))
            {
                // It was necessary to reverse the menuItemHighlightGradient colors in the color table so the Gradient Light/Dark colors
                // used for drawing the IconAreaGradient still worked in the other menu styles.
                LinearGradientBrush lgb = new LinearGradientBrush(contentRect, this.MSColors.MenuItemHighlightGradientLight, this.MSColors.MenuItemHighlightGradientDark, LinearGradientMode.Vertical);
                Blend blnd = new Blend(3);

                float glassCurve = 0.5f;

                blnd.Positions = new float[] { 0.0f, glassCurve, 1.0f };
                blnd.Factors = new float[] { 0.0f, 1f, 1f };

                lgb.Blend = blnd;

                e.Graphics.FillRectangle(lgb, Rectangle.Inflate(contentRect, -1, -1));

                using (TempDrawCache tempDrawCache = new TempDrawCache(e.Graphics, ColorRenderMode.Color))
                {
                    DrawUtility.DrawBorders(e.Graphics, UIElementBorderStyle.Rounded3, Border3DSide.All, this.MSColors.MenuItemHighlightBorder, Color.Empty, Color.Empty, contentRect, contentRect, false, tempDrawCache, false);
                }
            }

            Control sourceControl = this.contextMenuManager.SourceControl;

            // Separator
            if (isSeparator)
            {
                // Draw a bottom line 
                int pad = this.PreTextSpace + imageAreaSize.Width;
                contentRect.X += pad;
                contentRect.Width -= pad;
                contentRect.Y += 1;

                Point start = contentRect.Location;
                Point end = start;
                end.X += contentRect.Width;

                pen = CreatePen(pen, this.MSColors.SeparatorDark, 1);
                e.Graphics.DrawLine(pen, start, end);
            }
            else
            {
                Point imageP = contentRect.Location;
                if (isRightToLeft)
                {
                    UIElementDrawParams.MirrorPoint(contentRect, ref imageP);
                    imageP.X -= handleImageSize.Width;
                }

                // Display checkstate background
                if (info.Checked)
                {
                    int offset = isRightToLeft ? -3 : 1;

                    // Same check box geometry as Draw2003Item. The fill and border use separate
                    // highlight colors from the VisualStudio2008 table when the item is selected.
                    Rectangle checkRect = new Rectangle(imageP.X + offset, imageP.Y + 1, handleImageSize.Width + 3, handleImageSize.Height + 3);
                    if (info.Enabled)
                    {
                        if (isSelected)
                        {
                            FillRect(e.Graphics, checkRect, VisualStudio2008ColorTable.Colors.MenuItemCheckmarkHighlight);
                            pen = CreatePen(pen, VisualStudio2008ColorTable.Colors.MenuItemCheckmarkHighlightBorder, 1);
                        }
                        else
                        {
                            FillRect(e.Graphics, checkRect, VisualStudio2008ColorTable.Colors.MenuItemCheckmark);
                            pen = CreatePen(pen, VisualStudio2008ColorTable.Colors.MenuItemCheckmarkBorder, 1);
                        }
                    }
                    else
                    {
                        pen = CreatePen(pen, SystemColors.GrayText, 1);
                    }

                    e.Graphics.DrawRectangle(pen, checkRect);
                }

                contentRect.Inflate(-1, -1);

                Image image = info.GetImage();
                if (isRightToLeft)
                    imageP.X -= DpiUtilities.ConvertToScaledDpi(sourceControl, 4);
                if (image != null)
                {
                    Image imageToDraw = image;
                    Image toDispose = null;
                    try
                    {
                        if (imageToDraw is Bitmap)
                        {
                            imageToDraw = toDispose = CopyImageHelper(imageToDraw, handleImageSize, info.MakeImageTransparent);
                        }
                        int imagePadding = DpiUtilities.ConvertToScaledDpi(sourceControl, 3);
                        if (info.Enabled)
                            e.Graphics.DrawImage(imageToDraw, imageP.X + imagePadding, imageP.Y + imagePadding, handleImageSize.Width, handleImageSize.Height);
                        else
                            DrawDisabledImage(e.Graphics, imageToDraw, new Point(imageP.X + imagePadding, imageP.Y + imagePadding), handleImageSize);
                    }
                    finally
                    {
                        if (toDispose != null)
                            toDispose.Dispose();
                    }
                }
                else if (info.Checked)
                {
                    Color foreColor = VisualStudio2008ColorTable.Colors.ContextMenuForeColor;
                    int imagePadding = DpiUtilities.ConvertToScaledDpi(sourceControl, 3);
                    DrawMenuGlyph(e.Graphics, new Rectangle(imageP.X + imagePadding,
                        imageP.Y + imagePadding, handleImageSize.Width, handleImageSize.Height),
                        MenuGlyph.Checkmark, foreColor);
                }

                // This removes the image width minus PreTextSpace, so the text rectangle keeps
                // PreTextSpace of extra width. With a 23-wide image area and a gap of 8, the width
                // shrinks by only 15 before the arrow area is taken off. Right-to-left removes a
                // further 4 pixels.
                contentRect.Width -= imageAreaSize.Width - PreTextSpace;

                if (!isRightToLeft)
                {
                    contentRect.X += imageAreaSize.Width;
                    contentRect.Width -= this.ArrowAreaWidth;
                }
                else
                {
                    contentRect.Width -= 4;
                }

                // Display text
                Color color;
                if (!info.Enabled)
                    color = SystemColors.GrayText;
                else if (isSelected)
                    color = VisualStudio2008ColorTable.Colors.ContextMenuHighlightForeColor;
                else
                    color = VisualStudio2008ColorTable.Colors.ContextMenuForeColor;

                using (StringFormat stringFormat = this.GetStringFormat(isSelected))
                {
                    this.DrawText(e.Graphics, e.Item, color, contentRect, stringFormat);
                }
            }

            if (pen != null)
                pen.Dispose();
        }

		/// <summary>
		/// XP-like look used by OfficeXP and every style not listed in DrawItem. All colors come
		/// from XPItemColor and system colors, never from MSColors.
		/// </summary>
		private void DrawXPItem(ToolStripItemRenderEventArgs e)
        {
            ItemDrawingInfo info = new ItemDrawingInfo(e.Item, this.contextMenuManager);
            bool isBottomItem = this.IsBottomItem(e.Item);
            Rectangle contentRect = info.ContentRectangle;
            bool isSeparator = info.IsSeparator;
            bool isSelected = info.Selected;

            // The row loses one pixel of width and height. Non-bottom rows lose one more pixel of
            // height, where IsBottomItem is true for the last item and for an item followed by a
            // separator.
            contentRect.Size -= new Size(1, 1);
            if (!isBottomItem)
            {
                // separators no longer end at non bottom items
                contentRect.Height -= 1;	// reduce height to not draw 3D at bottom
            }

            Size handleImageSize = this.GetImageSize();
            Size imageAreaSize = this.GetImageAreaSize();
            imageAreaSize.Height = info.ContentRectangle.Height;
            Pen pen = null;
            bool isRightToLeft = this.contextMenuManager.IsRightToLeft;

            // Always inset by 1 pixel
            contentRect.Width -= 2;
            contentRect.X += 1;

            // Mouse over button highlighting
            if ((isSeparator == false) && (isSelected == true))
            {
                // The mouse-over highlight is a flat fill framed by the XP highlight border, drawn
                // only for selected non-separator items.
                FillRect(e.Graphics, contentRect, Infragistics.Shared.XPItemColor.HighlightMouseOver);
                pen = CreatePen(pen, Infragistics.Shared.XPItemColor.HighlightBorder, 1);
                e.Graphics.DrawRectangle(pen, contentRect);
            }

            Control sourceControl = info.Control;

            // Separator
            if (isSeparator)
            {
                // Draw a bottom line
                int pad = this.PreTextSpace + imageAreaSize.Width;
                contentRect.X += pad;
                contentRect.Width -= pad;
                contentRect.Y += 1;

                Point start = contentRect.Location;
                Point end = start;
                end.X += contentRect.Width;
                if (isRightToLeft)
                {
                    UIElementDrawParams.MirrorPoint(info.ContentRectangle, ref start);
                    UIElementDrawParams.MirrorPoint(info.ContentRectangle, ref end);
                }
                pen = CreatePen(pen, Infragistics.Shared.XPItemColor.ToolSeparator, 1);
                e.Graphics.DrawLine(pen, start, end);
            }
            else
            {
                Point imageP = contentRect.Location;
                if (isRightToLeft)
                {
                    UIElementDrawParams.MirrorPoint(contentRect, ref imageP);
                    imageP.X -= handleImageSize.Width;
                }

                // Display checkstate background
                if (info.Checked)
                {
                    int offset = isRightToLeft ? -3 : 1;

                    // The check box uses the same geometry as the other painters. It is filled
                    // only when selected, but its border is drawn whether or not the item is
                    // selected.
                    Rectangle checkRect = new Rectangle(imageP.X + offset, imageP.Y + 1, handleImageSize.Width + 3, handleImageSize.Height + 3);
                    if (isSelected)
                        FillRect(e.Graphics, checkRect, Infragistics.Shared.XPItemColor.HighlightMouseDown);

                    pen = CreatePen(pen, Infragistics.Shared.XPItemColor.HighlightBorder, 1);
                    e.Graphics.DrawRectangle(pen, checkRect);
                }

                contentRect.Inflate(-1, -1);

                Image image = info.GetImage();
                Control control = info.Control;
                Point point = imageP;
                // The image rectangle sits a DPI-scaled 3 pixels inside the origin. In
                // right-to-left layouts it moves another 4 pixels left.
                int imagePad = DpiUtilities.ConvertToScaledDpi(control, 3);
                Rectangle imgX = new Rectangle(point.X + imagePad, point.Y + imagePad, handleImageSize.Width, handleImageSize.Height);

                if (isRightToLeft)
                    imgX.X -= DpiUtilities.ConvertToScaledDpi(sourceControl, 4);

                if (image != null)
                {
                    Image imageToDraw = image;
                    Image toDispose = null;
                    try
                    {
                        if (imageToDraw is Bitmap)
                        {
                            imageToDraw = toDispose = CopyImageHelper(imageToDraw, handleImageSize, info.MakeImageTransparent);
                        }
                        // imagePad is reused here as a 1-pixel offset. A selected image is drawn
                        // once in the disabled look shifted down-right, then normally shifted
                        // up-left, so it appears lifted over its own shadow.
                        imagePad = DpiUtilities.ConvertToScaledDpi(sourceControl, 1);
                        if (isSelected)
                        {
                            DrawDisabledImage(e.Graphics, imageToDraw, new Point(imgX.X + imagePad, imgX.Y + imagePad), handleImageSize);
                            e.Graphics.DrawImage(imageToDraw, imgX.X - imagePad, imgX.Y - imagePad, handleImageSize.Width, handleImageSize.Height);
                        }
                        else if (info.Enabled)
                            e.Graphics.DrawImage(imageToDraw, imgX.X, imgX.Y, handleImageSize.Width, handleImageSize.Height);
                        else
                            DrawDisabledImage(e.Graphics, imageToDraw, new Point(imgX.X, imgX.Y), handleImageSize);
                    }
                    finally
                    {
                        if (toDispose != null)
                            toDispose.Dispose();
                    }
                }
                else if (info.Checked)
                {
                    Color color = SystemColors.MenuText;
                    DrawMenuGlyph(e.Graphics, imgX, MenuGlyph.Checkmark, color);
                }

                contentRect.Width -= imageAreaSize.Width;

                if (!isRightToLeft)
                {
                    contentRect.X += imageAreaSize.Width;
                    contentRect.Width -= this.ArrowAreaWidth;
                }

                // Display text
                Color color2;
                // A selected enabled item uses MenuText and an unselected one uses WindowText,
                // while disabled items use GrayText.
                if (!info.Enabled)
                    color2 = SystemColors.GrayText;
                else if (isSelected)
                    color2 = SystemColors.MenuText;
                else
                    color2 = SystemColors.WindowText;

                using (StringFormat stringFormat = this.GetStringFormat(isSelected))
                {
                    this.DrawText(e.Graphics, e.Item, color2, contentRect, stringFormat);
                }
            }

            if (pen != null)
                pen.Dispose();
        }

        /// <summary>
        /// OwnerStyled look. The manager raises an appearance event carrying a DrawItemEventArgs
        /// (item index and selected state) and the item's View. The handler returns AppearanceData
        /// and may change the border style through the ref argument. The background, image
        /// background and borders come from that data, and unset values fall back to the Office2013
        /// table.
        /// </summary>
        private void DrawOwnerStyledItem(ToolStripItemRenderEventArgs e)
        {
            ItemDrawingInfo info = new ItemDrawingInfo(e.Item, this.contextMenuManager);
            bool isBottomItem = this.IsBottomItem(e.Item);
            Rectangle contentRect = info.ContentRectangle;
            bool isSeparator = info.IsSeparator;
            bool isSelected = info.Selected;

            contentRect.Width -= 4;
            contentRect.X += 2;

			UIElementBorderStyle appearanceBorderStyle = UIElementBorderStyle.Default;

			ContextMenuItem contextMenuItem = info.ContextMenuItem;
			AppearanceData appData = contextMenuManager.FireResolveOwnerStyledMenuItemAppearanceEvent(
				new DrawItemEventArgs(e.Graphics, e.Item.Font, contentRect, ContextMenuManager.GetItemIndex(e.Item), isSelected ? DrawItemState.Selected : DrawItemState.None),
				contextMenuItem == null ? null : contextMenuItem.View, ref appearanceBorderStyle);

			// A back color the handler did not set falls back to the dropped-menu back color, so
			// the row is always filled.
			if (!appData.HasPropertyBeenSet(AppearancePropFlags.BackColor))
				appData.BackColor = MSColors.MenuDroppedBackColor;

            // Only draw any borders if the border is not transparent
            bool hasBorders = appData.BorderAlpha != Infragistics.Win.Alpha.Transparent;

            // Draw the control's background and image background
            using (Region clippedRegion = DrawUtility.CreateBorderRegion(contentRect, appearanceBorderStyle))
            {
                // The clip is limited to the border region only when borders will be drawn, so the
                // fill stays inside rounded or shaped borders. The earlier clip is restored
                // afterwards, before the borders themselves are drawn.
                Region clipOld = e.Graphics.Clip;

                if (hasBorders)
                    e.Graphics.Clip = clippedRegion;

                DrawUtility.DrawBackColor(null, e.Graphics, ref appData, contentRect, contentRect, info.Enabled);

                // Only draw the image background if a property h/out a default value is set
                //
                if (appData.HasPropertyBeenSet(AppearancePropFlags.ImageBackground))
                    DrawUtility.DrawImageBackground(e.Graphics, ref appData, AlphaBlendMode.Optimized, contentRect, null, contentRect, null);

                e.Graphics.Clip = clipOld;
            }

            if (hasBorders)
                DrawUtility.DrawBorders(e.Graphics, appearanceBorderStyle, Border3DSide.All, ref appData, AlphaBlendMode.Standard, contentRect, contentRect, ColorRenderMode.Color);

			// Always inset by 1 pixel
            contentRect.Size -= new Size(1, 1);

            if (!isBottomItem)
            {
                // separators no longer end at non bottom items
                contentRect.Height -= 1;	// reduce height to not draw 3D at bottom
            }

            Size handleImageSize = this.GetImageSize();
            Size imageAreaSize = this.GetImageAreaSize();
            imageAreaSize.Height = info.ContentRectangle.Height;
            bool isRightToLeft = this.contextMenuManager.IsRightToLeft;

		Rectangle imageRect = new Rectangle( contentRect.Location, imageAreaSize );

			if ( isRightToLeft )
				Infragistics.Win.UIElementDrawParams.MirrorRect( contentRect, ref imageRect, false );

            Control sourceControl = contextMenuManager.SourceControl;

            // Separator
            if (isSeparator)
            {
                // Draw a bottom line
                int offset = PreTextSpace + imageAreaSize.Width;
                contentRect.X += offset;
                contentRect.Width -= offset;
                contentRect.Y += contentRect.Height / 2 + 1;

                Point start = contentRect.Location;
                Point end = start;
                end.X += contentRect.Width;
                if (isRightToLeft)
                {
                    UIElementDrawParams.MirrorPoint(info.ContentRectangle, ref start);
                    UIElementDrawParams.MirrorPoint(info.ContentRectangle, ref end);
                }

                // The separator color prefers the appearance's 3D base border color, then its fore
                // color, then the table's SeparatorDark.
                Color separatorColor = MSColors.SeparatorDark;
                if (appData.HasPropertyBeenSet(AppearancePropFlags.BorderColor3DBase))
                    separatorColor = appData.BorderColor3DBase;
                else if(appData.HasPropertyBeenSet(AppearancePropFlags.ForeColor))
                    separatorColor = appData.ForeColor;

                using (Pen pen = CreatePen(null, separatorColor, 1))
                    e.Graphics.DrawLine(pen, start, end);
            }
            else
            {
                Point imageP = contentRect.Location;
                if (isRightToLeft)
                {
                    UIElementDrawParams.MirrorPoint(contentRect, ref imageP);
                    imageP.X -= handleImageSize.Width;
                }

                contentRect.Inflate(-1, -1);

				// An image set on the appearance replaces the item's own image. A checked item
				// with no image from either source gets the bitmap check glyph, and no check box
				// is drawn in this style.
				Image image = appData.HasPropertyBeenSet(AppearancePropFlags.Image) ? appData.GetImage(null) : info.GetImage();
				if (isRightToLeft)
					imageP.X -= DpiUtilities.ConvertToScaledDpi(sourceControl, 4);

				Color color;
				if (image != null)
				{
					Image imageToDraw = image;
					Image toDispose = null;
					try
					{
						if (imageToDraw is Bitmap)
						{
							imageToDraw = toDispose = CopyImageHelper(imageToDraw, handleImageSize, info.MakeImageTransparent);
						}
                            int imagePad = DpiUtilities.ConvertToScaledDpi(sourceControl, 3);
						    if (info.Enabled)
							    e.Graphics.DrawImage(imageToDraw, imageP.X + imagePad, imageP.Y + imagePad, handleImageSize.Width, handleImageSize.Height);
						    else
							    DrawDisabledImage(e.Graphics, imageToDraw, new Point(imageP.X + imagePad, imageP.Y + imagePad), handleImageSize);
						
						
					}
					finally
					{
						if (toDispose != null)
							toDispose.Dispose();
					}
				}
				else if (info.Checked)
				{
                    Bitmap img2007 = this.Office2007CheckGlyph;
                    e.Graphics.DrawImageUnscaled(img2007, new Rectangle(imageP.X + 2, imageP.Y + 2, img2007.Width, img2007.Height));
				}

				contentRect.Width -= imageAreaSize.Width;

				if (!isRightToLeft)
				{
					contentRect.X += imageAreaSize.Width;
					contentRect.Width -= this.ArrowAreaWidth;
				}


				// Display text

				if (!info.Enabled)
				{
					// The text color comes from the appearance when set, otherwise from the
					// Office2013 table, using the disabled variant for disabled items.
					color = appData.HasPropertyBeenSet(AppearancePropFlags.ForeColorDisabled) ? appData.ForeColorDisabled : Office2013ColorTable.Colors.MenuItemForeColorDisabled;
				}
				else
					color = appData.HasPropertyBeenSet(AppearancePropFlags.ForeColor) ? appData.ForeColor : Office2013ColorTable.Colors.MenuItemForeColor;

				using (StringFormat stringFormat = this.GetStringFormat(isSelected))
				{
					this.DrawText(e.Graphics, e.Item, color, contentRect, stringFormat);
				}
			}
		}

		/// <summary>
		/// Fills rect with a temporary solid brush that is disposed right after the fill.
		/// </summary>
		private static void FillRect(Graphics g, Rectangle rect, Color color)
		{
			Brush brush = Infragistics.Shared.Utilities.CreateSolidBrush( color );
			g.FillRectangle (brush, rect);
			brush.Dispose();
		}

        /// <summary>
        /// Returns the factor used to scale the menu font. The result is null when there is no
        /// manager, or when no zoom is set and the DPI scale is exactly 1. Zoom 1.25 at a DPI scale
        /// of 1.5 gives 1.875, and no zoom at 1.5 gives 1.5. A zoom of 1 at scale 1 returns 1
        /// rather than null.
        /// </summary>
        private float? GetCombinedZoomFactorAndDpiScalingFactorResolved()
        {
            ContextMenuManager manager = this.contextMenuManager;
            if (manager == null)
                return null; 

            float? zoom = manager.ZoomFactor;
            Control control = manager.SourceControl;

            float dpiScaling = DpiUtilities.GetControlDpiScalingFactorRelativeToSystemDpi(control);

            // If the ContextMenu itself has a zoom factor, then we should include that information with the zoom

            if (zoom.HasValue)
                return zoom.Value * dpiScaling;

            // Otherwise, if dpiScaling is anything other than 1, then return that.
            // If both are 1, then return null, since it doesn't need to be factored in

            if (dpiScaling == 1)
                return null;

            return dpiScaling;
        }

        /// <summary>
        /// Image size plus ImageAreaPadding. For Office2003 with a 16x16 image at 96 DPI this is 16
        /// + 7 by 16 + 4, or 23x20.
        /// </summary>
        protected virtual Size GetImageAreaSize()
        {
            Size imgSize = this.GetImageSize();
            imgSize += this.ImageAreaPadding;
            return imgSize;
        }

        /// <summary>
        /// Starts from the manager's ImageSize, or 16x16 without a manager. It enlarges the image
        /// only when image height plus padding height is less than the scaled menu font height,
        /// making it square at font height minus padding. A font 30 pixels high with padding height
        /// 4 turns a 16x16 image into 26x26.
        /// </summary>
        protected Size GetImageSize()
        {
            Size imgSize = ImageSizeDefault;

            if (this.contextMenuManager != null)
                imgSize = this.contextMenuManager.ImageSize;

            Size inflate = this.ImageAreaPadding;
            using (Font scaledZoomedMenuFont = this.GetScaledZoomedMenuFont())
            {
                if (imgSize.Height + inflate.Height < scaledZoomedMenuFont.Height)
                {
                    int delta = scaledZoomedMenuFont.Height - inflate.Height;
                    imgSize = new Size(delta, delta);
                }
            }

            return imgSize;
        }

        /// <summary>
        /// Builds a DrawItemState of Checked, Disabled and Selected flags from the same rules the
        /// painters use. This requires the item to be on a strip whose renderer is a
        /// ContextMenuManagerToolStripRenderer, since the manager is read from that renderer.
        /// </summary>
        internal static DrawItemState GetItemState(ToolStripItem item)
        {
            ContextMenuManager ctxManager = null;
            ToolStrip ctxParent = item.GetCurrentParent();
            ToolStripProfessionalRenderer ctxRenderer = ctxParent.Renderer as ToolStripProfessionalRenderer;

            ContextMenuManagerToolStripRenderer contextMenuManagerToolStripRenderer = ctxRenderer as ContextMenuManagerToolStripRenderer;
            ctxManager = contextMenuManagerToolStripRenderer.contextMenuManager;

            ItemDrawingInfo info = new ItemDrawingInfo(item, ctxManager);

            DrawItemState state = DrawItemState.None;
            if (info.Checked)
            {
                state |= DrawItemState.Checked;
            }
            if (!info.Enabled)
            {
                state |= DrawItemState.Disabled;
            }
            if (info.Selected)
            {
                state |= DrawItemState.Selected;
            }
            return state;
        }

        /// <summary>
        /// The selected argument does not affect the result. Right-to-left adds the direction flag.
        /// The hotkey prefix is shown, so an ampersand underlines the next character. Text is
        /// vertically centered and never wraps. The caller owns the returned format and must
        /// dispose it.
        /// </summary>
        protected StringFormat GetStringFormat(bool selected)
        {
            bool isRightToLeft = this.contextMenuManager.IsRightToLeft;
            StringFormat format = new StringFormat(StringFormatFlags.FitBlackBox | StringFormatFlags.NoWrap);

            if (isRightToLeft)
                format.FormatFlags |= StringFormatFlags.DirectionRightToLeft;

            format.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show;
            format.Alignment = StringAlignment.Near;
            format.LineAlignment = StringAlignment.Center;

            return format;
        }

		/// <summary>
		/// Extra width and height around the image, scaled to the source control's DPI. Office2000
		/// adds up to 4x3, the Office-like styles to 7x4, and all others to 4x4. GetImageAreaSize
		/// and GetImageSize both depend on it.
		/// </summary>
		protected virtual Size ImageAreaPadding
		{
			get
			{
				Size pad = Size.Empty;
				switch (this.Style)
				{
					case MenuStyle.Office2000:
						pad += new Size(2, 2);
						pad += new Size(1, 1);	// CHG 03.31.03
						// The odd behavior here is that the area is actual width,
						// +2, but since we don't draw last pixels of image rect,
						// +1 too much (what we don't draw on right (we start
						// image rect shift of 1). So result of what above is already
						// what is needed.
						//
						pad.Width += 1;
						break;
					case MenuStyle.OfficeXP:
					case MenuStyle.Office2003:
					case MenuStyle.VisualStudio2005:
					case MenuStyle.Office2007:
					case MenuStyle.VisualStudio2008:
					case MenuStyle.ScenicRibbon:
					case MenuStyle.Office2010:
					case MenuStyle.Office2013:
						pad += new Size(2, 2);	
						// add for "frame" of selection+1 extra pixel on R in draw
						pad += new Size(2, 2);
						pad.Width += 3;	// CHG 03.31.03
						break;
					default:
						pad += new Size(4, 4);
						break;
				}
				Control sourceControl = this.contextMenuManager.SourceControl;
				pad = DpiUtilities.ConvertToScaledDpi(sourceControl, pad);
				return pad;
			}
		}

		/// <summary>
		/// Answers whether a row ends its visual group. Only items backed by a ContextMenuItem with
		/// an owner and a parent collection can qualify. The row is the bottom item when its index
		/// is the last in that collection or the next entry is a separator. In a collection of
		/// five, index 4 is bottom, and so is index 2 when index 3 is a separator.
		/// </summary>
		protected bool IsBottomItem(ToolStripItem item)
        {
            int index = ContextMenuManager.GetItemIndex(item);
            if (index < 0)
                return false;

            if (item is IProvideContextMenuItem)
            {
                ContextMenuItem cmi = ContextMenuManager.GetContextMenuItemFromToolStripItem(item);
                if (cmi.Owner == null)
                    return false;
                ContextMenuItemCollection cmiCollection = cmi.ParentCollection;
                if (cmiCollection == null)
                    return false;
                int itemsCount = cmiCollection.Count - 1;
                if (itemsCount <= index)
                    return true;
                ContextMenuItem cmiNext = cmiCollection[index + 1];
                if (cmiNext.IsSeparator)
                    return true;
            }

            return false;
        }

        /// <summary>
        /// Per-paint view of one ToolStripItem. It is created fresh for every item paint, so its
        /// cached Selected, Checked and MakeImageTransparent values cannot go stale between
        /// repaints. Enabled and ContentRectangle are read live each time.
        /// </summary>
        internal class ItemDrawingInfo
        {
            private ToolStripItem item;
            private ContextMenuItem contextMenuItem;
            private ContextMenuManager manager;
            // Cached state.
            private bool? selected;
            private bool? isChecked;
            private bool? makeImageTransparent;

            internal ItemDrawingInfo(ToolStripItem item, ContextMenuManager contextMenuManager)
            {
                this.item = item;
                this.manager = contextMenuManager;
            }

            /// <summary>
            /// Only a non-null lookup is cached, so an item without a ContextMenuItem repeats the
            /// lookup on each access.
            /// </summary>
            internal ContextMenuItem ContextMenuItem
            {
                get
                {
                    if (null == this.contextMenuItem)
                        this.contextMenuItem = ContextMenuManager.GetContextMenuItemFromToolStripItem(this.item);
                    return this.contextMenuItem;
                }
            }

            /// <summary>
            /// When constructed without a manager, this falls back to the manager of the item's
            /// ContextMenuItem and caches it once found.
            /// </summary>
            internal ContextMenuManager Manager
            {
                get
                {
                    if (null == this.manager)
                    {
                        ContextMenuItem cmi = this.ContextMenuItem;
                        if (null != cmi)
                            this.manager = this.ContextMenuItem.Manager;
                    }
                    return this.manager;
                }
            }

            internal Control Control
            {
                get { return this.Manager.SourceControl; }
            }

            /// <summary>
            /// The item's own selected state is overridden to false when the item cannot be
            /// selected, or when it is disabled and the manager resolves highlighting of disabled
            /// items to False.
            /// </summary>
            internal bool Selected
            {
                get
                {
                    if (!this.selected.HasValue)
                    {
                        bool isSelected = this.item.Selected;

                        if (!this.item.CanSelect)
                            isSelected = false;

                        if (!this.Enabled && this.Manager.HighlightDisableItemsResolved == DefaultableBoolean.False)
                            isSelected = false;

                        this.selected = isSelected;
                    }
                    return this.selected.Value;
                }
            }

            internal bool Enabled
            {
                get { return this.item.Enabled; }
            }

            internal bool Checked
            {
                get
                {
                    if (!this.isChecked.HasValue)
                        this.isChecked = ContextMenuManager.IsItemChecked(this.item);
                    return this.isChecked.Value;
                }
            }

            /// <summary>
            /// Only items backed by a ContextMenuItem can count as separators; with no
            /// ContextMenuItem this is false.
            /// </summary>
            internal bool IsSeparator
            {
                get
                {
                    ContextMenuItem cmi = this.ContextMenuItem;
                    return (null != cmi) && this.ContextMenuItem.IsSeparator;
                }
            }

            internal bool MakeImageTransparent
            {
                get
                {
                    if (!this.makeImageTransparent.HasValue)
                        this.makeImageTransparent = ContextMenuManager.GetMakeTransparent(this.item);
                    return this.makeImageTransparent.Value;
                }
            }

            internal Rectangle ContentRectangle
            {
                get { return this.item.ContentRectangle; }
            }

            /// <summary>
            /// The image is resolved by the manager for this item, so it can differ from the
            /// ToolStripItem's own Image property.
            /// </summary>
            internal Image GetImage()
            {
                return this.Manager.GetImage(this.item);
            }
        }

		/// <summary>
		/// Starts from the system menu font and applies the combined zoom and DPI factor when there
		/// is one. Image sizing uses this font, and text drawing applies the same factor to the menu font.
		/// </summary>
		private Font GetScaledZoomedMenuFont()
		{
			// The caller owns the returned font; GetImageSize disposes it with a using block. When
			// scaling returns a different font, the unscaled menu font is disposed here, so
			// exactly one font is left to the caller.
			Font scaledZoomedMenuFont = SystemInformation.MenuFont;

			float? combinedZoomFactorAndDpiScalingFactor = this.GetCombinedZoomFactorAndDpiScalingFactorResolved();
			if (combinedZoomFactorAndDpiScalingFactor != null)
			{
				Font scaledZoomedScaledFontToShadow = Infragistics.Shared.Utilities.GetFontForZoomFactor(scaledZoomedMenuFont, combinedZoomFactorAndDpiScalingFactor.Value, false);
				if (!object.ReferenceEquals(scaledZoomedScaledFontToShadow, scaledZoomedMenuFont))
					scaledZoomedMenuFont.Dispose();
				scaledZoomedMenuFont = scaledZoomedScaledFontToShadow;
			}
            return scaledZoomedMenuFont;
		}

  	  /// <summary>
  	  /// True whenever the manager has any menu items at all, so the arrow area is reserved for
  	  /// every row, whether or not that row has a submenu.
  	  /// </summary>
  	  protected bool RequiresArrowArea
	    {
		    get
		    {
				return contextMenuManager.MenuItems.Count > 0;
		    }
	    }

    }
}
