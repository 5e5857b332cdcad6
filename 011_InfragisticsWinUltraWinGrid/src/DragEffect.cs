/*
 * Coordinates the feedback and completion of a header drag in the grid: a DragStrategy decides
 * where a drop is valid and performs it, while a DragDropIndicatorManager, created on demand,
 * shows the floating drag image and the drop-position arrows. Setup attaches a strategy and
 * prepares the indicators. OnDragMove runs on each mouse move to validate the location, set
 * CurrentCursor and show or hide the drop guides. OnLeftButtonUp drops only when the cursor state
 * is Valid. It and OnCancelMode end in TerminateMove, which disposes the indicator manager and
 * clears the strategy, so Setup must be called again before the next drag.
 */
namespace Infragistics.Win.UltraWinGrid
{
    using Infragistics.Shared;
    using Infragistics.Win;
    using System;
    using System.Drawing;
    using System.Windows.Forms;

    internal class DragEffect
    {
        /// <summary>
        /// Drag state read by OnLeftButtonUp to decide whether to drop; it is separate from the
        /// system cursor, which only TerminateMove resets.
        /// </summary>
        private UltraWinGrid.CurrentCursor currentCursor;
        private DragDropIndicatorManager dragDropIndicatorManager;
        private DragStrategy dragStrategy;
        private UltraGrid grid;
        /// <summary>
        /// Position of the active column scroll region at the previous move; a change since then
        /// makes OnDragMove skip its shortcut and revalidate fully.
        /// </summary>
        private int lastColScrollRegionPosition =-1;
        /// <summary>
        /// When non-empty and containing the mouse, OnDragMove only moves the drag image instead of
        /// revalidating; HideDropGuides resets it to empty.
        /// </summary>
        private Rectangle activeItemRect = Rectangle.Empty;

        internal DragEffect(UltraGrid grid)
        {
            this.grid = grid;
            this.dragStrategy = null;
            this.currentCursor = UltraWinGrid.CurrentCursor.None;
            this.activeItemRect = Rectangle.Empty;
        }

        /// <summary>
        /// Card labels get a horizontal guide at the item's left edge, on its top for Before and
        /// its bottom otherwise. Other items get a guide on the top edge, at the left for Before
        /// and the right for After; any other location leaves X at 0. Example: bounds (10,20,30,40)
        /// with After gives (40,20); as a card label it gives (10,60).
        /// </summary>
        internal static Point CalcDropGuideDisplayPoint(Rectangle itemBounds, DropLocationInfo dropLocationInfo)
        {
            DropLocation dropLocation = dropLocationInfo.DropLocation;
            Point empty = Point.Empty;
            if (dropLocationInfo.IsDropTargetCardLabel)
            {
                empty.X = itemBounds.X;
                if (DropLocation.Before == dropLocation)
                {
                    empty.Y = itemBounds.Top;
                }
                else
                {
                    empty.Y = itemBounds.Bottom;
                }
                return empty;
            }
            empty.Y = itemBounds.Top;
            if (DropLocation.Before == dropLocation)
            {
                empty.X = itemBounds.Left;
                return empty;
            }
            if (DropLocation.After == dropLocation)
            {
                empty.X = itemBounds.Right;
            }
            return empty;
        }

        /// <summary>
        /// Going through the property creates the manager if needed before the drag image is shown.
        /// </summary>
        internal void Display()
        {
            if (this.DragDropIndicatorManager != null)
            {
                this.DragDropIndicatorManager.ShowDragIndicator();
            }
            this.CurrentCursor = UltraWinGrid.CurrentCursor.Valid;
        }

        /// <summary>
        /// Tests the field rather than the property so that hiding never creates a manager.
        /// </summary>
        internal void HideDragIndicator()
        {
            if (this.dragDropIndicatorManager != null)
            {
                this.DragDropIndicatorManager.HideDragIndicator();
            }
        }

        /// <summary>
        /// The null test goes through the property, which creates a manager on demand.
        /// activeItemRect is cleared so the next move revalidates.
        /// </summary>
        internal bool HideDropGuides()
        {
            bool flag = false;
            if (this.DragDropIndicatorManager != null)
            {
                this.DragDropIndicatorManager.HideDropIndicator();
                flag = true;
            }
            this.activeItemRect = Rectangle.Empty;
            return flag;
        }

        /// <summary>
        /// Returns false without a strategy. It first asks the strategy about the raw point. If
        /// that fails, a column drag over the group-by box is rejected outright. Otherwise, when
        /// the grid has no grid-bag drag strategy, the point is raised by half the drag image
        /// height and tested again. On success point is replaced by the point that passed. Example:
        /// a 20-pixel image and a failing (100,50) are retried at (100,40).
        /// </summary>
        internal bool IsLocationValid(ref Point point, DropLocationInfo dropLocationInfo, ref Rectangle itemBounds)
        {
            if (this.dragStrategy == null)
            {
                return false;
            }
            bool flag = false;
            int num = 0;
            if (this.DragDropIndicatorManager != null)
            {
                // Reading this property creates the manager if none exists.
                num = DragDropIndicatorManager.DragIndicatorRectangle.Height;
            }
            Point pt = point;
            pt = point;
            flag = this.dragStrategy.IsLocationValid(pt, dropLocationInfo, ref itemBounds);
            if (flag)
            {
                point = pt;
                return true;
            }
            if (this.dragStrategy is DragStrategyColumn)
            {
                UIElement descendant = this.grid.DisplayLayout.GetUIElement(false);
                descendant = descendant.GetDescendant(typeof(GroupByBoxUIElement));
                if ((descendant != null) && descendant.DrawingRect.Contains(point))
                {
                    return false;
                }
            }
            // Grid-bag layouts are retried at the unshifted point.
            if (this.grid.gridBagLayoutDragStrategy == null)
            {
                pt.Y -= num / 2;
            }
            flag = this.dragStrategy.IsLocationValid(pt, dropLocationInfo, ref itemBounds);
            if (flag)
            {
                point = pt;
                return true;
            }
            return flag;
        }

        /// <summary>
        /// Callers pass screen coordinates; nothing happens until the drag image has been made
        /// visible.
        /// </summary>
        internal void MoveDragIndicator(Point mouseLoc)
        {
            if ((this.dragDropIndicatorManager != null) && this.DragDropIndicatorManager.IsDragIndicatorVisible)
            {
                this.DragDropIndicatorManager.ShowDragIndicator(mouseLoc);
            }
        }

        internal void OnCancelMode()
        {
            this.TerminateMove();
        }

        internal void OnDragMove(Point mouseLoc, bool isMultiSelectColumnChooser = false)
        {
            // Stays true unless the active column scroll region has scrolled since the previous
            // move.
            bool flag = true;
            if ((this.grid != null) && (this.grid.ActiveColScrollRegion != null))
            {
                int position = this.grid.ActiveColScrollRegion.Position;
                if (this.lastColScrollRegionPosition != position)
                {
                    flag = false;
                }
                this.lastColScrollRegionPosition = position;
            }
            // Shortcut: the mouse is still inside the last active item, so only the drag image is
            // moved.
            if (flag && !this.activeItemRect.IsEmpty && this.activeItemRect.Contains(mouseLoc))
            {
                if (this.grid != null)
                {
                    mouseLoc = this.grid.EditorContainerControl.PointToScreen(mouseLoc);
                }
                this.MoveDragIndicator(mouseLoc);
                if (this.grid != null)
                {
                    this.grid.Update();
                }
            }
            else
            {
                bool flag2 = false;
                DropLocationInfo dropLocationInfo = new DropLocationInfo();
                Rectangle empty = Rectangle.Empty;
                if (this.dragStrategy != null)
                {
                    // Keeps the real mouse location, because IsLocationValid may shift mouseLoc;
                    // the drag image must still follow the cursor.
                    Point point = mouseLoc;
                    flag2 = this.IsLocationValid(ref mouseLoc, dropLocationInfo, ref empty);
                    if (!flag2)
                    {
                        this.CurrentCursor = UltraWinGrid.CurrentCursor.Invalid;
                        this.HideDropGuides();
                    }
                    else
                    {
                        this.CurrentCursor = UltraWinGrid.CurrentCursor.Valid;
                        // The location is valid, but the strategy can still refuse this particular
                        // drop; then only the guides are hidden and the cursor stays Valid.
                        if (this.dragStrategy.IsDropValid(mouseLoc, dropLocationInfo, empty, isMultiSelectColumnChooser))
                        {
                            dropLocationInfo.SetDropTargetItemBounds(empty);
                            bool flag3 = true;
                            // Fills dropLocationInfo with the Before or After side used by the
                            // guide calculation below.
                            this.dragStrategy.GetDropLocation(dropLocationInfo, mouseLoc, empty);
                            Point point2 = CalcDropGuideDisplayPoint(empty, dropLocationInfo);
                            // The guide is suppressed when neither its X nor X plus or minus 2
                            // lies in any column scroll region. The 2-pixel tolerance lets a guide
                            // on a region boundary still count.
                            if (((this.grid.DisplayLayout != null) && (this.grid.DisplayLayout.GetColScrollRegions(false) != null)) && ((this.grid.DisplayLayout.GetColScrollRegions(false).GetRegionFromOrigin(point2.X) == null) && (this.grid.DisplayLayout.GetColScrollRegions(false).GetRegionFromOrigin(point2.X - 2) == null)) && (this.grid.DisplayLayout.GetColScrollRegions(false).GetRegionFromOrigin(point2.X + 2) == null))
                            {
                                flag3 = false;
                            }
                            // For a grid item, the element shown is the header under the mouse or,
                            // inside the group-by box, the matching group-by button; its
                            // visibility decides whether the guide is drawn.
                            if (dropLocationInfo.GridItem != null)
                            {
                                UIElement uIElement = this.grid.DisplayLayout.GetUIElement(false);
                                UIElement descendant = null;
                                if (uIElement != null)
                                {
                                    descendant = uIElement.ElementFromPoint(mouseLoc);
                                    if (descendant == null)
                                    {
                                        // No element under the mouse ends the move early, leaving
                                        // the drag image where it was and skipping Update.
                                        return;
                                    }
                                    UIElement ancestor = null;
                                    if (descendant is HeaderUIElement)
                                    {
                                        ancestor = descendant;
                                    }
                                    else
                                    {
                                        ancestor = descendant.GetAncestor(typeof(HeaderUIElement));
                                    }
                                    if (ancestor == null)
                                    {
                                        ancestor = descendant.GetAncestor(typeof(GroupByBoxUIElement));
                                        if (ancestor != null)
                                        {
                                            UIElement desc = null;
                                            if (dropLocationInfo.GridItem != null)
                                            {
                                                desc = ancestor.GetDescendant(typeof(GroupByButtonUIElement), dropLocationInfo.GridItem);
                                            }
                                            else if (dropLocationInfo.GroupByBand != null)
                                            {
                                                desc = ancestor.GetDescendant(typeof(GroupByBandLabelUIElement), dropLocationInfo.GroupByBand);
                                            }
                                            if (desc != null)
                                            {
                                                ancestor = desc;
                                            }
                                        }
                                    }
                                    descendant = ancestor;
                                }
                                if (descendant != null)
                                {
                                    // A fully visible element shows the guide directly. A partly
                                    // hidden one shows it only when the guide point, the pixel
                                    // left of it, or a box around it reaches the element's visible
                                    // clip area.
                                    if (descendant.IsFullyVisible && flag3)
                                    {
                                        this.ShowDropGuides(dropLocationInfo, mouseLoc, empty);
                                    }
                                    else
                                    {
                                        Rectangle clipRect = descendant.ClipRect;
                                        // A 1x1 rectangle inflated by 4 on each side becomes a 9x9
                                        // box centered on the guide point.
                                        Rectangle rect2 = new Rectangle(point2.X, point2.Y, 1, 1);
                                        rect2.Inflate(4, 4);
                                        if (((clipRect.Contains(point2) || clipRect.Contains(new Point(point2.X - 1, point2.Y))) || !Rectangle.Intersect(clipRect, rect2).IsEmpty) && flag3)
                                        {
                                            this.ShowDropGuides(dropLocationInfo, mouseLoc, empty);
                                        }
                                        else
                                        {
                                            this.HideDropGuides();
                                        }
                                    }
                                }
                            }
                            else if (flag3)
                            {
                                // Without a grid item the strategy's bounds alone decide; empty
                                // bounds mean there is nothing to point at.
                                if (!empty.IsEmpty)
                                {
                                    this.ShowDropGuides(dropLocationInfo, mouseLoc, empty);
                                }
                                else
                                {
                                    this.HideDropGuides();
                                }
                            }
                            else
                            {
                                this.HideDropGuides();
                            }
                        }
                        else
                        {
                            this.HideDropGuides();
                        }
                    }
                    // Runs after every validation outcome so the drag image keeps tracking the
                    // real cursor. Update repaints the grid immediately during the drag.
                    if (this.grid != null)
                    {
                        point = this.grid.EditorContainerControl.PointToScreen(point);
                    }
                    this.MoveDragIndicator(point);
                    if (this.grid != null)
                    {
                        this.grid.Update();
                    }
                }
            }
        }

        /// <summary>
        /// A drop happens only when the last move left the cursor Valid and the release point
        /// validates again. Whether or not a drop happens, TerminateMove ends the drag.
        /// </summary>
        internal void OnLeftButtonUp(Point mouseLoc)
        {
            if (this.dragStrategy != null)
            {
                bool flag;
                UltraWinGrid.CurrentCursor valid = UltraWinGrid.CurrentCursor.Valid;
                if (valid.Equals(this.CurrentCursor))
                {
                    DropLocationInfo dropLocationInfo = new DropLocationInfo();
                    Rectangle empty = Rectangle.Empty;
                    if (this.IsLocationValid(ref mouseLoc, dropLocationInfo, ref empty))
                    {
                        ColScrollRegion activeColScrollRegion;
                        HeaderBase column = null;
                        if (dropLocationInfo != null)
                        {
                            // The target header is the column header for a column target and the
                            // group header otherwise. Its fixed state is compared with that of the
                            // dragged headers.
                            column = dropLocationInfo.IsDropTargetColumn ? ((HeaderBase)dropLocationInfo.ColumnHeader) : ((HeaderBase)dropLocationInfo.GroupHeader);
                        }
                        if (this.grid != null)
                        {
                            activeColScrollRegion = this.grid.ActiveColScrollRegion;
                        }
                        else
                        {
                            activeColScrollRegion = null;
                        }
                        if (column != null && activeColScrollRegion != null)
                        {
                            flag = column.Band.IsHeaderFixed(activeColScrollRegion, column);
                        }
                        else
                        {
                            flag = false;
                        }
                        bool flag2 = true;
                        // Clears flag2 as soon as any dragged header is fixed in the active
                        // region, so flag2 ends true only when none are.
                        if (((activeColScrollRegion != null) && (this.dragStrategy != null)) && ((dropLocationInfo != null) && (this.dragStrategy.DragItems != null)) && (this.dragStrategy.DragItems.Count > 0))
                        {
                            int num = 0;
                            while (flag2 && (num < this.dragStrategy.DragItems.Count))
                            {
                                HeaderBase base3 = this.dragStrategy.DragItems[num];
                                if ((base3 != null) && base3.Band.IsHeaderFixed(activeColScrollRegion, base3))
                                {
                                    flag2 = false;
                                }
                                num++;
                            }
                        }
                        // The drop runs before the scroll below, so the scroll uses the layout
                        // after the drop.
                        this.dragStrategy.Drop(mouseLoc, dropLocationInfo, empty);
                        // Dropping only non-fixed headers onto a fixed header scrolls the band's
                        // first non-fixed header into view, so the moved headers are not left
                        // scrolled away.
                        if ((((activeColScrollRegion != null) && (this.dragStrategy != null)) && ((dropLocationInfo != null) && (this.dragStrategy.DragItems != null))) && ((this.dragStrategy.DragItems.Count > 0) && (column != null)) && (flag && flag2))
                        {
                            HeaderBase firstNonFixedHeader = column.Band.GetFirstNonFixedHeader(activeColScrollRegion);
                            if (firstNonFixedHeader != null)
                            {
                                activeColScrollRegion.ScrollHeaderIntoView(firstNonFixedHeader, false);
                            }
                        }
                    }
                }
            }
            this.TerminateMove();
        }

        /// <summary>
        /// Stores the strategy, which may be null, and clears any previous drag image. The
        /// strategy's bitmap item then renders its own drag image through this object. The band's
        /// drop indicator settings are applied only when ShouldSerialize reports them as set.
        /// Returns true in every case.
        /// </summary>
        internal bool Setup(DragStrategy strategy)
        {
            this.dragStrategy = strategy;
            if (this.dragDropIndicatorManager != null)
            {
                this.dragDropIndicatorManager.InitializeDragIndicator(null);
            }
            if (this.dragStrategy != null)
            {
                HeaderBase dragBitmapItem = this.dragStrategy.GetDragBitmapItem();
                if (dragBitmapItem != null)
                {
                    dragBitmapItem.SetDragBitmap(this, this.dragStrategy.IsMultiItemDrag());
                    UltraGridBand band = dragBitmapItem.Band;
                    if ((band != null) && (this.dragDropIndicatorManager != null))
                    {
                        DragDropIndicatorSettings dragDropIndicatorSettingsResolved = band.DragDropIndicatorSettingsResolved;
                        if (dragDropIndicatorSettingsResolved.ShouldSerialize())
                        {
                            this.dragDropIndicatorManager.InitializeDropIndicator(dragDropIndicatorSettingsResolved);
                        }
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// The offset is set before the image is loaded; the property creates a manager if none
        /// exists.
        /// </summary>
        internal void SetBitmap(Bitmap newBitmap, System.Drawing.Region windowRegion, Point dragWindowOffset)
        {
            this.DragDropIndicatorManager.DragIndicatorOffset = dragWindowOffset;
            this.DragDropIndicatorManager.InitializeDragIndicator(newBitmap, windowRegion);
        }

        /// <summary>
        /// Returns false when the bounds are empty, there is no manager or grid, or the point is
        /// over the column chooser. Otherwise it shows the arrow around the item's screen rectangle
        /// and returns true.
        /// </summary>
        internal bool ShowDropGuides(DropLocationInfo dropLocationInfo, Point point, Rectangle itemBounds)
        {
            if (itemBounds.IsEmpty)
            {
                return false;
            }
            if (this.DragDropIndicatorManager == null || this.grid == null)
            {
                return false;
            }
            bool flag = this.grid.IsOverColumnChooser(point, false);
            if (flag)
            {
                return false;
            }
            DropLocation first = dropLocationInfo.DropLocation;
            // In right-to-left layouts Before and After are swapped, so the arrow lands on the
            // visually correct side.
            if (this.grid.RightToLeft == RightToLeft.Yes)
            {
                if (first == DropLocation.Before)
                {
                    first = DropLocation.After;
                }
                else if (first == DropLocation.After)
                {
                    first = DropLocation.Before;
                }
            }
            IndicatorAlignment alignment = (first == DropLocation.Before) ? (IndicatorAlignment.LeftAbove) : (IndicatorAlignment.RightBelow);
            // Card labels are stacked vertically, so their guide runs horizontally; headers get a
            // vertical guide.
            Orientation orientation = dropLocationInfo.IsDropTargetCardLabel ? (Orientation.Horizontal) : (Orientation.Vertical);
            this.DragDropIndicatorManager.ShowDropIndicator(this.grid.EditorContainerControl.RectangleToScreen(itemBounds), alignment, orientation);
            return true;
        }

        /// <summary>
        /// Disposes the manager so the next drag starts with a fresh one from the property.
        /// Clearing the strategy makes later moves and releases do nothing until Setup is called
        /// again.
        /// </summary>
        private bool TerminateMove()
        {
            this.DragDropIndicatorManager.HideDragIndicator();
            this.DragDropIndicatorManager.HideDropIndicator();
            if (this.dragDropIndicatorManager != null)
            {
                this.dragDropIndicatorManager.Dispose();
                this.dragDropIndicatorManager = null;
            }
            Cursor.Current = Cursors.Default;
            this.dragStrategy = null;
            return true;
        }

        /// <summary>
        /// The setter only stores the value; it does not change the system cursor.
        /// </summary>
        internal UltraWinGrid.CurrentCursor CurrentCursor
        {
            get
            {
                return this.currentCursor;
            }
            set
            {
                if (this.currentCursor != value)
                {
                    this.currentCursor = value;
                }
            }
        }

        /// <summary>
        /// Created on first access with the grid as owner, horizontal orientation, 0.6 and large
        /// arrows; the getter never returns null, and TerminateMove discards the instance.
        /// </summary>
        internal Infragistics.Win.DragDropIndicatorManager DragDropIndicatorManager
        {
            get
            {
                if (this.dragDropIndicatorManager == null)
                {
                    this.dragDropIndicatorManager = new DragDropIndicatorManager(Orientation.Horizontal, (Control)this.grid, 0.6);
                    this.dragDropIndicatorManager.DropIndicatorArrowSize = DragDropIndicatorManager.ArrowSize.Large;
                }
                return this.dragDropIndicatorManager;
            }
        }

        /// <summary>
        /// Null before Setup and after TerminateMove.
        /// </summary>
        internal DragStrategy DragStrategy
        {
            get
            {
                return this.dragStrategy;
            }
        }
    }
}
