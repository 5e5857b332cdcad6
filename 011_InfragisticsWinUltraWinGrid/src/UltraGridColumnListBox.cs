/*
 * List box of column wrappers that paints columns in gray when the editor info reports them as
 * bound. The column is taken from each item through IColumnUITypeEditorInfo, and the index box and
 * text layout are drawn by IndexListBox.
 */
namespace Infragistics.Win.UltraWinGrid
{
    using Infragistics.Win;
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;

    [ToolboxItem(false)]
    internal class UltraGridColumnListBox : IndexListBox
    {
        private IColumnUITypeEditorInfo columnUITypeEditorInfo;

        internal UltraGridColumnListBox(IColumnUITypeEditorInfo columnUITypeEditorInfo)
        {
            this.columnUITypeEditorInfo = columnUITypeEditorInfo;
        }

        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            // An index outside the item range is passed on with the original arguments.
            DrawItemEventArgs e2 = e;
            if ((e.Index >= 0) && (e.Index < base.Items.Count))
            {
                object wrapper = base.Items[e.Index];
                object columnFromWrapper = this.columnUITypeEditorInfo.GetColumnFromWrapper(wrapper);
                bool flag = this.columnUITypeEditorInfo.IsBound(columnFromWrapper);
                if ((columnFromWrapper != null) && flag)
                {
                    // Only the fore color changes to GrayText; bounds, state and back color are
                    // kept.
                    e2 = new DrawItemEventArgs(e.Graphics, e.Font, e.Bounds, e.Index, e.State, SystemColors.GrayText, e.BackColor);
                }
            }
            base.OnDrawItem(e2);
        }
    }
}
