/*
 * Owner-drawn, multi-select list box that paints each item's zero-based index in a raised box,
 * followed by the item's text. Add and Remove go through RefreshSizeCalculations, which measures
 * every item to set a shared index-box size, ItemHeight and HorizontalExtent. InternalDrawItem
 * uses that shared size when painting. Font changes and shrinking widths also trigger
 * re-measurement.
 */
namespace Infragistics.Win.UltraWinGrid
{
    using Infragistics.Win;
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;

    [ToolboxItem(false)]
    internal class IndexListBox : ListBox
    {
        private const int ActionFailed = -1;
        /// <summary>
        /// Largest index box over all items, shared by every row so the text column lines up.
        /// </summary>
        private Size indexAreaSize = new Size(0, 0);
        /// <summary>
        /// Size at the previous resize, used to detect shrinking.
        /// </summary>
        private Size lastSize = new Size(0, 0);
        private const int Padding = 2;
        private const int BorderWidth = 2;

        public IndexListBox()
        {
            base.IntegralHeight = false;
            base.DrawMode = DrawMode.OwnerDrawFixed;
            base.SelectionMode = SelectionMode.MultiExtended;
        }

        /// <summary>
        /// A null object is not added and returns -1; otherwise returns the index the list box
        /// assigned.
        /// </summary>
        public int Add(object obj)
        {
            if (obj == null)
            {
                return -1;
            }
            return this.InternalInsertItem(base.Items.Count, obj);
        }

        /// <summary>
        /// An index at or past the end appends and returns the index reported by Items.Add.
        /// Otherwise the item is inserted and the requested index returned. Sizes are re-measured
        /// either way.
        /// </summary>
        private int InternalInsertItem(int index, object obj)
        {
            int num = index;
            if (index >= base.Items.Count)
            {
                num = base.Items.Add(obj);
            }
            else
            {
                base.Items.Insert(index, obj);
            }
            this.RefreshSizeCalculations();
            return num;
        }

        /// <summary>
        /// The index box is the measured index text plus 4 pixels in each direction. The item is as
        /// wide as the text plus the index box and as tall as the larger of the two. Example: index
        /// text 7x13 and item text 50x13 give an 11x17 box and a 61x17 item. A missing Graphics or
        /// Font yields zero sizes.
        /// </summary>
        private static Size GetItemSize(string text, int index, Graphics g, Font f, out Size indexAreaSize)
        {
            if ((g == null) || (f == null))
            {
                indexAreaSize = new Size(0, 0);
                return new Size(0, 0);
            }
            Size empty = Size.Ceiling(DrawUtility.MeasureString(g, index.ToString(), (Font)f));
            empty.Height += 4;
            empty.Width += 4;
            indexAreaSize = empty;
            Size size2 = Size.Ceiling(DrawUtility.MeasureString(g, text, (Font)f));
            return new Size(size2.Width + empty.Width, Math.Max(empty.Height, size2.Height));
        }

        public void Remove(object obj)
        {
            base.Items.Remove(obj);
            this.RefreshSizeCalculations();
        }

        private void RefreshSizeCalculations()
        {
            // An empty list keeps the previous sizes.
            if (base.Items.Count != 0)
            {
                Graphics cachedGraphics = DrawUtility.GetCachedGraphics(this);
                int val = 0;
                int num = 0;
                this.indexAreaSize = new Size(0, 0);
                try
                {
                    for (int i = 0; i < base.Items.Count; i++)
                    {
                        Size size2;
                        Size size = GetItemSize(base.Items[i].ToString(), i, cachedGraphics, this.Font, out size2);
                        this.indexAreaSize = new Size(Math.Max(size2.Width, this.indexAreaSize.Width), Math.Max(size2.Height, this.indexAreaSize.Height));
                        val = Math.Max(val, size.Height);
                        num = Math.Max(num, size.Width);
                    }
                }
                finally
                {
                    DrawUtility.ReleaseCachedGraphics(cachedGraphics);
                }
                // ItemHeight is kept at least 1; HorizontalExtent adds 2 pixels to the widest
                // item.
                this.ItemHeight = Math.Max(val, 1);
                base.HorizontalExtent = num + 2;
            }
        }

        private void InternalDrawItem(DrawItemEventArgs e)
        {
            if (base.Items.Count != 0)
            {
                Rectangle bounds = e.Bounds;
                Rectangle rect = new Rectangle(bounds.Location, this.indexAreaSize);
                e.Graphics.FillRectangle(SystemBrushes.Control, rect);
                ControlPaint.DrawBorder3D(e.Graphics, rect, Border3DStyle.Raised);
                // Moves the index text 2 pixels in from each side, inside the 3D border.
                rect.X += 2;
                rect.Y += 2;
                rect.Width -= 4;
                rect.Height -= 4;
                StringFormat format = new StringFormat(StringFormatFlags.FitBlackBox | StringFormatFlags.NoWrap | StringFormatFlags.NoClip);
                format.Alignment = StringAlignment.Center;
                using (SolidBrush brush = new SolidBrush(SystemColors.ControlText))
                {
                    DrawUtility.DrawString(e.Graphics, e.Index.ToString(), e.Font, brush, (RectangleF)rect, format);
                }
                // The text area starts right after the shared index box, with a further 2-pixel
                // margin.
                bounds.Width -= this.indexAreaSize.Width;
                bounds.X += this.indexAreaSize.Width;
                Rectangle layoutRectangle = bounds;
                layoutRectangle.Width -= 2;
                layoutRectangle.X += 2;
                string s = base.Items[e.Index].ToString();
                Size size2 = Size.Ceiling(DrawUtility.MeasureString(e.Graphics, s, e.Font, s.Length, format));
                // Centers the measured text vertically within the row.
                layoutRectangle.Y += (layoutRectangle.Height - size2.Height) / 2;
                // An empty item draws only its index box, with no background fill or focus
                // rectangle.
                if ((s != null) && (s.Length != 0))
                {
                    SolidBrush brush = Utilities.CreateSolidBrush(e.ForeColor);
                    SolidBrush brush3 = Utilities.CreateSolidBrush(e.BackColor);
                    e.Graphics.FillRectangle(brush3, bounds);
                    format.Alignment = StringAlignment.Near;
                    format.Trimming = StringTrimming.None;
                    DrawUtility.DrawString(e.Graphics, s, e.Font, brush, (RectangleF)layoutRectangle, format);
                    brush.Dispose();
                    brush3.Dispose();
                    if ((e.State & DrawItemState.Focus) == DrawItemState.Focus)
                    {
                        ControlPaint.DrawFocusRectangle(e.Graphics, bounds, e.ForeColor, e.BackColor);
                    }
                }
                format.Dispose();
            }
        }

        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            if (base.DrawMode == DrawMode.OwnerDrawFixed)
            {
                this.InternalDrawItem(e);
            }
            base.OnDrawItem(e);
        }

        protected override void OnFontChanged(EventArgs e)
        {
            this.RefreshSizeCalculations();
            base.OnFontChanged(e);
        }

        /// <summary>
        /// Only a narrower control re-measures; growing just records the new size.
        /// </summary>
        protected override void OnResize(EventArgs e)
        {
            if (base.Width < this.lastSize.Width)
            {
                this.RefreshSizeCalculations();
            }
            this.lastSize = base.Size;
            base.OnResize(e);
        }
    }
}
