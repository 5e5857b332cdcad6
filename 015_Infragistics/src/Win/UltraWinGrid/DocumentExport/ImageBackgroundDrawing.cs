/*
 * Renders an appearance's back color and background image into a report by painting them onto an
 * in-memory bitmap sized to the target area, then wrapping that bitmap as a report image drawn at
 * the requested position. The constructors capture the appearance data and the compression and
 * transparency settings that OnDraw uses each time it renders.
 */
using System;
using System.Drawing.Imaging;
using System.Drawing;
using Color = Infragistics.Documents.Reports.Graphics.Color;
using Infragistics.Win;
using System.Windows.Forms;
using Infragistics.Documents.Reports.Report;
using Infragistics.Documents.Reports.Graphics;
using Image = Infragistics.Documents.Reports.Graphics.Image;

namespace Infragistics.Win.UltraWinGrid.DocumentExport
{
    internal class ImageBackgroundDrawing : IDrawing
    {

        #region Constructors

        /// <summary>
        /// Draws in the enabled state.
        /// </summary>
        public ImageBackgroundDrawing(ref AppearanceData appData, ImageCompressorType imageCompressorType, Color transparentMapColor, bool usePixelTransparencyForImages)
            : this(ref appData, imageCompressorType, transparentMapColor, true, usePixelTransparencyForImages)
        {
        }


        public ImageBackgroundDrawing(ref AppearanceData appData, ImageCompressorType imageCompressorType, Color transparentMapColor, bool drawEnabled, bool usePixelTransparencyForImages)
        {
            // set the accessors so the cached Data Changed flags are reset
            appData.GetImageBackground(drawEnabled);
			this.appData = appData;
            this.drawEnabled = drawEnabled;
            this.imageCompressorType = imageCompressorType;
            this.transparentMapColor = transparentMapColor;
            this.usePixelTransparencyForImages = usePixelTransparencyForImages;
        }



        #endregion

        private AppearanceData appData;
        private bool drawEnabled;
        private ImageCompressorType imageCompressorType;
        private Color transparentMapColor;
        private bool usePixelTransparencyForImages;


		void IDrawing.OnDraw(Infragistics.Documents.Reports.Graphics.IGraphics graphics, float x, float y, float width, float height)
        {
            // Point sizes become whole pixels, with the flag choosing the horizontal or vertical
            // axis; for example, 95.6 pixels rounds to 96.
            int widthPixels = (int) Math.Round((double)Utilities.PointsToPixels(width, true),0);
            int heightPixels = (int) Math.Round((double)Utilities.PointsToPixels(height, false), 0);
            // A size that rounds to zero pixels makes the Bitmap constructor throw.
            Bitmap bmp = new Bitmap(widthPixels, heightPixels);
            Graphics g = Graphics.FromImage(bmp);
            Rectangle rect = new Rectangle(0, 0, widthPixels, heightPixels);
            // Back color is painted first so the background image lands on top of it.
            DrawUtility.DrawBackColor(null, g, ref appData, rect, rect, drawEnabled);
            DrawUtility.DrawImageBackground(g, ref appData, AlphaBlendMode.NoBlend, rect, null, rect, null, drawEnabled);
            // The bitmap's Graphics is disposed before the bitmap is handed to the report image.
            g.Dispose();
            Image img;
            // Either a single color is mapped to transparent, or the bitmap's per-pixel alpha is
            // kept; in the else branch the flag is always true.
            if (!this.usePixelTransparencyForImages)
                img = new Image(bmp, transparentMapColor);
            else
                img = new Image(bmp, usePixelTransparencyForImages);

            img.Preferences.Compressor = Utilities.GetImageCompressor(this.imageCompressorType);
            // The image is drawn at the original point size, not the rounded pixel size.
            graphics.DrawImage(img, x, y, width, height);
        }


    }
}
