/*
 * Draws small indicator glyphs by working out their vertices from the target size, so each shape
 * stays crisp at any size instead of being stretched from a fixed bitmap. The glyphs are chevrons,
 * sort and dropdown triangles, a plus-and-cross sign, a pencil, an error badge, a funnel, a
 * pushpin and a sigma. DrawExplorerBarExpandionIndicator and DrawDataErrorImage scale a fixed
 * design size through DpiUtilities.ConvertToScaledDpi and return a new Bitmap that the caller then
 * owns. The other methods paint into a supplied Graphics, or into drawParams.Graphics inside an
 * imageRect whose Right and Bottom are treated as one past the last pixel. GetImageRectForElement
 * produces a centred square of the kind those rectangle-based methods take. Many of the methods
 * force a dimension to be odd so that an apex or centre line lands on a whole pixel.
 */
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Text;
using System.Windows.Forms;
using System;



using System.Windows.Forms.VisualStyles;

using System.Drawing.Drawing2D;



using Infragistics.Win.UltraWinGrid;

namespace Infragistics.Win
{
    internal static class ScaledImageDrawingHelper
    {
        /// <summary>
        /// Greek capital sigma, drawn as the only glyph of DrawRowSummaryIcon.
        /// </summary>
        private const char sigma = '\u03A3';

        #region Explorer Bar

        /// <summary>
        /// Design-size chevron before DPI scaling; its height 4 also serves as the divisor for the
        /// tail thickness in GetExplorerBarExpansionIndicatorArrowPoints.
        /// </summary>
        private static readonly Size DEFAULT_UNSCALED_EXPLORERBAR_EXPANSION_INDICATOR_ARROWSIZE = new Size(5, 4);
        /// <summary>
        /// Design-size bitmap before DPI scaling, tall enough for two stacked chevrons of height 4,
        /// which need 8 rows, plus a margin.
        /// </summary>
        private static readonly Size DEFAULT_UNSCALED_EXPLORERBAR_EXPANSION_INDICATOR_IMAGESIZE = new Size(7, 10);

        /// <summary>
        /// Builds two identical chevrons, moves the second down by one arrow height so they touch,
        /// then centres the pair in the bitmap. Unscaled, the arrow is 5x4 and already odd, the
        /// pair is 5x8 and the image is 7x10, so the origin is ((7-5)/2, (10-8)/2) = (1,1).
        /// </summary>
        public static Image DrawExplorerBarExpandionIndicator(Control control)
        {
            Size arrowSize = DpiUtilities.ConvertToScaledDpi
                (control, DEFAULT_UNSCALED_EXPLORERBAR_EXPANSION_INDICATOR_ARROWSIZE);
            Size imageSize = DpiUtilities.ConvertToScaledDpi(control, DEFAULT_UNSCALED_EXPLORERBAR_EXPANSION_INDICATOR_IMAGESIZE);
            Color backColor = Color.FromArgb(192, 192, 192);
            Color lineAndFillColor = Color.Black;

            // Due to rounding, use odd width so points are symmetric around the vertical center line.
            while (arrowSize.Width % 2 == 0)
                arrowSize.Width--;

            // Each call returns a new array, so the two arrows can be offset independently without
            // sharing points.
            Point[] arrowTopPoints = GetExplorerBarExpansionIndicatorArrowPoints(arrowSize);
            Point[] arrowBottomPoints = GetExplorerBarExpansionIndicatorArrowPoints(arrowSize);

            Point bottomArrowOffset = new Point(0, arrowSize.Height);
            ScaledDrawingUtils.OffsetPoints(arrowBottomPoints, ref bottomArrowOffset);

            Size combinedArrowSize = new Size(arrowSize.Width, arrowSize.Height * 2);

            // Integer division centres the pair; when the spare space is odd, the extra pixel ends
            // up on the right or bottom side.
            Point combinedArrowsOrigin = new Point((imageSize.Width - combinedArrowSize.Width) / 2, (imageSize.Height - combinedArrowSize.Height) / 2);

            ScaledDrawingUtils.OffsetPoints(arrowTopPoints, ref combinedArrowsOrigin);
            ScaledDrawingUtils.OffsetPoints(arrowBottomPoints, ref combinedArrowsOrigin);

            // The bitmap is cleared to opaque gray below, so it has no transparent background.
            Bitmap image = new Bitmap(imageSize.Width, imageSize.Height);

            using (Graphics g = Graphics.FromImage(image))
            {
                using (Pen pen = new Pen(lineAndFillColor))
                using (Brush brush = new SolidBrush(lineAndFillColor))
                {
                    g.Clear(backColor);
                    // The outline is drawn as well as the fill so that edge pixels, which
                    // FillPolygon can leave uncovered on the right and bottom, are painted too.
                    g.DrawPolygon(pen, arrowTopPoints);
                    g.FillPolygon(brush, arrowTopPoints);
                    g.DrawPolygon(pen, arrowBottomPoints);
                    g.FillPolygon(brush, arrowBottomPoints);
                }
            }

            return image;
        }

        /// <summary>
        /// Draws an unfilled triangle inside imageRect, apex up when ascending and apex down
        /// otherwise, using a scaled pen from drawParams' cache that is not disposed here. An even
        /// width loses its leftmost column so the apex sits exactly midway: width 8 at Left 0
        /// becomes width 7 from x=1 to x=7, with the apex at 1+7/2 = 4.
        /// </summary>
        public static void DrawSortIndicator
            (
                ref UIElementDrawParams drawParams,
                bool ascending, 
                Rectangle imageRect,
                Color color
            )
        {
            int leftX = imageRect.Left;
            int rightX = imageRect.Right - 1;
            int topY = imageRect.Top;
            int bottomY = imageRect.Bottom - 1;

            int width = imageRect.Width;

            if (width % 2 == 0)
            {
                width--;
                leftX++;
            }

            int halfWidth = leftX + width / 2;

            Point[] points;

            if (ascending)
            {
                points = new Point[]
                {
                    new Point(halfWidth, topY),
                    new Point(rightX, bottomY), 
                    new Point(leftX, bottomY)
                };
            }
            else
            {
                points = new Point[]
                {
                    new Point(leftX, topY),
                    new Point(rightX, topY), 
                    new Point(halfWidth, bottomY)
                };
            }

            // The pen comes from drawParams and is not disposed here; the brushes elsewhere in
            // this class are created locally and disposed with using.
            drawParams.Graphics.DrawPolygon
                (
                    drawParams.GetPen(DrawCache.PenType.Scale, color),
                    points
                );
        }

        /// <summary>
        /// Returns a six-point closed band shaped like a V opening upward, with its origin at
        /// (0,0). The V's thickness is round(height / 4), at least 1. Unscaled 5x4 gives tail 1 and
        /// the points (0,0),(0,1),(2,3),(4,1),(4,0),(2,2). At a scaled height of 8 the thickness
        /// becomes 2.
        /// </summary>
        private static Point[] GetExplorerBarExpansionIndicatorArrowPoints(Size arrowSize)
        {
            int topLeftX = 0;
            int topLeftY = 0;
            int width = arrowSize.Width;
            int height = arrowSize.Height;
            int bottomRightX = width - 1;
            int bottomRightY = height - 1;
            // With the odd width the caller guarantees, width/2 is the exact centre column; for
            // width 5 it is 2, midway between 0 and 4.
            int topCenterX = arrowSize.Width / 2;
            int bottomCenterY = arrowSize.Height / 2;

            bottomCenterY = Math.Max(bottomCenterY, 2);

            float arrowSizeFactor = 1.0f / DEFAULT_UNSCALED_EXPLORERBAR_EXPANSION_INDICATOR_ARROWSIZE.Height;
            int arrowTailHeight = (int)Math.Round(arrowSize.Height * arrowSizeFactor);
            arrowTailHeight = Math.Max(arrowTailHeight, 1);

            Point topLeft = new Point(topLeftX, topLeftY);
            // The inner tip of the V sits arrowTailHeight above the bottom row, and the outer tip
            // is made by shifting it down by that same amount.
            Point bottomCenter = new Point(topCenterX, bottomRightY - arrowTailHeight);
            Point topRight = new Point(bottomRightX, topLeftY);
            Point topLeftTail = topLeft;
            Point bottomCenterTail = bottomCenter;
            Point topRightTail = topRight;
            Point tailOffset = new Point(0, arrowTailHeight);

            topLeftTail.Offset(tailOffset);
            bottomCenterTail.Offset(tailOffset);
            topRightTail.Offset(tailOffset);

            // The order goes down the left end, out to the lower tip, up the right end, then back
            // along the inner edges, so the polygon closes into a band rather than a filled
            // triangle.
            Point[] points = new Point[]
            {
                topLeft,
                topLeftTail,
                bottomCenterTail,
                topRightTail,
                topRight,
                bottomCenter
            };

            return points;
        }

        /// <summary>
        /// Draws a red horizontal and vertical line plus two diagonals, all fitted into a box 75%
        /// of the image size and centred. Both box sides are forced odd so a centre pixel exists.
        /// For 16x16, round(12) = 12 becomes 11 and the half-size is 5. The remainder 5 gives x =
        /// 2+1 = 3, so the centre is (8,8) and the horizontal line runs from x=3 to x=13.
        /// </summary>
        public static void DrawAddnewRowIndicator(Graphics g, Size imageSize)
        {
            float plusSizeFactor = 0.75f;
            int width = imageSize.Width;
            int height = imageSize.Height;
            int circleDiameter = (int)Math.Round(width * plusSizeFactor);
            int circleRadiusHeight = (int)Math.Round(height * plusSizeFactor);

            if (circleDiameter % 2 == 0)
                circleDiameter--;

            if (circleRadiusHeight % 2 == 0)
                circleRadiusHeight--;

            int circleDiameterRadius = (int)(circleDiameter / 2.0f);
            int circleRadiusHeightRadius = (int)(circleRadiusHeight / 2.0f);
            int xRemainder = width - circleDiameter;
            int yRemainder = height - circleRadiusHeight;
            // Adding the remainder's odd bit puts the extra pixel before the shape. With remainder
            // 5 the gap is 3 on the left and 2 on the right.
            int x = xRemainder / 2 + xRemainder % 2;
            int y = yRemainder / 2 + yRemainder % 2;
            Point center = new Point(x + circleDiameterRadius, y + circleRadiusHeightRadius);

            int right = x + circleDiameter - 1;
            int bottom = y + circleRadiusHeight - 1;

            // Pens.Red and Brushes.Red are shared system objects, so they are used without a using
            // block and must not be disposed.
            Pen pen = Pens.Red;

            Point point1 = new Point(x, center.Y);
            Point point2 = new Point(right, center.Y);

            g.DrawLine(pen, point1, point2);

            point1 = new Point(center.X, y);
            point2 = new Point(center.X, bottom);

            g.DrawLine(pen, point1, point2);

            // The ellipse box is one pixel smaller than the shape box, matching how far the outer
            // lines reach. Each diagonal joins the points at a pair of opposite angles: 225 and 45
            // degrees, then 135 and 315.
            RectangleF ellipseRect = new RectangleF(x, y, circleDiameter - 1, circleRadiusHeight - 1);

            double startAngle = ScaledDrawingUtils.RadiansFromDegrees(225);
            double endAngle = ScaledDrawingUtils.RadiansFromDegrees(45);

            PointF point1F = ScaledDrawingUtils.GetPointOnEllipse(ellipseRect, startAngle);
            PointF point2F = ScaledDrawingUtils.GetPointOnEllipse(ellipseRect, endAngle);
            point1 = Point.Round(point1F);
            point2 = Point.Round(point2F);

            g.DrawLine(pen, point1, point2);

            startAngle = ScaledDrawingUtils.RadiansFromDegrees(135);
            endAngle = ScaledDrawingUtils.RadiansFromDegrees(315);
            point1F = ScaledDrawingUtils.GetPointOnEllipse(ellipseRect, startAngle);
            point2F = ScaledDrawingUtils.GetPointOnEllipse(ellipseRect, endAngle);
            point1 = Point.Round(point1F);
            point2 = Point.Round(point2F);

            g.DrawLine(pen, point1, point2);
        }

        /// <summary>
        /// Fills a red right-pointing triangle with an outline. Normally it is about 5/12 of the
        /// width and 3/4 of the height, centred. With isAddOn it is 1/4 by 5/12 and pinned to the
        /// top-left corner with no centring. For 16x16 normal, the width is round(6.67) = 7, the
        /// height 12 becomes 11, x = 4+1 = 5 and y = 2+1 = 3. The points are (5,3), (11,8) and
        /// (5,13).
        /// </summary>
        public static void DrawActiveRowIndicator(Graphics g, Size imageSize, bool isAddOn = false)
        {
            int width = imageSize.Width;
            int height = imageSize.Height;

            float arrowWidthFactor;
            float arrowHeightFactor;
            if(isAddOn)
            {
                arrowWidthFactor = 0.25f;
                arrowHeightFactor = 0.41666666f;
            }
            else
            {
                arrowWidthFactor = 0.41666666f;
                arrowHeightFactor = 0.75f;
            }

            int arrowWidth = (int)Math.Round(width * arrowWidthFactor);
            int arrowHeight = (int)Math.Round(height * arrowHeightFactor);

            // Only the height is forced odd, so the tip's row centerY lies exactly midway between
            // the top and bottom rows.
            if (arrowHeight % 2 == 0)
                arrowHeight--;

            int xRemainder = width - arrowWidth;
            int yRemainder = height - arrowHeight;
            int x;
            int y;
            if(isAddOn)
            {
                x = 0;
                y = 0;
            }
            else
            {
                x = xRemainder / 2 + xRemainder % 2;
                y = yRemainder / 2 + yRemainder % 2;
            }
            int right = x + arrowWidth - 1;
            int centerY = y + arrowHeight / 2;
            int bottom = y + arrowHeight - 1;

            Point[] points =
            {
                new Point(x, y),
                new Point(right, centerY),
                new Point(x, bottom)
            };

            Brush brush = Brushes.Red;
            Pen pen = Pens.Red;
            g.DrawPolygon(pen, points);
            g.FillPolygon(brush, points);
        }

        /// <summary>
        /// Outlines a red pencil slanting from the top right toward a tip on the bottom row, draws
        /// a line across its top end, and adds two small squares to the left of the tip. For 16x16
        /// the band thickness is round(16/12) = 1. The corners come out as p1 (13,1), p2 (8,11),
        /// point4 (15,2) and point3 (10,12).
        /// </summary>
        internal static void DrawDataChangedIndicator(Graphics g, Size imageSize)
        {
            int width = imageSize.Width;
            int height = imageSize.Height;

            int right = width - 1;
            int bottom = height - 1;

            float eraserWidthFactor = 1.0f / 12.0f;
            int eraserWidth = (int)Math.Round(width * eraserWidthFactor);
            int eraserHeight = (int)Math.Round(height * eraserWidthFactor);
            eraserWidth = Math.Max(eraserWidth, 1);
            eraserHeight = Math.Max(eraserHeight, 1);

            float eraser_p1_XFactor = 1.0f - (1.0f / 8.0f);
            int eraser_p1_X;
            int eraser_p1_Y = eraserHeight;
            eraser_p1_X = (int)Math.Round(eraser_p1_XFactor * width);
            // The cap at width-3 keeps the top edge from p1 to point4, which ends at the last
            // column, at least 2 pixels long. For 16 wide, round(14) = 14 is reduced to 13.
            eraser_p1_X = Math.Min(width - 3, eraser_p1_X);

            Point eraser_p1 = new Point(eraser_p1_X, eraser_p1_Y);

            float eraser_p2_XFactor = 0.5f;
            float eraser_p2_YFactor = 0.25f; // down from the bottom
            int eraser_p2_X = (int)Math.Round(eraser_p2_XFactor * width);
            // The offset above the bottom row is scaled from the width, not the height: for 16x16
            // it is round(0.25*16) = 4, giving y = 11.
            int eraser_p2_Y = bottom - (int)Math.Round(eraser_p2_YFactor * width);
            Point eraser_p2 = new Point(eraser_p2_X, eraser_p2_Y);
            int eraserPoint4X = right;
            int eraserPoint4Y = eraser_p1.Y + eraserHeight;
            Point eraserPoint4 = new Point(eraserPoint4X, eraserPoint4Y);

            int deltaX = eraserPoint4.X - eraser_p1.X;
            // Point3 is p2 shifted by the same horizontal and vertical step that separates point4
            // from p1, so the two long edges are parallel.
            int eraserPoint3X = eraser_p2.X + deltaX;
            int eraserPoint3Y = eraser_p2.Y + eraserHeight;
            Point eraserPoint3 = new Point(eraserPoint3X, eraserPoint3Y);

            // Calculate the pencil tip's x at the bottom using the center line of the pencil
            PointF topCenter = new PointF((eraser_p1.X + eraserPoint4.X) / 2, (eraser_p1.Y + eraserPoint4.Y) / 2);
            // Both midpoints are averaged with integer division before becoming PointF, so halves
            // are dropped; for example (1+2)/2 gives 1.
            PointF bottomCenter = new PointF((eraser_p2.X + eraserPoint3.X) / 2, (eraser_p2.Y + eraserPoint3.Y) / 2);
            int pencilPoint4X = (int)Math.Round(ScaledDrawingUtils.CalculateLineXFromY(topCenter, bottomCenter, bottom));
            Point pencilPoint4 = new Point(pencilPoint4X, bottom);

            // Pencil eraser point
            Point eraserAndPencilPoint = Point.Ceiling(ScaledDrawingUtils.CalculatePointOnLine(eraser_p1, eraser_p2, 0.1f));

            // Bottom right point of pencil lead
            Point pencilBottomRightPoint = Point.Ceiling(ScaledDrawingUtils.CalculatePointOnLine(eraserPoint4, eraserPoint3, 0.1f));

            // The first four points form the pencil body and pencilPoint4 is the tip on the bottom
            // row; the polygon closes from the tip back to p2.
            Point[] pencilPoints = new Point[]
            {
                eraser_p2,
                eraser_p1,
                eraserPoint4,
                eraserPoint3,
                pencilPoint4
            };

            Pen pen = Pens.Red;
            g.DrawPolygon(pen, pencilPoints);
            // Joins the two points computed above, which lie at fraction 0.1 along each long edge,
            // and so cuts across the body near the top end.
            g.DrawLine(pen, eraserAndPencilPoint, pencilBottomRightPoint);

            int squareWidth = eraserWidth;
            int squareSpacing = squareWidth + 2;

            // Runs for i = 1 and 2 only, so exactly two squares are drawn, each squareWidth+2
            // further left of the tip. DrawRectangle paints width+1 pixels, so placing the top at
            // bottom - squareWidth makes each square rest on the bottom row.
            for (int i = 1; i < 3; ++i)
            {
                int bulletSquareX = pencilPoint4.X - i * squareSpacing;
                Rectangle bulletRect = new Rectangle(bulletSquareX, bottom - squareWidth, squareWidth, squareWidth);

                g.DrawRectangle(pen, bulletRect);
            }
        }
        #endregion //Explorer Bar

        #region Filter Icon

        /// <summary>
        /// Returns a new 32bpp ARGB bitmap, left with its initial transparent background. It holds
        /// a red filled circle with a white bar above a smaller white block, all scaled from a
        /// 12x12 design.
        /// </summary>
        public static Image DrawDataErrorImage(Control control)
        {
            Size scaleSize = new Size(12, 12);
            Size image16x16Size = DpiUtilities.ConvertToScaledDpi(control, scaleSize);
            Rectangle imageRect = new Rectangle(Point.Empty, image16x16Size);

            // Circle
            Rectangle ellipseRect = imageRect;
            // DrawEllipse covers width+1 by height+1 pixels, so shrinking the box by one keeps the
            // outline inside the bitmap.
            ellipseRect.Width--;
            ellipseRect.Height--;

            // Rect
            float rectWidthFactor = 2.0f / scaleSize.Width;
            // The factors express the bar as 2x8 units of the 12-unit design. Unscaled that is 2x8
            // pixels, and at twice the size (24) it becomes 4x16.
            int rectWidth = (int)Math.Round(image16x16Size.Width * rectWidthFactor);

            float rectHeightFactor = 8.0f / scaleSize.Height;
            int rectHeight = (int)Math.Round(image16x16Size.Height * rectHeightFactor);

            Rectangle rect = new Rectangle(0, 0, rectWidth, rectHeight);
            DrawUtility.AdjustHAlign(HAlign.Center, ref rect, imageRect);
            DrawUtility.AdjustVAlign(VAlign.Middle, ref rect, imageRect);

            // topRect is the top half of the bar and bottomRect is a quarter of it, aligned to the
            // bar's bottom, which leaves a gap between them. For a bar height of 8 this gives 4
            // rows, a 2-row gap, then 2 rows.
            Rectangle topRect = rect;
            topRect.Height = topRect.Height / 2;
            Rectangle bottomRect = topRect;
            bottomRect.Height = bottomRect.Height / 2;
            DrawUtility.AdjustVAlign(VAlign.Bottom, ref bottomRect, rect);

            Bitmap image = new Bitmap(image16x16Size.Width, image16x16Size.Height, PixelFormat.Format32bppArgb);

            using (Graphics g = Graphics.FromImage(image))
            {
                g.FillEllipse(Brushes.Red, ellipseRect);
                g.DrawEllipse(Pens.Red, ellipseRect);
                g.FillRectangle(Brushes.White, topRect);
                g.FillRectangle(Brushes.White, bottomRect);
            }

            return image;
        }

        /// <summary>
        /// Draws the image of a filter funnel.
        /// </summary>
        /// <param name="drawParams">Parameters for drawing (size and location of drawing, DC, etc)</param>
        /// <param name="filled">Should filter be painted filled.</param>
        /// <param name="imageRect">Bounding rectangle of the image (so that eraser can be drawn at the bottom).</param>
        /// <param name="color">Color of outline.</param>
        public static void DrawFilterIcon
            (
                ref UIElementDrawParams drawParams,
                bool filled, 
                Rectangle imageRect,
                Color color
            )
        {
            // The first six-point outline starts across the top edge, narrows to a spout and runs
            // down to the bottom row. The top cone is eraserHeight tall and the spout is
            // funnelHeight tall.
            float eraserWidthPercentageOfFunnelWidth = 0.25f; 
            float eraserHeightPercentageOfFunnelHeight = 0.5f;

            int leftX = imageRect.Left;
            int rightX = imageRect.Right - 1;
            int topY = imageRect.Top;
            int bottomY = imageRect.Bottom - 1;

            int width = imageRect.Width;
            int height = imageRect.Height;

            // Eraser dimensions
            int eraserHeight = (int)Math.Ceiling(height * eraserHeightPercentageOfFunnelHeight);
            int funnelHeight = height - eraserHeight;
            
            // Math.Round with 0 digits rounds halves to even, so a width of 10 gives 2.5, which
            // becomes 2.
            int eraserWidth = (int)Math.Round(width * eraserWidthPercentageOfFunnelWidth, 0);
            int funnelWidth = width - eraserWidth; 
            int half_funnelWidth = funnelWidth / 2;

            // Filter point coords
            int filterPoint1_x = leftX;
            int filterPoint1_y = topY;

            int filterPoint2_x = rightX;
            int filterPoint2_y = topY;

            // Worked for 16x16 at (0,0): eraserHeight is 8, funnelHeight 8, eraserWidth 4,
            // funnelWidth 12 and half 6. The points are (0,0), (15,0), (9,7), (9,15), (6,15) and
            // (6,7), so the spout spans columns 6 to 9.
            int filterPoint3_x = rightX - half_funnelWidth;
            int filterPoint3_y = bottomY - funnelHeight;

            int filterPoint4_x = rightX - half_funnelWidth;
            int filterPoint4_y = bottomY; 

            int filterPoint5_x = leftX + half_funnelWidth;
            int filterPoint5_y = bottomY; 

            int filterPoint6_x = leftX + half_funnelWidth;
            int filterPoint6_y = bottomY - funnelHeight; 

            Point[] points = new Point[]
			{
                new Point(filterPoint1_x, filterPoint1_y),
                new Point(filterPoint2_x, filterPoint2_y),
                new Point(filterPoint3_x, filterPoint3_y),
                new Point(filterPoint4_x, filterPoint4_y),
                new Point(filterPoint5_x, filterPoint5_y),
                new Point(filterPoint6_x, filterPoint6_y)
			};

            // Draw it
            Graphics g = drawParams.Graphics;

            // Uses a scaled pen from drawParams' cache, which is not disposed here; the fill that
            // follows is painted over the same points.
            g.DrawPolygon(drawParams.GetPen(DrawCache.PenType.Scale, color), points);			

            // Fill the filter with blue when requested.
            if (filled)
            {
                Color blue = Color.FromArgb(0, 0, 240);

                using (Brush filledColor = new SolidBrush(blue))
                    g.FillPolygon(filledColor, points);			
            }
        }

        #endregion //Filter Icon

        #region Header Fix Indicator

        /// <summary>
        /// Draws the image of a push pin (normal or tilted)
        /// </summary>
        /// <param name="drawParams">Parameters for drawing (size and location of drawing, DC, etc)</param>
        /// <param name="isFixed">Determines whether pin should be drawn in fixed (not tilted) position or unlocked position (tilted to the left).</param>
        /// <param name="imageRect">Rect (location and size) of the pushpin.</param>
        /// <param name="color">Color of pin.</param>
        public static void DrawFixedHeaderIndicator(ref UIElementDrawParams drawParams, bool isFixed, Rectangle imageRect, Color color)
        {
            Single pinHeadHeightPercentOfImageHeight = 0.5f;
            Single pinHeadWidthPercentOfImageWidth = 0.5f;

            Single pinSegmentWidthAsPercentOfImageWidth = 1.0f / 9f;

            // Unscaled
            int imageRect_left = imageRect.Left;
            // Right and bottom are made inclusive pixel coordinates so that points placed on them
            // stay inside imageRect.
            int imageRect_right = imageRect.Right - 1;
            int imageRect_top = imageRect.Top;
            int imageRect_bottom = imageRect.Bottom - 1;

            int imageWidth = imageRect.Width;
            int imageHeight = imageRect.Height;

            // Determine the segment width needed so that the pin stands out.
            // Use scaling because if we just add 1 pixel (for vertical stroke)
            // at all resolutions then the 16 pixel version will look too wide.

            Single pinSegmentWidthSingle = pinSegmentWidthAsPercentOfImageWidth * imageWidth;
            // For a 16-pixel image, 16/9 = 1.78 rounds to 2; the Max keeps the segment at least
            // one pixel wide for tiny images.
            int pinSegmentWidth = (int)Math.Round(pinSegmentWidthSingle, 0);

            pinSegmentWidth = Math.Max(1, pinSegmentWidth);

            // Key pin width dimensions (after we know pinSegmentWidth)
            int pinMaxWidthPossible = imageWidth - 2;
            int pinHeadWidth = (int)Math.Ceiling(imageWidth * pinHeadWidthPercentOfImageWidth);
            // Capping at imageWidth-2 leaves at least a pixel of room on each side of the
            // crossbar.
            if (pinHeadWidth > pinMaxWidthPossible)
                pinHeadWidth = pinMaxWidthPossible;

            // An odd head width gives a single centre column for the needle. Worked for 16x16:
            // ceil(8) = 8 becomes 7, so pinX = (16-7)/2 = 4, the centre is 4+3 = 7, and the head
            // is the rectangle (6,0,3,8).
            if (pinHeadWidth % 2 == 0)
                pinHeadWidth -= 1;

            int pinX = imageRect_left + (imageWidth - pinHeadWidth) / 2;

            // Calculate the actual width of the pin head segment
            int pinHeadSegmentWidth = pinHeadWidth - (2 * pinSegmentWidth);

            // Horizontal center of the pin
            int pinHeadSegmentCenterX = pinX + pinHeadWidth / 2;

            // Pushpin pin head height
            int pinHeadHeight = (int)Math.Ceiling(imageHeight * pinHeadHeightPercentOfImageHeight);
            int pinBodyHeight = imageHeight - pinHeadHeight;

            // Pushpin key points for drawing & rotating image
            int pinHeadSegmentCenterWidth = pinSegmentWidth;
            Rectangle pinHeadRect = new Rectangle(pinX + pinSegmentWidth, imageRect_top, pinHeadSegmentWidth, pinHeadHeight);
            Point pinPoint1 = new Point(pinHeadSegmentCenterX, pinHeadRect.Bottom);
            Point pinPoint2 = new Point(pinHeadSegmentCenterX, imageRect_bottom);

            Point pinPoint3 = new Point(pinX, pinHeadRect.Bottom);
            // The crossbar runs from pinX to pinX + pinHeadWidth, for example 4 to 11, at the
            // head's bottom row; the needle runs from there down to the last row.
            Point pinPoint4 = new Point(pinX + pinHeadWidth, pinHeadRect.Bottom);

            // This is the right-hand strip of the head, pinSegmentWidth wide. It is filled so the
            // pin has a solid side, for example (7,0,2,8) for 16x16.
            Rectangle rightPinHeadSegmentRect = new Rectangle(pinHeadRect.Right - pinHeadSegmentCenterWidth,
                pinHeadRect.Top, pinHeadSegmentCenterWidth, pinHeadRect.Height);

            // When pin is in unlocked position, we will tilt the pushpin rectangle (and then pen) 
            // in direction to the left, and this is equivalent to rotating the image 90 degrees to the right.
            // So we calculate the pushpin key points as if it is locked, and rotate them
            // by 90 degrees within the image rect.
            if (!isFixed)
            {
                ScaledDrawingUtils.RotateRect90DegreesRight(imageRect, ref pinHeadRect);
                ScaledDrawingUtils.RotatePoint90DegreesRight(imageRect, ref pinPoint1);
                ScaledDrawingUtils.RotatePoint90DegreesRight(imageRect, ref pinPoint2);
                ScaledDrawingUtils.RotatePoint90DegreesRight(imageRect, ref pinPoint3);
                ScaledDrawingUtils.RotatePoint90DegreesRight(imageRect, ref pinPoint4);
                ScaledDrawingUtils.RotateRect90DegreesRight(imageRect, ref rightPinHeadSegmentRect);
            }

            // Draw it
            Pen pen = drawParams.GetPen(DrawCache.PenType.Scale, color);

            Graphics g = drawParams.Graphics;

            // DrawRectangle paints width+1 by height+1 pixels, so the head outline extends one
            // pixel past pinHeadRect on its right and bottom.
            g.DrawRectangle(pen, pinHeadRect.X, pinHeadRect.Y, pinHeadRect.Width, pinHeadRect.Height);
            g.DrawLine(pen, pinPoint1, pinPoint2);
            g.DrawLine(pen, pinPoint3, pinPoint4);

            using (Brush brush = new SolidBrush(color))
                g.FillRectangle(brush, rightPinHeadSegmentRect.X, rightPinHeadSegmentRect.Y, rightPinHeadSegmentRect.Width, rightPinHeadSegmentRect.Height);
        }

        #endregion //Header Fix Indicator

        #region Row Summary Icon

        /// <summary>
        /// Draws the 'row summary' image, currently in bottom right corner of the cell right above the scrollbar.
        /// </summary>
        /// <param name="drawParams">Parameters for drawing (size and location of drawing, DC, etc)</param>
        /// <param name="imageRect">Rect of image to be drawn.</param>
        /// <param name="color">Color of image.</param>
        public static void DrawRowSummaryIcon
            (
                ref UIElementDrawParams drawParams,
                Rectangle imageRect,
                Color color
            )
        {
            int width = imageRect.Width;
            // One row is taken off the height before the glyph size is chosen from the shorter
            // side.
            int height = imageRect.Height - 1;

            int imageSize = Math.Min(width, height);
            float fontSize = ScaledDrawingUtils.GetFontSizeInPointsToFitHeightInPixels(imageSize);

            Graphics g = drawParams.Graphics;

            // The font and the cloned format are created for each call and disposed when the using
            // blocks end.
            using (Font font = new Font("Arial", fontSize))
            using (StringFormat format = (StringFormat)StringFormat.GenericTypographic.Clone())
            {
                // Centring on both axes within imageRect places the sigma in the middle of the
                // rectangle, whatever its exact glyph metrics.
                format.Alignment = StringAlignment.Center;
                format.LineAlignment = StringAlignment.Center;
                // Scale the string by providing a bounding rect, 
                // instead of having the string length and transform cause scaling.

                GdiDrawStringFlags drawStringFlags = GdiDrawStringFlags.NoPrefix | GdiDrawStringFlags.SingleLine;
                DrawUtility.DrawString(g, sigma.ToString(), font, color, imageRect, format, drawStringFlags);
            }
        }

        #endregion //Row Summary Icon

        #region Swap

        /// <summary>
        /// Fills a downward triangle that spans the width and half the height, centred vertically.
        /// An even width is trimmed on the left as in DrawSortIndicator. For height 16,
        /// triangleHeight is 8, the top is 0+8/2 = 4 and the bottom is 12.
        /// </summary>
        public static void DrawSwapDropdown(ref UIElementDrawParams drawParams,
                Rectangle imageRect, Color color)
        {
            int leftX = imageRect.Left;
            int rightX = imageRect.Right - 1;
            int topY = imageRect.Top;
            int bottomY = imageRect.Bottom - 1;

            int width = imageRect.Width;
            int height = imageRect.Height;

            if (width % 2 == 0)
            {
                width--;
                leftX++;
            }
            int halfWidth = leftX + width / 2;

            // Center the triangle vertically
            int triangleHeight = height / 2;
            int remainingHeight = height - triangleHeight;
            int triangleTop = topY + remainingHeight / 2;
            int triangleBottom = triangleTop + triangleHeight;

            Point[] points = new Point[]
			{
				new Point(leftX, triangleTop),
				new Point(rightX, triangleTop),
				new Point(halfWidth, triangleBottom)
			};

            // Draw it
            using (Brush brush = new SolidBrush(color))
                drawParams.Graphics.FillPolygon(brush, points);
        }

        #endregion //Swap

        #region Image Rect

        /// <summary>
        /// Starts from a square with the element's shorter side. When useButtonPadding is set, it
        /// subtracts HEADER_BUTTON_PADDING and twice the RaisedSoft border thickness, then centres
        /// the square in the element rectangle. For example, a shorter side of 18 with a padding of
        /// 4 and a border of 1 would leave a 12-pixel square.
        /// </summary>
        internal static Rectangle GetImageRectForElement(ref UIElementDrawParams drawParams, UltraGridLayout layout, bool useButtonPadding = true)
        {
            Rectangle elementRect = drawParams.ElementDrawingRect;
            int imageSize = Math.Min(elementRect.Width, elementRect.Height);
            Rectangle imageRect;

            if (useButtonPadding)
            {
                int borderThickness = layout.GetBorderThickness(UIElementBorderStyle.RaisedSoft);
                imageSize -= layout.HEADER_BUTTON_PADDING + borderThickness * 2;
            }

            imageRect = new Rectangle(0, 0, imageSize, imageSize);
            DrawUtility.AdjustHAlign(HAlign.Center, ref imageRect, elementRect);
            DrawUtility.AdjustVAlign(VAlign.Middle, ref imageRect, elementRect);

            return imageRect;
        }

        #endregion //Image Rect
    }
}
