using System;
using Infragistics.Win.UltraWinScrollBar;
using System.Windows.Forms;
using System.Drawing;
using System.Diagnostics;
using Infragistics.Shared;


namespace Infragistics.Win
{
    /// <summary>
    /// Maintains ScrollBarInfo and ScrollBarLook instances to be used
    /// by the vertical scrollbar in the display area of the dropdown/list.
    /// Also maintains information about what items are in the viewable area
    /// and what itme is at the top of the viewable area.
    /// </summary>
	internal class ValueListDropDownScrollManager
    {
        #region Member Variables

        /// <summary>
        /// Starting delay in milliseconds for drag scrolling, and the upper bound of
        /// GetDragScrollTimerInterval.
        /// </summary>
        internal const int dragScrollTimerInterval = 250;
        private ValueListDropDown control;
        private ScrollBarInfo vScrollBar;
		private int scrollPosition;
        private Timer dragScrollTimer;
        private int dragScrollLines;
        private int dragScrollInterval;

        // Cache the extent.
        // 
        private Size? cachedScrollExtent = null;

        private ScrollBarViewStyle viewStyle = ScrollBarViewStyle.Standard;

        #endregion // Member Variables

        #region Constructors

        /// <summary>
        /// Listens to the ValueList so that property changes invalidate the cached extent. Dispose
        /// unsubscribes the handler.
        /// </summary>
        internal ValueListDropDownScrollManager(ValueListDropDown control)
		{
			this.control = control;
			ValueList valueList = this.control != null ? this.control.ValueList : null;

			// Subscribe to the SubObjectPropChanged.
			// 
			if (null != valueList)
				valueList.SubObjectPropChanged += new SubObjectPropChangeEventHandler(this.valueList_SubObjectPropChanged);
		}

        #endregion // Constructors

        #region IsDirty

        private bool isDirty = true;

        /// <summary>
        /// Setting this to true also drops the cached extent. The scroll bar metrics are recomputed
        /// on the next VScrollBarInfo access.
        /// </summary>
        internal bool IsDirty
        {
            get
            {
                return this.isDirty;
            }
            set
            {
                this.isDirty = value;

                if (this.isDirty)
                {
                    // Clear the cache.
                    // 
                    this.cachedScrollExtent = null;
                }
            }
        }

        #endregion IsDirty

        #region VScrollBarInfo

        /// <summary>
        /// Creates the scroll bar on first use, and recalculates its range whenever the metrics are
        /// dirty. Reading this property can therefore measure items.
        /// </summary>
        internal ScrollBarInfo VScrollBarInfo
        {
            get
            {
                if (null == this.vScrollBar )
                {
                    this.vScrollBar = new ScrollBarInfo( this.control, Orientation.Vertical, null );

                    this.vScrollBar.Scroll += new ScrollEventHandler(this.OnScroll);
                    this.vScrollBar.ValueChanged += new EventHandler(OnScrollValueChanged);

                    // Clicking the scroll bar does not take focus from the owner control.
                    this.vScrollBar.SetFocusOnClick = false;

					this.vScrollBar.ViewStyle = this.viewStyle;
                }

                if ( this.isDirty )
                    this.RecalculateMetrics( );

                return this.vScrollBar;
            }
        }
        #endregion VScrollBarInfo

        #region ScrollPosition

        internal int ScrollPosition
        {
            get
            {
				this.VerifyScrollPosition();

				return this.scrollPosition;
            }
        }


        /// <summary>
        /// The value is clamped before it is pushed to the scroll bar, so an out-of-range value
        /// ends up at the nearest valid position.
        /// </summary>
        internal void SetScrollPosition(int newValue)
        {
            scrollPosition = newValue;
            this.VerifyScrollPosition();
            this.VScrollBarInfo.Value = scrollPosition;
        }

        #endregion ScrollPosition

		#region VerifyScrollPosition

		/// <summary>
		/// Keeps the position between Minimum and MaximumDragValue. When every item fits in the
		/// drop-down height, the position is forced to 0.
		/// </summary>
		internal void VerifyScrollPosition()
		{
			// When all the items fit, the scroll position is reset to the top.
			// 
			if ( null != this.control )
			{
				int heightToFit = this.control.GetDropDownHeight( 0, false, true );

				if ( this.ScrollExtent.Height <= heightToFit )
				{
					this.scrollPosition = 0;
					return;
				}
			}
            
            scrollPosition = System.Math.Min(scrollPosition, this.VScrollBarInfo.MaximumDragValue);
            scrollPosition = System.Math.Max(scrollPosition, this.VScrollBarInfo.Minimum);
		}
		#endregion VerifyScrollPosition	

		
        #region OnScroll

        /// <summary>
        /// Tracks the thumb while it is dragged. The scroll bar's Value is not set here, so the
        /// child elements are dirtied directly.
        /// </summary>
        private void OnScroll(object sender , ScrollEventArgs e)
        {
			if ( sender == vScrollBar )
			{
				this.scrollPosition = System.Math.Min(e.NewValue, this.VScrollBarInfo.MaximumDragValue);

				// Since we don't set the scroll bar's new value to our scroll offset, the scroll bar
				// will not position its children elements, so dirty the child elements of the
				// dropdown's UIElement.
				//
				this.control.UIElement.DirtyChildElements( true );
			}
        }

        #endregion OnScroll

		#region OnScrollValueChanged

		/// <summary>
		/// The scroll bar value is clamped first, so scrollPosition never takes a value past
		/// MaximumDragValue.
		/// </summary>
		private void OnScrollValueChanged(  object sender, EventArgs args )
		{
			// Make sure the scroll bar's value is valid.
			//
			this.VerifyScrollValue( );

			if ( sender == this.VScrollBarInfo )
				this.scrollPosition = this.VScrollBarInfo.Value;

			this.control.UIElement.DirtyChildElements();
			// Accessible clients are told that the visible items were reordered.
			this.control.InternalNotifyAccessibleClients( AccessibleEvents.Reorder, -1 );
		}

        #endregion OnScrollValueChanged

		#region VerifyScrollValue

		private void VerifyScrollValue( )
		{
			ScrollBarInfo sbi = this.VScrollBarInfo;
			if ( sbi.Value > sbi.MaximumDragValue )
				sbi.Value = sbi.MaximumDragValue;
		}

		#endregion VerifyScrollValue	

        #region RecalculateMetrics

		/// <summary>
		/// The dirty flag is cleared before VScrollBarInfo is read. That getter calls this method
		/// while the flag is set, so clearing it first prevents re-entry.
		/// </summary>
		internal void RecalculateMetrics( )
        {
            if (!this.isDirty)
                return;

            this.isDirty = false;

            int trueItemCount = this.control.Items.Count;
			
			// trueItemCount can be 0 when there are no items in the list which would
			// cause negative maximum for scrollbar.
			// 
			int maximumToShow = System.Math.Max( trueItemCount - 1, 1 );

			this.VScrollBarInfo.SmallChange = 1;
			ValueList valueList = this.control.ValueList;

			// Pre-cache.
			int maxDropDownItems = this.MaxDropDownItemsResolved;
			
			// Set the LargeChange based on a number of visible rows
			//
			if (valueList.DrawMode == DrawMode.OwnerDrawVariable)
			{
				// If the item heights are variable, set the LargeChange of the scroll bar
				// to 1 instead of measuring all the visible items.
				// 
				bool dummy = false;
				int dummy2 = 0;
				// For owner-drawn variable heights, a page is one item unless every item turns out
				// to share the same height.
				valueList.ItemMetrics.GetItemHeightInfo( out dummy, out dummy2 );
				if ( !dummy )
					maxDropDownItems = 1;
			}

			this.VScrollBarInfo.LargeChange = maxDropDownItems;

			// Set the minimum&maximum
			//
			this.VScrollBarInfo.Minimum = 0;
			this.VScrollBarInfo.Maximum = maximumToShow;

            return;
        }

        #endregion RecalculateMetrics

        #region ScrollExtent

        // Use this to determine if we need a vertical scrollbar.
        // 
        public Size ScrollExtent
        {
            get
            {
                bool mruSeparatorRequired;
                ValueListDropDownItemsCollection items = this.control.GetItems(out mruSeparatorRequired);

                // With an MRU separator the extent is always recomputed, because the MRU items
                // returned by GetItems can change between calls.
                if (!mruSeparatorRequired && null != this.cachedScrollExtent)
                    return this.cachedScrollExtent.Value;

                // Use GetItems to get the items to use in the dropdown.
                // 
                ValueList valueList = this.control.ValueList;
                // Cache the count in a local variable.
                // 
                int count = items.Count;
                ValueListItemMetrics itemMetrics = valueList.ItemMetrics;

                Size size = Size.Empty;
                
                // Pass in the owning control's graphics to GetItemSize method instead of letting GetItemSize
                // create the graphics object using CreateGraphics method.
                // 
                itemMetrics.VerifyValueListItemSizeCache();
                IValueListOwner vlo = valueList.Owner;
                Control owningControl = null != vlo ? vlo.Control : null;
                // One cached Graphics is shared by all item measurements. It is never released
                // here.
                Graphics graphics = null != owningControl ? DrawUtility.GetCachedGraphics( owningControl ) : null;

                for (int i = 0; i < count; i++)
                {
                    ValueListItem item = items[i];

                    Size itemSize = itemMetrics.GetItemSize(item, i, false, graphics );
                    size.Width = System.Math.Max(size.Width, itemSize.Width);
                    size.Height += itemSize.Height;
                }

                if (this.control.HasMRUItems)
                    size.Height += ValueListItemMetrics.GetMruDividerHeight(this.control);

                this.cachedScrollExtent = size;

                return size;
            }
        }

        // Use this to determine if we need a vertical scrollbar.
        // 
        public bool NeedsVerticalScrollbar(int viewableAreaHeight)
        {
            Size scrollExtent = this.ScrollExtent;
            return viewableAreaHeight < scrollExtent.Height;
        }

        #endregion // ScrollExtent

        #region OnDragScrollPositionChanged

        /// <summary>
        /// Created stopped, with the 250 ms starting interval. Each tick then switches the interval
        /// to the rate last computed from the drag distance.
        /// </summary>
        internal Timer DragScrollTimer
        {
            get
            {
                if (this.dragScrollTimer == null)
                {
                    this.dragScrollTimer = Utilities.CreateTimer();
                    this.dragScrollTimer.Enabled = false;
                    this.dragScrollTimer.Interval = dragScrollTimerInterval;
                    this.dragScrollTimer.Tick += new EventHandler(this.OnDragScrollTimerTick);
                }

                return this.dragScrollTimer;
            }
        }

        /// <summary>
        /// Stops the timer. With destroy true it also unhooks the timer and disposes it, so the
        /// next DragScrollTimer access creates a new one.
        /// </summary>
        internal void KillDragScrollTimer(bool destroy)
        {
            if (this.dragScrollTimer != null)
            {
                this.dragScrollTimer.Stop();

                if (destroy)
                {
                    dragScrollTimer.Tick -= new EventHandler(this.OnDragScrollTimerTick);
                    dragScrollTimer.Dispose();
                    dragScrollTimer = null;
                }
            }
        }

        /// <summary>
        /// Scrolls one step and then applies the latest interval. Distance changes therefore take
        /// effect from the next tick.
        /// </summary>
        private void OnDragScrollTimerTick(object sender, EventArgs e)
        {
            if (dragScrollTimer == null)
                return;

            // reposition as needed
            if (this.dragScrollLines != 0)
                DoDragScroll(dragScrollLines);

            dragScrollTimer.Interval = dragScrollInterval;
        }

        /// <summary>
        /// A magnitude of 0 stops auto-scrolling. Otherwise the list moves one line per tick,
        /// opposite in sign to the given sign, at a rate that grows with the magnitude.
        /// </summary>
        public void OnDragScrollPositionChanged(int magnitude, int sign)
        {
            Debug.WriteLine( "OnDragScrollPositionChanged: " + magnitude.ToString() + " / " + sign.ToString() );

            if (magnitude == 0)
            {
                this.dragScrollLines = 0;
                this.DragScrollTimer.Stop();
            }
            else
            {
                this.dragScrollLines = sign * -1;
                this.dragScrollInterval = GetDragScrollTimerInterval(magnitude);

                this.DragScrollTimer.Start();
            }
        }

        /// <summary>
        /// Example: with a 1000-pixel working area, h = 200 and a = ln 50 ≈ 3.91. A distance of 0
        /// gives 250 ms, 100 gives about 35 ms, and 200 gives 5 ms. The result is never below 1 ms.
        /// </summary>
        private static int GetDragScrollTimerInterval(int distance)
        {
            // We will use an exponential equation of the form:
            // f(d) = T / e^(a*d)
            //
            // we will reduce this to: T / e^(a*(d/h))
            // where T = dragScrollTimerInterval
            //       d = drag distance from scroll region
            //       h = arbitrary drag distance that we want to use as
            //           the divisor. For our case, we will base it on
            //           the screen height. This allows us to change the
            //           acceleration without monkeying with 'a' so that
            //           we can zero in on the hard-to-discern point at which
            //           the time would need to be lowered to 5 ms.
            int T = dragScrollTimerInterval;

            int minInterval = 5;

            // we will need to solve the equation for a so that we can arrive
            // at a given fractional time interval 'f' given a distance 'd' 
            // where f = minInterval / T and d is the screen height.
            //
            // minInterval / T = 1 / e^(a(h/h))
            // ln(T / minInterval) = ah
            // thus a = ln(T / minInterval) / h
            double a = System.Math.Log(T / minInterval);

            // use a consistent formula for calculating the hint
            double h = Utilities.GetPrimaryScreen().WorkingArea.Height * .2;

            // now we have all our constants so we just need to adjust the
            // original distance based on the height
            double div = (double)distance / h;

            // make sure we are not negative
            div = System.Math.Abs(div * a);

            // now we can use our original formula
            int t = (int)(T / System.Math.Pow(System.Math.E, div));

            // make sure we are > 0
            t = System.Math.Max(t, 1);

            return t;
        }

        /// <summary>
        /// The new position is clamped by SetScrollPosition, so scrolling past either end stops at
        /// that end.
        /// </summary>
        public void DoDragScroll(int lines)
        {
            int curPos = this.ScrollPosition;

            curPos += lines;

            // set it to our new value - the resize will occur in the event
            SetScrollPosition( curPos );
        }

        #endregion OnDragScrollPositionChanged

        #region Dispose

        /// <summary>
        /// Kills and disposes the drag timer, unhooks and disposes the scroll bar, and unsubscribes
        /// from the ValueList, matching what the constructor and VScrollBarInfo hooked.
        /// </summary>
        public void Dispose()
        {
            this.KillDragScrollTimer(true);

            // remove the events we had hooked and also dispose of the scroll bar info that we had created - it may be holding on to resources
            if (vScrollBar != null)
            {
                vScrollBar.Scroll -= new ScrollEventHandler(OnScroll);
                vScrollBar.ValueChanged -= new EventHandler(OnScrollValueChanged);
                vScrollBar.Dispose();
            }

			ValueList valueList = this.control != null ? this.control.ValueList : null;

			// Unsubscribe from the SubObjectPropChanged.
			// 
			if (null != valueList)
				valueList.SubObjectPropChanged -= new SubObjectPropChangeEventHandler(this.valueList_SubObjectPropChanged);
        }

        #endregion Dispose

        #region ScrollBarLook

        public ScrollBarLook ScrollBarLook
        {
            get
            {
                return this.VScrollBarInfo.ScrollBarLook;
            }

            set
            {
                this.VScrollBarInfo.ScrollBarLook = value;
            }
        }

		/// <summary>
		/// Returns or sets the ViewStyle of the ValueListDropDown's scroll bar.
		/// </summary>
		public ScrollBarViewStyle ViewStyle
		{
			get
			{
				return this.VScrollBarInfo.ViewStyle;
			}
			set
			{
				this.VScrollBarInfo.ViewStyle = value;
			}
		}

        #endregion // ScrollBarLook

		#region MaxDropDownItemsResolved

		/// <summary>
		/// Returns the MaxDropDownItems property of the value list which accounts for the fact that the drop 
		/// down might be displaying fewer rows than specified by the MaxDropDownItems property.
		/// </summary>
		public int MaxDropDownItemsResolved
		{
			get
			{
				// Skip all this shenanigans if we have no size or aren't visible.
				//
				// If a resizable drop down handle is used, then we should take these steps.
				// 
				bool skipSteps = ! ( DropDownResizeHandleStyle.None != this.control.ValueList.DropDownResizeHandleStyleResolved );
				if ( ! skipSteps )
				{
					if ( this.control.Height == 0 || !this.control.Visible )
						return this.control.MaxDropDownItems;
				}

				Size itemArea = ValueListItemMetrics.GetItemAreaSize(this.control);
				//
				// Get the accurate height of the item area with font scaling accounted for.
				// Pass in true to override the Windows scale setting.
				// 
				int itemAreaHeight = Utilities.GetZoomedValue( itemArea.Height, this.control, true );

                int maxDropDownItems = this.control.MaxDropDownItems;
				
				int itemHeight = this.control.GetItemHeight();
				
				// This is the area neccessary to display the amount of items indicated in the 
				// MaxDropDownItems property
				// 
				int itemsArea = itemHeight * maxDropDownItems;

				// If we are able to display all of the items then all is well and we can return the
				// same value that was in the MaxDropDownItems.
				//
				if ( ! skipSteps && itemsArea <= itemAreaHeight )
					return maxDropDownItems;

				// We now need to know how many items short we will be if we try to dispolay to enough
				// real estate to accommodate the number listed in the MaxDropDownItems so we
				// subtract to the available area to the total area needed.
				//
				int difference = itemsArea - itemAreaHeight;

				// Now we have to jump back into floating point for a sec because we need to double
				// check how much wasted space there is and so we can take the ceiling of the number
				// of items that we will need to cut off.
				//
				difference = (int)Math.Ceiling( (double)difference / (double)itemHeight );

				// Finally we will subtract the number of itms that we are short 
				// in the same way
				// 
				maxDropDownItems = Math.Max( maxDropDownItems - difference, 1 );

				// Finally, return the adjusted number of items.
				//
				return maxDropDownItems;
			}
		}

		#endregion // MaxDropDownItemsResolved

		#region HasVScrollBarInfo

		internal bool HasVScrollBarInfo
		{
			get
			{
				return null != this.vScrollBar;
			}
		}

		#endregion // HasVScrollBarInfo	

		#region valueList_SubObjectPropChanged

		/// <summary>
		/// Any change to the list may change item sizes, so the cached extent is dropped.
		/// </summary>
		private void valueList_SubObjectPropChanged( PropChangeInfo propChange )
		{
			this.cachedScrollExtent = null;
		}

		#endregion // valueList_SubObjectPropChanged
	}
}
