using System;
using System.Drawing;
using System.Windows.Forms;

using Infragistics.Win.UltraWinTabs;

namespace Infragistics.Win.UltraWinTabControl
{
	#region WizardNavigationButtonUIElement Class
	/// <summary>
	/// UIElement that displays the wizard navigation buttons
	/// </summary>
	public class WizardNavigationButtonUIElement : UIElement
	{
		private UltraTabControlBase tabControl;
		private ImageUIElement imageElement;
		private bool previous;

		/// <summary>
		/// Creates a new WizardNavigationButtonUIElement
		/// </summary>
		/// <param name="parent">Parent UIElement</param>
		/// <param name="tabControl">TabControl parent</param>
		/// <param name="previous">True if this is the previous button, false if this is the next button</param>
		public WizardNavigationButtonUIElement( UIElement parent, UltraTabControlBase tabControl, bool previous ) : base( parent )
		{
			this.tabControl = tabControl;
			this.previous = previous;
		}

		/// <summary>
		/// Returns the sides to draw the border
		/// </summary>
		public override Border3DSide BorderSides
		{
			get
			{
				// The previous button leaves out its right border and the next button leaves out
				// its left border, so the open side of each faces the page number between them.
				if ( this.previous )
					return Border3DSide.Left | Border3DSide.Top | Border3DSide.Bottom;

				return Border3DSide.Top | Border3DSide.Right | Border3DSide.Bottom;
			}
		}

		/// <summary>
		/// Returns the default border style
		/// </summary>
		public override UIElementBorderStyle BorderStyle
		{
			get
			{
				return UIElementBorderStyle.Solid;
			}
		}

		/// <summary>
		/// Returns a data structure containing the appearance properties for this element
		/// </summary>
		/// <param name="appearance">Structure containing appearance property information</param>
		/// <param name="requestedProps">Flags for what properties are requested</param>
		protected override void InitAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
		{
			appearance.BackColor = SystemColors.Control;
			appearance.BorderColor = SystemColors.ControlDark;

			// When the arrow's image is disabled, the whole button is drawn at half alpha with
			// transparent back color and border, so it looks greyed out while the image stays
			// fully opaque.
			if ( ! this.ImageElement.Enabled )
			{
				appearance.AlphaLevel = 128;
				appearance.ImageAlpha = Alpha.Opaque;
				appearance.BackColorAlpha = Alpha.Transparent;
				appearance.BorderAlpha = Alpha.Transparent;
			}
		}

		/// <summary>
		/// Called when the mouse is pressed down inside this UIElement
		/// </summary>
		/// <param name="e">Mouse info</param>
		/// <param name="adjustableArea">True if the mouse is over an adjustable area of an element</param>
		/// <param name="captureMouseForElement">The ref parameter that determines the control which will receive future mouse messages.</param>
		/// <returns>True to stop further handling of the message event</returns>
		protected override bool OnMouseDown( System.Windows.Forms.MouseEventArgs e, bool adjustableArea, ref UIElement captureMouseForElement )
		{
			// handle the action if the left button
			if ( ( e.Button & MouseButtons.Left ) == MouseButtons.Left )
			{
				// A click can arrive while the control is being torn down, so the message is still
				// reported as handled but no action runs.
				if ( this.tabControl.IsDisposed || this.tabControl.Disposing )
					return true;

				// If we are on first page and design time, show the shared controls
				// page instead of the first page.
				//
				if ( this.previous && this.tabControl.IsDesignMode 
					&& this.tabControl.SelectedTab == this.tabControl.VisibleTabs.FirstSelectableTab
					&& !( this.tabControl is UltraTabStripControl ) )
				{
					this.tabControl.ShowSharedControlsPage( );
				}
				else
				{
					this.tabControl.PerformAction( previous ? UltraTabControlAction.PreviousTab : UltraTabControlAction.NextTab );
				}

				// Returning true stops any other handling of the left click once the action has
				// been performed.
				return true;
			}

			return base.OnMouseDown (e, adjustableArea, ref captureMouseForElement);
		}

		/// <summary>
		/// Called when positioning child elements
		/// </summary>
		protected override void PositionChildElements( )
		{
			// Positioning is skipped while the control is disposing, so no child image element is
			// built against a control that is going away.
			if ( this.tabControl.IsDisposed || this.tabControl.Disposing )
				return;

			// clear the collection
			this.ChildElements.Clear();

			// create a rectangle for the new button
			Rectangle rect = this.Rect;

			// match the size of the image
			Size size = TabControl.ArrowLeftImage.Size;

			// center the image
			rect.X += ( rect.Width - size.Width ) / 2;
			// The image is centered within the button rect using integer division. For example, a
			// 15 wide button with an 8 wide image gives an X offset of 3.
			rect.Y += ( rect.Height - size.Height ) / 2;
			rect.Size = size;

			// position the element
			this.ImageElement.Rect = rect;

			// add the element
			this.ChildElements.Add( this.ImageElement );
		}

		/// <summary>
		/// Returns true if this is the previous button, otherwise it will be next
		/// </summary>
		public bool Previous
		{
			get
			{
				return this.previous;
			}
		}

		/// <summary>
		/// Returns the parent TabControl
		/// </summary>
		public UltraTabControlBase TabControl
		{
			get
			{
				return this.tabControl;
			}
		}

		/// <summary>
		/// Return the ImageUIElement displayed in this element
		/// </summary>
		private ImageUIElement ImageElement
		{
			get
			{
				// The image element is recreated when it is missing or disposed, but its Enabled
				// state is recomputed on every access. PositionChildElements reads this property
				// on each layout, so the enabled state follows the current selection.
				if ( this.imageElement == null || this.imageElement.Disposed )
				{
					this.imageElement = new ImageUIElement( this, this.previous ? this.tabControl.ArrowLeftImage : this.tabControl.ArrowRightImage );
				}

				if ( this.previous )
				{
					// With no selected tab, previous is disabled. The next button has no such
					// check: a null selection compared with LastSelectableTab leaves next enabled.
					if ( null == this.tabControl.SelectedTab )
						this.imageElement.Enabled = false;
					// If we are on first page and design time, show the shared controls
					// page instead of the first page, and the previous arrow button
					// should be enabled. 
					//
					else if ( this.tabControl.SelectedTab == this.tabControl.VisibleTabs.FirstSelectableTab )
					{
						// This mirrors the OnMouseDown rule. On the first tab, previous stays
						// enabled only at design time and only when the control is not a tab
						// strip, because there it opens the shared controls page.
						this.imageElement.Enabled = this.tabControl.IsDesignMode 
							&& !( this.tabControl is UltraTabStripControl );					
					}
					else
						this.imageElement.Enabled = true;
				}
				else
					this.imageElement.Enabled = this.tabControl.SelectedTab != this.tabControl.VisibleTabs.LastSelectableTab;

				return this.imageElement;
			}
		}
	}
	#endregion //WizardNavigationButtonUIElement Class

	#region WizardNavigationUIElement Class
	/// <summary>
	/// UIElement that displays the wizard navigation buttons
	/// </summary>
	public class WizardNavigationUIElement : UIElement
	{
		private UltraTabControlBase tabControl;
		private TabPageNumberUIElement pageNumberElement;
		private WizardNavigationButtonUIElement leftArrowElement;
		private WizardNavigationButtonUIElement rightArrowElement;

		/// <summary>
		/// Creates a new WizardNavigationUIElement
		/// </summary>
		/// <param name="parent">Parent UIElement</param>
		/// <param name="tabControl">TabControl parent</param>
		public WizardNavigationUIElement( UIElement parent, UltraTabControlBase tabControl ) : base( parent )
		{
			this.tabControl = tabControl;
		}

		#region Position Element

		/// <summary>
		/// Called when positioning child elements
		/// </summary>
		protected override void PositionChildElements( )
		{
			if ( this.tabControl.IsDisposed || this.tabControl.Disposing )
				return;

			// clear the collection
			this.ChildElements.Clear();

			// create a rectangle for the new button
			Rectangle rect = this.Rect, arrowRect = rect;

			// all arrows have a fixed width
			arrowRect.Width = 15;

			// position the previous button
			this.LeftArrowElement.Rect = arrowRect;

			// add the element
			this.ChildElements.Add( this.LeftArrowElement );

			// adjust past the arrow
			rect.X += arrowRect.Width;
			// Two arrow widths are removed: one for the left arrow already skipped and one
			// reserved for the right arrow.
			rect.Width -= arrowRect.Width * 2;

			// position the page number element
			this.PageNumberElement.Rect = rect;

			// add the element
			this.ChildElements.Add( this.PageNumberElement );

			// position the next button
			arrowRect.X = rect.Right;
			this.RightArrowElement.Rect = arrowRect;

			// add the element
			this.ChildElements.Add( this.RightArrowElement );
		}
		#endregion //Position Element

		/// <summary>
		/// Returns the parent TabControl
		/// </summary>
		public UltraTabControlBase TabControl
		{
			get
			{
				return this.tabControl;
			}
		}

		/// <summary>
		/// Returns the left arrow element
		/// </summary>
		private WizardNavigationButtonUIElement LeftArrowElement
		{
			get
			{
				if ( this.leftArrowElement == null || this.leftArrowElement.Disposed )
					this.leftArrowElement = new WizardNavigationButtonUIElement( this, this.tabControl, true );

				return this.leftArrowElement;
			}
		}

		/// <summary>
		/// Returns the right arrow element
		/// </summary>
		private WizardNavigationButtonUIElement RightArrowElement
		{
			get
			{
				if ( this.rightArrowElement == null || this.rightArrowElement.Disposed )
					this.rightArrowElement = new WizardNavigationButtonUIElement( this, this.tabControl, false );

				return this.rightArrowElement;
			}
		}

		/// <summary>
		/// Returns the number element
		/// </summary>
		private TabPageNumberUIElement PageNumberElement
		{
			get
			{
				if ( this.pageNumberElement == null || this.pageNumberElement.Disposed )
					this.pageNumberElement = new TabPageNumberUIElement( this, this.tabControl );

				return this.pageNumberElement;
			}
		}
	}
	#endregion //WizardNavigationUIElement Class
}
