/*
 * Builds a system-style context menu for an UltraScrollBar with seven commands in four groups
 * split by separators. Each time the menu opens, the popup handler records the mouse position in
 * the scroll bar's client coordinates, enables "scroll here" only when that point lies inside the
 * client area, and relabels the other six items for vertical or horizontal orientation. Each of
 * those six handlers turns the orientation into a ScrollButton direction, calls a movement method
 * on the scroll bar's ScrollBarInfo and then EndScroll. "Scroll here" instead passes the position
 * stored by the last popup to ScrollHere.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win.IGControls;

namespace Infragistics.Win.UltraWinScrollBar
{
	#region ScrollContextMenuManager

	/// <summary>
	/// Context menu displayed for an <see cref="UltraScrollBar"/>.
	/// </summary>	
	[ToolboxItem(false)]
	public class ScrollContextMenuManager : ContextMenuManager
	{
		#region Member Variables

        private UltraScrollBar		scrollBar;
        /// <summary>
        /// Client-coordinate point captured by the last popup and read only by the scroll-here
        /// handler; until a popup runs it stays at the origin.
        /// </summary>
        private Point               position = new Point(0, 0);

        /// <summary>
        /// Item references are kept so the popup handler can change their Text and Enabled state
        /// after construction.
        /// </summary>
        private ContextMenuItem		scrollHereMenuItem;
        private ContextMenuItem		topLeftEdgeMenuItem;
        private ContextMenuItem		bottomRightEdgeMenuItem;
        private ContextMenuItem		pageUpLeftMenuItem;
        private ContextMenuItem		pageDownRightMenuItem;
        private ContextMenuItem		scrollUpLeftMenuItem;
        private ContextMenuItem		scrollDownRightMenuItem;

        /// <summary>
        /// Set only by OnDispose and exposed through IsDisposed.
        /// </summary>
        private bool				isDisposed;

		#endregion //Member Variables

		#region Constructor

		/// <summary>
		/// Style is assigned before the null check, so a null argument throws ArgumentNullException
		/// only after that assignment but before any item is created. Items are added in a fixed
		/// order with vertical labels, which the popup handler replaces for a horizontal bar.
		/// </summary>
		internal ScrollContextMenuManager( UltraScrollBar scrollBar )
		{
			this.Style = MenuStyle.System;

            if (scrollBar == null)
            {
                throw new ArgumentNullException();
            }

            this.scrollBar = scrollBar;
        
            scrollHereMenuItem          = this.MenuItems.Add(SR.GetString("ScrollContextMenuScrollHere"), new EventHandler(this.OnScrollHere));
            this.MenuItems.AddSeparator();
            topLeftEdgeMenuItem         = this.MenuItems.Add(SR.GetString("ScrollContextMenuTop"), new EventHandler(this.OnTopLeftEdge));
            bottomRightEdgeMenuItem     = this.MenuItems.Add(SR.GetString("ScrollContextMenuBottom"), new EventHandler(this.OnBottomRightEdge));
            this.MenuItems.AddSeparator();
            pageUpLeftMenuItem          = this.MenuItems.Add(SR.GetString("ScrollContextMenuPageUp"), new EventHandler(this.OnPageUpLeft));
            pageDownRightMenuItem       = this.MenuItems.Add(SR.GetString("ScrollContextMenuPageDown"), new EventHandler(this.OnPageDownRight));
            this.MenuItems.AddSeparator();
            scrollUpLeftMenuItem        = this.MenuItems.Add(SR.GetString("ScrollContextMenuScrollUp"), new EventHandler(this.OnScrollUpLeft));
            scrollDownRightMenuItem     = this.MenuItems.Add(SR.GetString("ScrollContextMenuScrollDown"), new EventHandler(this.OnScrollDownRight));
            
            // Subscribing here makes every opening refresh the stored position, the enabled state
            // and the item texts before any item can be clicked.
            this.Popup += new EventHandler(this.ScrollContextMenuManager_Popup);
		}

		#endregion //Constructor

        #region RightToLeft

        /// <summary>
        /// Returns or sets a value specifying whether context menu items are displayed in right-to-left order.
		/// (inherited from ContextMenuManager)
        /// </summary>
        public override System.Windows.Forms.RightToLeft RightToLeft
        {
            // The getter always returns the owning scroll bar's value, so a value passed to the
            // setter reaches the base class but is not what this getter reports.
            get { return this.scrollBar.RightToLeft; }
            set { base.RightToLeft = value; }
        }

        #endregion RightToLeft

        #region ScrollContextMenuManager_Popup
		
		private void ScrollContextMenuManager_Popup(object sender, EventArgs e)
		{
			if (this.scrollBar != null)
			{
				// While the scroll bar is disposing or disposed, PointToClient is not called; the
				// position is reset to empty and scroll-here is disabled.
				if (this.scrollBar.Disposing || this.scrollBar.IsDisposed)
				{
					this.position = Point.Empty;
					this.scrollHereMenuItem.Enabled = false;
				}
				else
				{
					// Example: mouse at screen (500, 300) and client origin at screen (480, 100)
					// gives (20, 200). With a 17 by 400 client rectangle, 20 is outside the width,
					// so scroll-here is disabled.
					this.position = this.scrollBar.PointToClient(Control.MousePosition);
					this.scrollHereMenuItem.Enabled = this.scrollBar.ClientRectangle.Contains(this.position);
				}

                // Orientation is read on every popup, so a bar whose orientation changes gets
                // matching labels the next time the menu opens.
                bool vertical = this.scrollBar.Orientation == Orientation.Vertical;

                this.topLeftEdgeMenuItem.Text       = SR.GetString(vertical ? "ScrollContextMenuTop" : "ScrollContextMenuLeftEdge");
                this.bottomRightEdgeMenuItem.Text   = SR.GetString(vertical ? "ScrollContextMenuBottom" : "ScrollContextMenuRightEdge");
                this.pageUpLeftMenuItem.Text        = SR.GetString(vertical ? "ScrollContextMenuPageUp" : "ScrollContextMenuPageLeft");
                this.pageDownRightMenuItem.Text     = SR.GetString(vertical ? "ScrollContextMenuPageDown" : "ScrollContextMenuPageRight");
                this.scrollUpLeftMenuItem.Text      = SR.GetString(vertical ? "ScrollContextMenuScrollUp" : "ScrollContextMenuScrollLeft");
                this.scrollDownRightMenuItem.Text   = SR.GetString(vertical ? "ScrollContextMenuScrollDown" : "ScrollContextMenuScrollRight");
			}
		}
		#endregion //ScrollContextMenuManager_Popup

        #region OnDispose
		
		/// <summary>
		/// Marks the menu as disposed.
		/// </summary>
		protected override void OnDispose()
		{
			// The flag is set before base.Dispose runs, so IsDisposed already reads true during
			// the base call.
			this.isDisposed = true;
			base.Dispose();
		}
		#endregion OnDispose

        #region IsDisposed
		/// <summary>
		/// Indicates whether the menu has been disposed.
		/// </summary>
		public bool IsDisposed
		{
			get { return this.isDisposed; }
		}
		#endregion IsDisposed

        #region UltraScrollBar
        
        /// <summary>
        /// Returns the scroll bar the menu belongs to.
        /// </summary>
        public UltraScrollBar UltraScrollBar
        {
            get { return this.scrollBar; }
        }
        #endregion //UltraScrollBar	

        #region Event handlers

        private void OnScrollHere(object sender, EventArgs e)
        {
            if (this.scrollBar == null)
            {
                return;
            }
            // Uses the point from the most recent popup, not the current mouse position, so the
            // thumb moves to where the menu was opened.
            this.scrollBar.ScrollHere(this.position);
        }

        private void OnTopLeftEdge(object sender, EventArgs e)
        {
            if (this.scrollBar == null)
            {
                return;
            }

            // Up is used for a vertical bar and Left otherwise; the same mapping appears in each
            // of the three "up/left" handlers.
            ScrollButton scrollButton = (this.scrollBar.Orientation == Orientation.Vertical ? ScrollButton.Up : ScrollButton.Left);
            ScrollBarInfo info = this.scrollBar.ScrollBarInfo;
            info.MinMaxButtonPressed(scrollButton);
            // Each of the six direction handlers calls EndScroll right after its movement call on
            // the same ScrollBarInfo instance.
            info.EndScroll();	
        }

        private void OnBottomRightEdge(object sender, EventArgs e)
        {
            if (this.scrollBar == null)
            {
                return;
            }
            
            // Down for a vertical bar and Right otherwise, mirroring the top/left edge handler.
            ScrollButton scrollButton = (this.scrollBar.Orientation == Orientation.Vertical ? ScrollButton.Down : ScrollButton.Right);
            ScrollBarInfo info = this.scrollBar.ScrollBarInfo;
            info.MinMaxButtonPressed(scrollButton);
            info.EndScroll();	
        }

        private void OnPageUpLeft(object sender, EventArgs e)
        {
            if (this.scrollBar == null)
            {
                return;
            }
            
            ScrollButton scrollButton = (this.scrollBar.Orientation == Orientation.Vertical ? ScrollButton.Up : ScrollButton.Left);
            ScrollBarInfo info = this.scrollBar.ScrollBarInfo;
            // The page commands differ from the edge commands only in calling LargeIncrement
            // instead of MinMaxButtonPressed; the direction comes from the ScrollButton.
            info.LargeIncrement(scrollButton);
            info.EndScroll();	
        }

        private void OnPageDownRight(object sender, EventArgs e)
        {
            if (this.scrollBar == null)
            {
                return;
            }
            
            ScrollButton scrollButton = (this.scrollBar.Orientation == Orientation.Vertical ? ScrollButton.Down : ScrollButton.Right);
            ScrollBarInfo info = this.scrollBar.ScrollBarInfo;
            // Same LargeIncrement call as the page up/left handler, with the direction reversed.
            info.LargeIncrement(scrollButton);
            info.EndScroll();	
        }
        
        private void OnScrollUpLeft(object sender, EventArgs e)
        {
            if (this.scrollBar == null)
            {
                return;
            }
            
            ScrollButton scrollButton = (this.scrollBar.Orientation == Orientation.Vertical ? ScrollButton.Up : ScrollButton.Left);
            ScrollBarInfo info = this.scrollBar.ScrollBarInfo;
            // The line-scroll commands use SmallIncrement with the same orientation-to-direction
            // mapping as the page commands.
            info.SmallIncrement(scrollButton);
            info.EndScroll();	
        }

        private void OnScrollDownRight(object sender, EventArgs e)
        {
            if (this.scrollBar == null)
            {
                return;
            }
            
            ScrollButton scrollButton = (this.scrollBar.Orientation == Orientation.Vertical ? ScrollButton.Down : ScrollButton.Right);
            ScrollBarInfo info = this.scrollBar.ScrollBarInfo;
            // Same SmallIncrement call as the scroll up/left handler, with Down or Right as the
            // direction.
            info.SmallIncrement(scrollButton);
            info.EndScroll();	
        }
        #endregion //Event handlers
	}
	#endregion ScrollContextMenuManager
}
