using System.Windows.Forms;

namespace Infragistics.Win.IGControls {
    using System.Drawing;
    using System.Text;
    using Infragistics.Shared;
    using System;
    using System.ComponentModel;

    #region ContextMenuItemCollection
    /// <summary>
    /// A collection storing ContextMenuItems.<br />
    /// </summary>
    public class ContextMenuItemCollection : SubObjectsCollectionBase 
	{

		#region Member Vars

        readonly ContextMenuItemBase owner;

		#endregion Member Vars

        #region Constructor

        internal ContextMenuItemCollection(ContextMenuItemBase owner) 
		{
            this.owner = owner;
		}
		#endregion Constructor

        #region Properties

		#region IsReadOnly

        /// <summary>
        /// Returns true if the collection is readonly.<br />
        /// </summary>
        public override bool IsReadOnly 
		{
			get { return false; }
		}

		#endregion IsReadOnly

        #region InitialCapacity

		/// <summary>
		/// Returns the initial capacity of the collection.
		/// </summary>
		protected override int InitialCapacity { get { return 4; } }

		#endregion InitialCapacity

		#endregion Properties

        #region Methods

		#region Add

		public ContextMenuItem Add()
		{
            ContextMenuItem toReturn = new ContextMenuItem(this.owner);

			this.InternalAdd(toReturn);

            this.owner.ViewItems.Add(toReturn.View);
			return toReturn;
		}

		public ContextMenuItem Add(string caption)
		{
			ContextMenuItem toReturn = this.Add();

			toReturn.Text = caption;

			return toReturn;
		}

		public void AddRange(ContextMenuItem[] items)
		{
			foreach (ContextMenuItem item in items)
			{
				this.Add(item);
			}
		}

		public ContextMenuItem Add(string caption, EventHandler onClick)
		{
			ContextMenuItem toReturn = this.Add(caption);
			toReturn.Click += onClick;
			return toReturn;
		}

		/// <summary>
		/// A null item throws ArgumentException. The returned index comes from the view collection,
		/// which stays aligned with this collection because every add, insert and remove changes
		/// both.
		/// </summary>
		public int Add(ContextMenuItem value)
		{
            if (value == null)
            {
                throw new ArgumentException();
            }

			value.InitializeOwner(this.owner);

			this.InternalAdd(value);
			int index = this.owner.ViewItems.Add(value.View);

			return index;
		}

		#region AddSeparator

		public ContextMenuItem AddSeparator()
		{
            // The factory separator has no owner, so InitializeOwner attaches it here without
            // throwing.
            ContextMenuItem separator = ContextMenuManager.CreateSeparator();
			separator.InitializeOwner(this.owner);

			this.InternalAdd(separator);

            this.owner.ViewItems.Add(separator.View);

			return separator;
		}

		#endregion AddSeparator 

		#endregion Add

		#region Clear

		public void Clear()
		{
            // Owners are reset before the lists are emptied, so each detached item can be added to
            // another collection later.
            foreach (ContextMenuItem item in owner.MenuItems)
            {
                item.ResetOwner();
            }

			this.InternalClear();
            this.owner.ViewItems.Clear();
		}

		#endregion Clear		
    
		#region Indexer

		public ContextMenuItem this[int index] { get { return (ContextMenuItem)this.List[index]; } }

		#endregion Indexer

		#region Insert

		public ContextMenuItem Insert(int index, string caption)
		{
            ContextMenuItem toReturn = new ContextMenuItem(this.owner);
			toReturn.Text = caption;

			this.InternalInsert(index, toReturn);
            // Inserting at the same index in both lists keeps the item collection and the view
            // collection in step.
            this.owner.ViewItems.Add(index, toReturn.View);
			return toReturn;
		}

		#region InsertSeparator

		public ContextMenuItem InsertSeparator(int index)
		{
            // Inserted separators are marked by the text "-", which is what IsSeparator checks.
            ContextMenuItem separator = new ContextMenuItem(this.owner, true);

			this.InternalInsert(index, separator);
            this.owner.ViewItems.Add(index, separator.View);
			return separator;
		}

		#endregion InsertSeparator 

		#endregion Insert

		#region RemoveAt

		public void RemoveAt(int i)
		{
            ContextMenuItem item = this[i];
            item.ResetOwner();

            // The view item is removed by the same index before the collection entry, so both
            // lists keep matching positions.
            this.owner.ViewItems.RemoveAt(i);
			this.InternalRemove(i);
		}

		#endregion RemoveAt

        #endregion Methods
    }

    #endregion ContextMenuItemCollection

    public class ContextMenuItem : ContextMenuItemBase
	{
		#region Member Vars

        ContextMenuItemBase owner;

        private readonly IGMenuItem view;

		private object image;

        System.Windows.Forms.Shortcut shortCut;

		private int mergeOrder;

        private EventHandler menuItemClickHandler;
		#endregion Member Vars

		#region Constructors

		public ContextMenuItem() : this((string)null)
		{
		}

		public ContextMenuItem(string text) : this(text, (EventHandler)null)
		{
		}

        private bool makeImageTransparent = true;

		public ContextMenuItem(string text, EventHandler menuItemClickHandler)
		{
			this.view = this.CreateNewMenuItemView(false);

			this.Text = text;

            if (menuItemClickHandler != null)
            {
                this.Click += menuItemClickHandler;
            }
		}

        internal ContextMenuItem(ContextMenuItemBase owner)
		{
			this.owner = owner;

			this.view = this.CreateNewMenuItemView(false);
		}

		internal ContextMenuItem(ContextMenuItemBase owner, bool isSeparator)
		{
			this.owner = owner;

			this.view = this.CreateNewMenuItemView(isSeparator);

			this.Text = "-";
		}

        internal ContextMenuItem(bool isSeparator) : this(null, isSeparator)
        {
        }

		/// <summary>
        /// The Processes the click.
		/// </summary>
		private void OnClick(object sender, EventArgs e)
		{
            // An item with children only opens its submenu; the click handlers run only for leaf
            // items.
            if (this.MenuItems.Count > 0)
            {
                return;
            }

            if (this.menuItemClickHandler != null)
            {
                this.menuItemClickHandler(this, e);
            }
		}

        /// <summary>
        /// Occurs when an item is clicked.
        /// </summary>
        public event EventHandler Click
        {
            add
            {
                // The view's Click is hooked only while at least one handler is attached, and
                // unhooked when the last one is removed, so the view never calls OnClick with no
                // handler.
                if (this.menuItemClickHandler == null)
                {
                    this.View.Click += this.OnClick;
                }
                this.menuItemClickHandler += value;
            }
            remove
            {
                this.menuItemClickHandler -= value;
                if (this.menuItemClickHandler == null)
                {
                    this.View.Click -= this.OnClick;
                }
            }
        }

		private IGMenuItem CreateNewMenuItemView(bool isSeparator = false)
		{
			return new IGMenuItem();
        }

        internal override void HookPopupEvent(bool hook)
        {
            if (hook)
            {
                this.view.Popup += this.OnPopup;
            }
            else
            {
                this.view.Popup -= this.OnPopup;
            }
        }

        #endregion Constructors

        #region Methods

        #region InitializeOwner

        internal void InitializeOwner(ContextMenuItemBase owner)
        {
            // Re-adding an item to the collection that already owns it is allowed; adding it under
            // a different owner throws. RemoveAt and Clear reset the owner so the item can be
            // added elsewhere afterwards.
            if (this.owner != null && this.owner != owner)
            {
                throw new ArgumentOutOfRangeException("The Item being added already belongs to another collection.");
            }

            this.owner = owner;
        }
        #endregion InitializeOwner

        private void OnPopup(object sender, EventArgs e)
        {
            this.OnPopup();
        }

        #region ResetOwner
        internal void ResetOwner()
        {
            this.owner = null;
        }
        #endregion ResetOwner

        #endregion Methods

        #region Properties

		#region Primary

		#region IsSeparator

        /// <summary>
        /// Any item whose text is exactly "-" counts as a separator, including an ordinary item
        /// given that caption.
        /// </summary>
        internal bool IsSeparator { get { return this.Text == "-"; } }

		#region IsItemSeparator

        /// <summary>
        /// Returns the separator status of the item.
        /// </summary>
        /// <param name="item">The item.</param>
        internal static bool IsItemSeparator(IGMenuItem item)
        {
            return item.Text == "-";
        }

        #endregion IsItemSeparator

        #endregion IsSeparator

		#region View

        /// <summary>
        /// Returns the typed view item.
        /// </summary>
        public IGMenuItem View { get { return this.view; } }

        #endregion View

        internal override Menu.MenuItemCollection ViewItems { get { return this.view.MenuItems; } }

        #region  Checked

        /// <summary>
        /// Indicates whether the item is Checked or not.
        /// </summary>
        public bool Checked
        {
            get { return this.view.Checked; }
            set { this.view.Checked = value; }
        }

        #endregion  Checked

        #region Enabled

        /// <summary>
        /// Indicates whether the the item is active and recognizes some user-generated events.
        /// </summary>
        public bool Enabled
        {
            get { return this.view.Enabled; }
            set { this.view.Enabled = value; }
        }

        #endregion Enabled

        #region Image

		public object Image
		{
			set 
			{ 
				this.image = value; 
				this.view.Image = value;
			}

			get { return this.view.Image; }
        }

		#endregion Image

		#region MakeImageTransparent

		internal bool MakeImageTransparent { get { return this.makeImageTransparent; } set { this.makeImageTransparent = value; this.view.MakeImageTransparent = value; } }
		#endregion MakeImageTransparent

        #region Manager

        /// <summary>
        /// Returns the <see cref="ContextMenuManager"/> that owns this item.
        /// </summary>
        public override ContextMenuManager Manager { get { return this.owner == null ? null : this.owner.Manager; } }

        #endregion Manager 

		#region MergeOrder

		public int MergeOrder
		{
			set 
			{ 
				this.mergeOrder = value; 
				this.view.MergeOrder = value;
			}

			get { return this.mergeOrder; }
        }

		#endregion MergeOrder

		#region ParentCollection

		/// <summary>
		/// Gets the collection this item belongs to. 
		/// </summary>
        public ContextMenuItemCollection ParentCollection { get { return this.owner.MenuItems; } }

		#endregion ParentCollection

        #region Owner

        /// <summary>
        /// Returns the item that owns this item.
        /// </summary>
        public ContextMenuItemBase Owner
        {
            get
            {
                return this.owner;
            }
        }

        #endregion Owner

        #region Shortcut

        public System.Windows.Forms.Shortcut Shortcut
        {
            set
            {
                this.shortCut = value;
                this.view.Shortcut = value;
            }

            get
            {
                return this.view.Shortcut;
            }
        }

        #endregion Shortcut 

        #region ShowShortcut

        public bool ShowShortcut
        {
            set
            {
                this.view.ShowShortcut = value;
            }

            get
            {
                return this.view.ShowShortcut;
            }
        }

        #endregion ShowShortcut 

        #region Text

        public string Text
        {
            set
            {
                this.view.Text = value;
            }

            get
            {
                return this.view.Text;
            }
        }
        #endregion Text

        #region Visible

        public bool Visible
        {
            set
            {
                this.view.Visible = value;
            }

            get
            {
                return this.view.Visible;
            }
        }
        #endregion Visible

        #endregion Primary

        #endregion Properties
    }

    /// <summary>
    /// Abstract base-class for ContextMenuManager and ContextMenuItem classes.
    /// </summary>
    public abstract class ContextMenuItemBase : SubObjectBase
    {
        #region Member Vars

        private readonly ContextMenuItemCollection menuItems;

        private EventHandler popupHandler;

        #endregion Member Vars

        #region Constructor

        internal ContextMenuItemBase()
        {
            this.menuItems = new ContextMenuItemCollection(this);
        }
        #endregion Constructor

        #region Methods

        internal abstract void HookPopupEvent(bool hook);
        #region OnPopup

        /// <summary>
        /// Invoked when the item's Popup event fires. Allows derived classes to react without having to
        /// register an event handler.
        /// </summary>
        protected virtual void OnPopup()
        {
            if (this.popupHandler != null)
            {
                this.popupHandler(this, EventArgs.Empty);
            }

        }
        #endregion OnPopup

        /// <summary>
        /// Occurs when the menu is about to be displayed.
        /// </summary>
        public event EventHandler Popup
        {
            add
            {
                // HookPopupEvent is called on the first subscriber and undone when the last one
                // leaves; derived classes decide which underlying event is hooked.
                if (this.popupHandler == null)
                {
                    this.HookPopupEvent(true);
                }

                this.popupHandler += value;
            }
            remove
            {
                this.popupHandler -= value;
                if (this.popupHandler == null)
                {
                    this.HookPopupEvent(false);
                }
            }
        }
        #endregion Methods

        #region Properties

        #region MenuItems
        /// <summary>
		/// Returns the collection of child menu items.
        /// </summary>
        public ContextMenuItemCollection MenuItems { get { return this.menuItems; } }
		#endregion MenuItems

        #region Manager

        /// <summary>
        /// Returns a reference to the <see cref="ContextMenuManager"/> that owns this item.
        /// </summary>
        public abstract ContextMenuManager Manager { get; }

        #endregion Manager

        #region ViewItems

        internal abstract Menu.MenuItemCollection ViewItems { get; }
		#endregion ViewItems
        #endregion Properties
    }

    public class ContextMenuManager : ContextMenuItemBase
	{
		#region Member Vars

        private readonly IGContextMenu contextMenu;

		private ImageList imageList;

		private RightToLeft rightToLeft;

		private bool showShortcuts;

		private bool touchMetricsEnabled;

		MenuStyle style = MenuStyle.OfficeXP;
		
		private Size imageSize = ImageSizeDefault;

		float? zoomFactor = 1.0f;

		internal const string CONTEXTMENUITEM_SEPARATOR_TEXT = "-";

		#endregion Member Vars

		#region Constructor

		public ContextMenuManager()
        {
			this.contextMenu = new IGContextMenu();
			// Collapse and Popup are hooked unconditionally at construction; the hook methods never
			// attach the same handler twice, and OnDispose unhooks.
			this.HookCollapseEvent(true);
			this.HookPopupEvent(true);
        }
		#endregion Constructor

		#region Methods

        #region OnCollapse

        private void OnCollapse()
        {
            this.OnCollapse(EventArgs.Empty);
        }

        /// <summary>
        /// Called after the <see cref="Collapse"/> event occurs.
        /// </summary>
        protected virtual void OnCollapse(EventArgs e)
        {
            if (this.collapseEventHandler != null)
            {
                this.collapseEventHandler(this, e);
            }
        }

        #endregion OnCollapse

        private void OnCollapse(object sender, EventArgs e)
        {
            OnCollapse();
        }

        private EventHandler collapseEventHandler;

        /// <summary>
        /// Event raised when the menu is dismissed.
        /// </summary>
        public event EventHandler Collapse
        {
            add
            {
                if (this.collapseEventHandler == null)
                {
                    this.HookCollapseEvent(true);
                }
                this.collapseEventHandler += value;
            }
            remove
            {
                this.collapseEventHandler -= value;
                if (this.collapseEventHandler == null)
                {
                    this.HookCollapseEvent(false);
                }

            }
        }

        #region OnResolveOwnerStyledMenuAppearance

        internal void OnResolveOwnerStyledMenuAppearance(object sender, IGMenuResolveAppearanceEventArgs e)
        {
            if (this.ResolveOwnerStyledMenuAppearanceEventHandler != null)
            {
                this.ResolveOwnerStyledMenuAppearanceEventHandler(this, e);
            }
        }

        private EventHandler<IGMenuResolveAppearanceEventArgs> ResolveOwnerStyledMenuAppearanceEventHandler;

        /// <summary>
        /// Event raised when the container needs to obtain Appearance data for a toolbar/menubar displayed using an ownerstyle
        /// provided by the MenuStyle enumeration.
        /// </summary>
        public event EventHandler<IGMenuResolveAppearanceEventArgs> ResolveOwnerStyledMenuAppearance
        {
            add
            {
                if (this.ResolveOwnerStyledMenuAppearanceEventHandler == null)
                {
                    this.HookResolveOwnerStyledMenuAppearanceEvent(true);
                }
                this.ResolveOwnerStyledMenuAppearanceEventHandler += value;
            }

            remove
            {
                this.ResolveOwnerStyledMenuAppearanceEventHandler -= value;
                if (this.ResolveOwnerStyledMenuAppearanceEventHandler == null)
                {
                    this.HookResolveOwnerStyledMenuAppearanceEvent(false);
                }
            }
        }

        #endregion // OnResolveOwnerStyledMenuAppearance

        #region OnResolveOwnerStyledMenuItemAppearance

        private void OnResolveOwnerStyledMenuItemAppearance(object sender, IGMenuItemResolveAppearanceEventArgs e)
        {
            if (this.ResolveOwnerStyledMenuItemAppearanceEventHandler != null)
            {
                this.ResolveOwnerStyledMenuItemAppearanceEventHandler(sender, e);
            }
        }

        private EventHandler<IGMenuItemResolveAppearanceEventArgs> ResolveOwnerStyledMenuItemAppearanceEventHandler;

        /// <summary>
        /// Event raised when the container needs to obtain Appearance data for a toolbar/menubar item displayed using an ownerstyle
        /// provided by the MenuStyle enumeration.
        /// </summary>
        public event EventHandler<IGMenuItemResolveAppearanceEventArgs> ResolveOwnerStyledMenuItemAppearance
        {
            add
            {
                if (this.ResolveOwnerStyledMenuItemAppearanceEventHandler == null)
                {
                    this.HookResolveOwnerStyledMenuItemAppearanceEvent(true);
                }
                this.ResolveOwnerStyledMenuItemAppearanceEventHandler += value;
            }

            remove
            {
                this.ResolveOwnerStyledMenuItemAppearanceEventHandler -= value;
                if (this.ResolveOwnerStyledMenuItemAppearanceEventHandler == null)
                {
                    this.HookResolveOwnerStyledMenuItemAppearanceEvent(false);
                }
            }
        }

        #endregion // OnResolveOwnerStyledMenuItemAppearance

        #endregion Methods

		#region Properties

		#region Primary


		#region Manager

        /// <summary>
        /// Returns the <see cref="ContextMenuManager"/> that owns this item.
        /// </summary>
        public override ContextMenuManager Manager { get { return this; } }
		#endregion Manager

        internal override Menu.MenuItemCollection ViewItems { get { return this.contextMenu.MenuItems; } }

        #endregion Primary


        #region contextMenu
        /// <summary>
        /// Returns an instance of <see cref="IGContextMenu"/> control that can be assigned to a form or an adjoining control and used by a toolbars manager component in the container.
        /// </summary>
        public IGContextMenu ContextMenu { get { return this.contextMenu; } }
		#endregion contextMenu

		#region ImageList
		/// <summary>
		/// Returns or sets an <see cref="ImageList"/> object that will be used by the toolbar and all the item to get their images.
		/// </summary>
		public ImageList ImageList 
		{ 
			get 
			{ 
				return this.imageList; 
			}
			set
			{
				this.imageList = value;
				this.contextMenu.ImageList = value;
			} 
		}
		#endregion ImageList

		#region ImageSize
		
		/// <summary>
		/// Gets/sets the size of the tool button's image.
		/// </summary>
		public Size ImageSize
		{
			get { return this.imageSize; }
			set
			{
				if (value == this.imageSize)
					return;

				// The check reads the current size, not the incoming value, so a negative width or
				// height in the new value is accepted and only fails on the next change.
				if (this.imageSize.Width < 0 || this.imageSize.Height < 0)
					throw new ArgumentOutOfRangeException("Width and Height must be at least 0.");
                
				this.imageSize = value;
				this.contextMenu.ImageSize = value;
			}
		}

		#endregion ImageSize

		#region RightToLeft
		
		/// <summary>
		/// Gets/sets whether this toolbar should be drawn with right-to-left string alignment.
		/// </summary>
		public virtual RightToLeft RightToLeft
		{
			get { return this.rightToLeft; }
			set
			{
				if (this.rightToLeft == value)
					return;

				Utilities.VerifyEnumIsValid(value, "RightToLeft");

				this.rightToLeft = value;
			}
		}

		#endregion RightToLeft

		#region Style

		/// <summary>
		/// Gets/sets the owner-draw style of the menu.
		/// </summary>
		public MenuStyle Style
		{
			get { return this.style; }
			set { this.style = value; this.contextMenu.Style = value;}
		}

        #endregion Style

		#region HighlightDisableItems

		private DefaultableBoolean highlightDisableItems;

		/// <summary>
		/// Returns or sets a value that determines if the embeddable element highlights the disabled menu items.
		/// </summary>
        [Description("Determines if the embeddable element highlights the disabled menu items.")]
        [LocalizedCategory("Category_Behavior")]
		[DefaultValue(DefaultableBoolean.Default)]
        public DefaultableBoolean HighlightDisableItems
		{
			get { return this.highlightDisableItems; }
			set
			{
				this.highlightDisableItems = value;
				this.contextMenu.HighlightDisableItems = value;
			}
		}
		#endregion // HighlightDisableItems

		#region HighlightDisableItemsResolved
		/// <summary>
		/// Returns HighlightDisableItems after resolving it with respect to the Style
		/// </summary>		
		public DefaultableBoolean HighlightDisableItemsResolved
		{
			get
			{
				// An explicit True or False wins; only Default falls back to the style, where
				// every listed style resolves to False and any other style to True.
				if (highlightDisableItems != DefaultableBoolean.Default)
					return this.highlightDisableItems;

				switch (this.Style)
				{
					case MenuStyle.OfficeXP:
					case MenuStyle.Office2000:
					case MenuStyle.Office2007:
						return DefaultableBoolean.False;
					
					case MenuStyle.ScenicRibbon:
					case MenuStyle.Office2010:
                    case MenuStyle.Office2013:
						
						return DefaultableBoolean.False;
				}

				return DefaultableBoolean.True;
			}
		}

		#endregion // HighlightDisableItemsResolved

        #region IsRightToLeft

        /// <summary>
        /// Returns true if the Right to Left property is resolved to Yes.
        /// </summary>		
        public bool IsRightToLeft
        {
            get
            {
                return this.RightToLeft == RightToLeft.Yes;
            }
        }
        #endregion //IsRightToLeft

		#region ShowShortcuts
		/// <summary>
		/// Returns or sets if the system-wide setting (SPI_SETKEYBOARDCUES) for always underlining menu keyboard shortcuts, or whether the keyboard user interface (UI) cue indicators are only displayed when the menu is displayed or command button is activated using the keyboard.
		/// </summary>
		public bool ShowShortcuts 
		{ 
			get 
			{ 
				return this.showShortcuts;
			}
			set 
			{
				this.showShortcuts = value;
				this.contextMenu.ShowShortcuts = value;
			} 
        }
		#endregion ShowShortcuts

		#region SourceControl
		/// <summary>
		/// Gets the control that is displaying the <see cref="IGContextMenu"/>
		/// </summary>
		public Control SourceControl { get { return this.contextMenu.SourceControl; } }
		#endregion SourceControl

		#region TouchMetricsEnabled
		/// <summary>
		/// Gets/sets a value to indicate if the menu items should be as big as the touch metrics.
		/// </summary>
		public bool TouchMetricsEnabled 
		{ 
			get 
			{
				return this.touchMetricsEnabled;
			} 
			set
			{
				this.touchMetricsEnabled = value;
				this.contextMenu.TouchMetricsEnabled = value;
			}
		}

		#endregion TouchMetricsEnabled

		#region ZoomFactor
		/// <summary>
		/// Gets/sets the zoom factor applied to the menu. The default is 1.0.
		/// </summary>
		public float? ZoomFactor 
		{ 
			get { return this.zoomFactor; }
			set
			{
				this.zoomFactor = value;
				this.contextMenu.ZoomFactor = value;
			}
		}

		#endregion ZoomFactor
		#endregion Properties

		#region Fields
		
		internal static readonly Size ImageSizeDefault = new Size(16, 16);

		/// <summary>
		/// Type.GetType returns null instead of throwing when the type is missing, which
		/// IsWindowsFormsToolBar checks for.
		/// </summary>
		static private Type windowsFormsToolbarType = Type.GetType("System.Windows.Forms.ToolBar, " + typeof(Control).Assembly.FullName);

		#endregion // Fields

		#region Static Methods

		#region DisplayStyleToMenuStyle

		/// <summary>
		/// Unrecognised display styles fall back to the system menu style, the same as Default.
		/// </summary>
		internal static MenuStyle DisplayStyleToMenuStyle(EmbeddableElementDisplayStyle displayStyle)
		{
			switch (displayStyle)
			{
				case EmbeddableElementDisplayStyle.Default:
					return MenuStyle.System;
				case EmbeddableElementDisplayStyle.Office2000:
					return MenuStyle.Office2000;
				case EmbeddableElementDisplayStyle.Office2003:
					return MenuStyle.Office2003;
				case EmbeddableElementDisplayStyle.Office2007:
					return MenuStyle.Office2007;
				case EmbeddableElementDisplayStyle.OfficeXP:
					return MenuStyle.OfficeXP;
				case EmbeddableElementDisplayStyle.Standard:
					return MenuStyle.Standard;
				case EmbeddableElementDisplayStyle.VisualStudio2005:
					return MenuStyle.VisualStudio2005;
				case EmbeddableElementDisplayStyle.WindowsVista:
					return MenuStyle.WindowsVistaToolbar;

                case EmbeddableElementDisplayStyle.ScenicRibbon:
					return MenuStyle.ScenicRibbon;

				case EmbeddableElementDisplayStyle.Office2010:
					return MenuStyle.Office2010;

                case EmbeddableElementDisplayStyle.Office2013:
                    return MenuStyle.Office2013;

				default:
					return MenuStyle.System;
			}
		}

		#endregion //DisplayStyleToMenuStyle

		#region FireResolveOwnerStyledMenuAppearanceEvent

		internal AppearanceData FireResolveOwnerStyledMenuAppearanceEvent()
		{
            IGMenuResolveAppearanceEventArgs e = new IGMenuResolveAppearanceEventArgs();
			this.OnResolveOwnerStyledMenuAppearance(this, e);
			return e.Appearance;
		}

		#endregion // FireResolveOwnerStyledMenuAppearanceEvent

		#region FireResolveOwnerStyledMenuItemAppearanceEvent

        internal AppearanceData FireResolveOwnerStyledMenuItemAppearanceEvent(DrawItemEventArgs args, MenuItem item, ref UIElementBorderStyle borderStyle)
		{
            IGMenuItemResolveAppearanceEventArgs e = new IGMenuItemResolveAppearanceEventArgs(args, item);
            // The same args object is passed to both the menu and the item appearance handlers; the
            // item-level handler runs last, so its values win over the menu-level ones.
            this.OnResolveOwnerStyledMenuAppearance(this, e);
			this.OnResolveOwnerStyledMenuItemAppearance(this, e);
            // The border style chosen by the handlers is handed back through the ref parameter; if
            // no handler changes it, the default value of the args property is returned.
            borderStyle = e.BorderStyle;
			return e.Appearance;
		}

		#endregion // FireResolveOwnerStyledMenuItemAppearanceEvent

		#region GetContextMenuItemFromToolStripItem

		internal static ContextMenuItem GetContextMenuItemFromToolStripItem(ToolStripItem item)
		{
			IProvideContextMenuItem itemContext = item as IProvideContextMenuItem;

			if (itemContext == null)
				return null;

			return itemContext.ContextMenuItem;
		}

		#endregion //GetContextMenuItemFromToolStripItem

		#region GetImage

		internal Image GetImage(ToolStripItem item)
		{
			if (item.Image != null)
				return item.Image;

			ImageList imageList = ImageList;

			if (imageList != null)
			{
				int imageIndex = item.ImageIndex;

				// An image index outside the image list, including the default -1, yields no image
				// instead of throwing.
				if (imageIndex >= 0 && imageIndex < imageList.Images.Count)
					return imageList.Images[imageIndex];
			}

			return null;
		}

		#endregion //GetImage

		#region GetItemIndex

		internal static int GetItemIndex(ToolStripItem item)
		{
			int index = -1;

			if (item is IProvideContextMenuItem)
			{
				ContextMenuItem contextMenuItem = GetContextMenuItemFromToolStripItem(item);

				// Items that are not attached to a collection report -1 rather than reaching
				// ParentCollection, which needs an owner.
				if (contextMenuItem.Owner == null)
					return -1;

				ContextMenuItemCollection parentCollection = contextMenuItem.ParentCollection;
				
				if (parentCollection == null)
					return -1;

				index = parentCollection.IndexOf(contextMenuItem);
			}
			else
			{
				ToolStrip parent = item.GetCurrentParent();

				if (parent != null)
					index = parent.Items.IndexOf(item);
			}

			return index;
		}

		#endregion //GetItemIndex

		#region GetMakeTransparent

		internal static bool GetMakeTransparent(ToolStripItem item)
		{
			ContextMenuItem contextMenuItem = GetContextMenuItemFromToolStripItem(item);

			// Tool strip items without a linked context menu item are drawn with a transparent
			// image by default.
			if (contextMenuItem == null)
				return true;

			return contextMenuItem.MakeImageTransparent;
		}

		#endregion //GetMakeTransparent

		#region GetShortcutKeyDisplayString

		internal static string GetShortcutKeyDisplayString(ToolStripItem item)
		{
			ToolStripMenuItem menuItem = item as ToolStripMenuItem;

			if (menuItem == null)
				return null;

			string str = menuItem.ShortcutKeyDisplayString;
			if ( !string.IsNullOrEmpty( str ) )
				return str;

			Keys keys = menuItem.ShortcutKeys;
			// With no shortcut keys the result is an empty string, while a non-menu item gives
			// null; callers can tell the two apart.
			if (keys == Keys.None)
				return string.Empty;

			return TypeDescriptor.GetConverter(typeof(Keys)).ConvertToString(keys);
		}

		#endregion // GetShortcutKeyDisplayString

		#region GetWindowsFormsContextMenu

        private static object GetWindowsFormsContextMenu(Control control)
        {
            return control.ContextMenu;
        }
		#endregion GetWindowsFormsContextMenu

        #region HookCollapseEvent

        internal void HookCollapseEvent(bool hook)
        {
            if (hook)
            {
                this.contextMenu.Collapse -= this.OnCollapse;
                this.contextMenu.Collapse += this.OnCollapse;
            }
            else
            {
                this.contextMenu.Collapse -= this.OnCollapse;
            }
        }
        #endregion HookCollapseEvent

        #region HookPopupEvent

        internal override void HookPopupEvent(bool hook)
        {
            if (hook)
            {
                this.contextMenu.Popup -= this.OnPopup;
                this.contextMenu.Popup += this.OnPopup;
            }
            else
            {
                this.contextMenu.Popup -= this.OnPopup;
            }
        }

        #endregion HookPopupEvent

        #region HookResolveOwnerStyledMenuAppearanceEvent

        internal void HookResolveOwnerStyledMenuAppearanceEvent(bool hook)
        {
            if (hook)
            {
                this.contextMenu.ResolveOwnerStyledMenuAppearance += this.OnResolveOwnerStyledMenuAppearance;
            }
            else
            {
                this.contextMenu.ResolveOwnerStyledMenuAppearance -= this.OnResolveOwnerStyledMenuAppearance;
            }
        }

        #endregion // HookResolveOwnerStyledMenuAppearanceEvent

        #region HookResolveOwnerStyledMenuItemAppearanceEvent

        internal void HookResolveOwnerStyledMenuItemAppearanceEvent(bool hook)
        {
            if (hook)
            {
                this.contextMenu.ResolveOwnerStyledMenuItemAppearance += this.OnResolveOwnerStyledMenuItemAppearance;
            }
            else
            {
                this.contextMenu.ResolveOwnerStyledMenuItemAppearance -= this.OnResolveOwnerStyledMenuItemAppearance;
            }
        }

        #endregion // HookResolveOwnerStyledMenuItemAppearanceEvent

        #region IsItemChecked

        internal static bool IsItemChecked(ToolStripItem item)
        {
            ToolStripMenuItem menuItem = item as ToolStripMenuItem;

            if (menuItem == null)
                return false;

            return menuItem.Checked;
        }

        #endregion // IsItemChecked

        #region OnDispose
        /// <summary>
        /// Called when this object is disposed.
        /// </summary>
        protected override void OnDispose()
        {
            // Undoes the hooks made in the constructor before the base disposal runs.
            this.HookCollapseEvent(false);
            this.HookPopupEvent(false);
            this.contextMenu.Dispose();

            base.OnDispose();
        }
        #endregion OnDispose

        #region OnPopup

        private void OnPopup(object sender, EventArgs e)
        {
            this.OnPopup();
        }

        #endregion OnPopup

        #region WindowsFormsContextMenuExists
        private static bool? windowsFormsContextMenuExists;

        private static bool WindowsFormsContextMenuExists
        {
            get
            {
                // The cached flag is only ever set to true here, so ShowWindowsFormsContextMenu
                // never returns early on this check.
                if (windowsFormsContextMenuExists == null)
                {
                    windowsFormsContextMenuExists = true;
                }

                return (bool)windowsFormsContextMenuExists;
            }
        }
        #endregion WindowsFormsContextMenuExists

        #region ApplyToControl

        /// <summary>
        /// Assigns this <see cref="IGContextMenu"/> as the context menu for the control.
        /// </summary>
        /// <param name="control">The control to assign the context menu to.</param>
        public void ApplyToControl(Control control)
        {
            ApplyToControl(control, this.contextMenu);
    }
        #endregion ApplyToControl

        #region ApplyToControl

        /// <summary>
        /// Assigns the specified context menu to the control.
        /// </summary>
        /// <param name="control">The control to assign the context menu to.</param>
        /// <param name="contextMenu">The context menu to assign to the control.</param>
        public static void ApplyToControl(Control control, ContextMenu contextMenu)
        {
            control.ContextMenu = contextMenu;
        }
        #endregion ApplyToControl

        #region AssignEmptyWindowsFormsContextMenu

        /// <summary>
        /// Assigns an empty context menu to the control.
        /// </summary>
        /// <param name="control">The control to assign the context menu to.</param>
        public static void AssignEmptyWindowsFormsContextMenu(Control control)
        {
            control.ContextMenu = new ContextMenu();
        }
        #endregion AssignEmptyWindowsFormsContextMenu

        #region ClearWindowsFormsContextMenu

        /// <summary>
        /// Resets the context menu of the control to null.
        /// </summary>
        /// <param name="control">The control to assign the context menu to.</param>
        public static void ClearWindowsFormsContextMenu(Control control)
        {
            control.ContextMenu = null;
        }
        #endregion ClearWindowsFormsContextMenu

        #region CreateSeparator
        /// <summary>
        /// Returns a <see cref="ContextMenuItem"/> that is a separator.
        /// </summary>
        public static ContextMenuItem CreateSeparator()
        {
            ContextMenuItem separator = new ContextMenuItem(null, true);
            return separator;
        }
        #endregion CreateSeparator 

        #region GetContextMenu

        /// <summary>
        /// Returns the context menu for the specified control.
        /// </summary>
        /// <param name="control">The control for which to get the context menu.</param>
        public static ContextMenu GetContextMenu(Control control)
        {
            return control.ContextMenu;
        }
        #endregion GetContextMenu

        #region GetShortcutKeys

        internal static Keys GetShortcutKeys(Shortcut shortCut)
        {
            bool alt = false;
            bool ctrl = false;
            bool shift = false;

            StringBuilder key = new StringBuilder(shortCut.ToString());

            // The "CtrlShift" prefix must be tested before "Shift" and "Ctrl", otherwise
            // "CtrlShiftA" would match "Ctrl" and lose the Shift flag. Only one prefix is
            // stripped, so a combined modifier such as "AltShift" is not recognised in this order
            // beyond Alt.
            if (key.ToString().StartsWith("Alt"))
            {
                alt = true;
                key.Remove(0, "Alt".Length);
            }
            else if (key.ToString().StartsWith("CtrlShift"))
            {
                ctrl = true;
                shift = true;
                key.Remove(0, "CtrlShift".Length);
            }
            else if (key.ToString().StartsWith("Shift"))
            {
                shift = true;
                key.Remove(0, "Shift".Length);
            }
            else if (key.ToString().StartsWith("Ctrl"))
            {
                ctrl = true;
                key.Remove(0, "Ctrl".Length);
            }

            // Digit shortcuts name the key as a bare digit, while the Keys enum names it with a
            // leading "D". For example "Ctrl5" becomes "5" after the prefix, then "D5", which
            // parses to Keys.D5 plus Control.
            switch (key.ToString())
            {
                case "0":
                case "1":
                case "2":
                case "3":
                case "4":
                case "5":
                case "6":
                case "7":
                case "8":
                case "9":
                    key.Insert(0, "D");
                    break;
            }

            object keysObj = null;

            //  First try a normal parse
            try
            {
                // Enum.Parse throws on names the Keys enum does not have; the catch maps the few
                // known spellings and returns Keys.None for anything else, so an unknown shortcut
                // never throws out of this method.
                keysObj = Enum.Parse(typeof(Keys), key.ToString());
            }
            catch
            {
                //  Hardcoded these since there was a conflict
                //  with down arrow and the control modifier.
                switch (key.ToString())
                {
                    case "Bksp":
                        keysObj = Keys.Back;
                        break;
                    case "DownArrow":
                        keysObj = Keys.Down;
                        break;
                    case "LeftArrow":
                        keysObj = Keys.Left;
                        break;
                    case "RightArrow":
                        keysObj = Keys.Right;
                        break;
                    case "UpArrow":
                        keysObj = Keys.Up;
                        break;
                    case "Del":
                        keysObj = Keys.Delete;
                        break;
                    case "Ins":
                        keysObj = Keys.Insert;
                        break;
                    default:
                        return Keys.None;
                }
            }

            Keys retKeys;

            retKeys = (Keys)keysObj;

            // Modifier flags are OR-ed onto the parsed key only after parsing, so they never take
            // part in the name lookup.
            if (alt == true)
                retKeys = retKeys | Keys.Alt;
            if (shift == true)
                retKeys = retKeys | Keys.Shift;
            if (ctrl == true)
                retKeys = retKeys | Keys.Control;

            return retKeys;
        }
        #endregion GetShortcutKeys

        #region GetToolStripDropDownDirection

        /// <summary>
        /// Any alignment other than Left opens the drop-down to the right.
        /// </summary>
        private static ToolStripDropDownDirection GetToolStripDropDownDirection(LeftRightAlignment leftRightAlignment)
		{
            // LeftRightAlignment has only Left and Right, so the default branch stands for Right.
            switch (leftRightAlignment)
            {
                case LeftRightAlignment.Left:
                    return ToolStripDropDownDirection.Left;
                default:
                    return ToolStripDropDownDirection.Right;
            }
		}
		#endregion GetToolStripDropDownDirection 

        #region HasWindowsFormsContextMenu
        /// <summary>
        /// Indicates whether a contextMenu menu has been set for this control.
        /// </summary>
        /// <param name="control">The control for which to check contextMenu menu.</param>
        public static bool HasWindowsFormsContextMenu(Control control)
        {
            object contextMenu = GetWindowsFormsContextMenu(control);

            return contextMenu != null;
        }
        #endregion HasWindowsFormsContextMenu

        #region HasWindowsFormsMainMenu

        /// <summary>
        /// Indicates whether the form contains a main menu.
        /// </summary>
        /// <param name="form">The form for which to check main menu.</param>
        public static bool HasWindowsFormsMainMenu(Form form)
        {
            Menu menu = form.Menu;

            // A main menu with no items counts as absent.
            return menu != null && menu.MenuItems.Count > 0;
        }
        #endregion HasWindowsFormsMainMenu

        #region IsWindowsFormsToolBar
        /// <summary>
        /// Returns whether the control is a ToolBar.
        /// </summary>
        /// <param name="control">The control to check.</param>
        public static bool IsWindowsFormsToolBar(Control control)
        {
            // The ToolBar type is resolved by name at load time; when it cannot be found no
            // control counts as a toolbar.
            if (null == windowsFormsToolbarType)
                return false;

            return windowsFormsToolbarType.IsInstanceOfType(control);
        }
        #endregion IsWindowsFormsToolBar

        #region RemoveFromControlIfNeeded
        /// <summary>
        /// Resets the context menu for the control to null if it is currently assigned.
        /// </summary>
        /// <param name="control">The control for which to check the context menu.</param>
        public void RemoveFromControlIfNeeded(Control control)
        {
            // The menu is cleared only when it is this manager's menu, so a menu assigned by
            // someone else stays on the control.
            if (control.ContextMenu == contextMenu)
            {
                control.ContextMenu = null;
            }
        }
        #endregion RemoveFromControlIfNeeded 

        #region Show
		/// <summary>
		/// Displays the context menu at the specified location with alignment based on the parent of the menu.
		/// </summary>
		/// <param name="control">The control requesting the display of a menu.</param>
		/// <param name="position">The location, in client coordinates of the specified control, at which to display the menu.</param>
		public void Show(Control control, Point position)
		{
			this.Show(control, position, LeftRightAlignment.Right);
		}

        public void Show(Control control, Point position, System.Windows.Forms.LeftRightAlignment leftRightAlignment)
        {
            this.contextMenu.Show(control, position, leftRightAlignment);
			// Collapse is raised by the menu itself through the hooked handler.
		}

        #endregion Show

        #region ShowWindowsFormsContextMenu
        /// <summary>
        /// Displays the context menu of a control.
        /// </summary>
        /// <param name="control">The control for which to show the context menu.</param>
        /// <param name="clientPos">The position relative to the client area of the control, where the context menu should be displayed.</param>
        /// <returns>true if the context menu was displayed.</returns>
        public static bool ShowWindowsFormsContextMenu(Control control, Point clientPos)
        {
            // Returns true only when the control already has a context menu; no menu is created
            // here.
            if (!WindowsFormsContextMenuExists)
                return false;

            ContextMenu contextMenu = (ContextMenu)GetWindowsFormsContextMenu(control);

            if (contextMenu != null)
            {
                contextMenu.Show(control, clientPos);

                return true;
            }

            return false;
        }
        #endregion ShowWindowsFormsContextMenu


        #region ToggleDividerProperty
		/// <summary>
		/// This is a hack that fixes a horrible toolbar redrawing bug that will occur when differenct MenuConfigs are used toggle the
		/// seperators.  The user may not be aware of these property changes
		/// </summary>
		public static void ToggleDividerProperty(Control control)
		{
            ((ToolBar)control).Divider = !((ToolBar)control).Divider;
            ((ToolBar)control).Divider = !((ToolBar)control).Divider;
		}
		#endregion // ToggleDividerProperty 
		
		#endregion Static Methods

	}

    #region IGMenuResolveAppearanceEventArgs

    public class IGMenuResolveAppearanceEventArgs : EventArgs
    {
        #region Constructor
        public IGMenuResolveAppearanceEventArgs() : base()
        {
            this.Appearance = new AppearanceData();
            this.RequestedProps = AppearancePropFlags.AllRender;
        }
        #endregion Constructor

		#region Properties

        #region Appearance
        /// <summary>
        /// Returns or sets appearance of the portion of the element being drawn.
        /// </summary>
        public AppearanceData Appearance { get; set; }
		#endregion Appearance 

        #region RequestedProps
		/// <summary>
		/// Returns or sets the appearance properties that are requested by the UI element. This
		/// informs the object being asked to resolve the appearance about which properties the UI 
		/// element are going to be using.
		/// </summary>
		public AppearancePropFlags RequestedProps { get; set; }
		#endregion RequestedProps

		#endregion Properties
    }

    #endregion IGMenuResolveAppearanceEventArgs 

    #region IGMenuItemResolveAppearanceEventArgs

    public class IGMenuItemResolveAppearanceEventArgs : IGMenuResolveAppearanceEventArgs
    {
        #region Member Vars

        private MenuItem item;

        private DrawItemEventArgs principal;

        #endregion Member Vars

		#region Constructor

        public IGMenuItemResolveAppearanceEventArgs(DrawItemEventArgs drawItemArgs, MenuItem item)
        {
            this.principal = drawItemArgs;
            this.item = item;
        }
		#endregion Constructor

        #region Properties

        #region BorderStyle
        /// <summary>
        /// Returns or sets the <see cref="UIElementBorderStyle"/> that should be used when drawing an item's borders.
        /// </summary>
		public UIElementBorderStyle BorderStyle { get; set; }
        #endregion BorderStyle

        #region Bounds

        /// <summary>
        /// Returns the rectangle of the menu item being drawn.
        /// </summary>
        public Rectangle Bounds { get { return this.principal.Bounds; } }
        #endregion Bounds

        #region Index

        /// <summary>
        /// Returns the index of the menu item being drawn.
        /// </summary>
        public int Index { get { return this.principal.Index; } }
        #endregion Index

        #region Item

        /// <summary>
        /// Returns the <see cref="MenuItem"/> being drawn.
        /// </summary>
        public MenuItem Item { get { return this.item; } }
        #endregion Item 

        #region State

        /// <summary>
        /// Returns the state of the item being drawn.
        /// </summary>
        public DrawItemState State { get { return this.principal.State; } }
		#endregion State
		#endregion Properties
    }

    #endregion IGMenuItemResolveAppearanceEventArgs 

	#region Tool Strip Stuff

	#region IGToolStripMenuItem Class

	internal class IGToolStripMenuItem : ToolStripMenuItem, IProvideContextMenuItem
	{
        #region Member Vars

        private ContextMenuItem contextMenuItem;

		#endregion //Private Properties

		#region Constructor

        public IGToolStripMenuItem(ContextMenuItem contextMenuItem) : base()
		{
			this.contextMenuItem = contextMenuItem;
		}

		#endregion //Constructor

        #region ContextMenuItem

        public ContextMenuItem ContextMenuItem { get { return this.contextMenuItem; } }
        #endregion ContextMenuItem

    }

	#endregion //IGToolStripMenuItem Class

	#region IGToolStripSeparator Class

	internal class IGToolStripSeparator : ToolStripSeparator, IProvideContextMenuItem
	{
        #region Member Vars

        private ContextMenuItem contextMenuItem;

		#endregion //Private Properties

		#region Constructor

        public IGToolStripSeparator(ContextMenuItem contextMenuItem) : base()
		{
			this.contextMenuItem = contextMenuItem;
		}

		#endregion //Constructor

        #region ContextMenuItem

        public ContextMenuItem ContextMenuItem { get { return this.contextMenuItem; } }
        #endregion ContextMenuItem

    }

	#endregion //IGToolStripSeparator Class

	#endregion // Tool Strip Stuff
}
