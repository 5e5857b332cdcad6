using Infragistics.Win.UltraColorPalette.UIElements;
using System;
using System.Windows.Forms;
using System.Collections;
using System.Drawing;
using System.Runtime.Serialization;
using Infragistics.Shared.Serialization;
using System.Security.Permissions;

namespace Infragistics.Win.UltraColorPalette
{
	class ColorWellDragManager : IDisposable
    {
        UltraColorPalette colorPalette;

        // Properties for the color well being dragged
        ColorWellUIElement colorWellUIElementBeingDragged;
        Color colorBeingDragged;
        int indexBeingDragged;
        bool isDraggingFromCustomPalette;

        DragDropIndicatorManager dragDropIndicatorManager;
        Bitmap dragPreviewBitmap;
        UltraColorWellMessageFilter ultraColorWellMessageFilter;

        ColorWellUIElement dropColorWellUIElement;
        IndicatorAlignment indicatorAlignment;
        bool isDropValid;

        internal ColorWellDragManager(UltraColorPalette colorPalette)
        {
            this.colorPalette = colorPalette;
        }

        UltraColorPalette ColorPalette
        {
            get
            {
                return this.colorPalette;
            }
        }

        /// <summary>
        /// A drag is considered in progress from DragStart until its drag resources are disposed.
        /// </summary>
        public bool IsDragging
        {
            get
            {
                return this.dragDropIndicatorManager != null;
            }
        }

        Bitmap CreateDragPreviewImage()
        {
            // Any preview bitmap from an earlier drag is disposed before it is replaced.
            this.DisposeDragPreviewImage();

            this.dragPreviewBitmap = this.colorWellUIElementBeingDragged.DrawToBitmap(false, AlphaBlendMode.Optimized);

            return this.dragPreviewBitmap;
        }

        void DisposeDragPreviewImage()
        {
            if (this.dragPreviewBitmap != null)
            {
                this.dragPreviewBitmap.Dispose();
            }
        }

        void DisposeDragDropIndicatorManager()
        {
            if (this.dragDropIndicatorManager != null)
            {
                this.dragDropIndicatorManager.HideDragIndicator();
                this.dragDropIndicatorManager.Dispose();
                // Clearing this field is what makes IsDragging return false.
                this.dragDropIndicatorManager = null;
            }
        }

        void DisposeDragResources()
        {
            // The message filter is removed first so Escape can no longer call DragCancel while
            // the indicators are being torn down.
            this.DisposeMessageFilter();
            this.DisposeDragDropIndicatorManager();
            this.DisposeDragPreviewImage();
        }

        void DisposeMessageFilter()
        {
            if (ultraColorWellMessageFilter != null)
            {
                Utilities.RemoveMessageFilter(this.ultraColorWellMessageFilter);
                this.ultraColorWellMessageFilter = null;
            }
        }

        public void DragCancel()
        {
            // Mouse capture is released before cleanup so the palette stops routing mouse input to
            // the drag.
            this.ColorPalette.UIElement.TerminateCapture();

            this.DisposeDragResources();

            // If we removed the color from a custom palette and the drag was cancelled, insert the color back into the palette
            if (this.isDraggingFromCustomPalette)
            {
                UltraPaletteInfo paletteInfo = this.ColorPalette.PaletteInfo;
                // This restores the color that DragStart removed, at its original index, so a
                // cancelled drag leaves the list as it was.
                paletteInfo.InsertCustomColor(this.indexBeingDragged, this.colorBeingDragged);
            }
        }

        public void DragEnd()
        {
            this.ColorPalette.UIElement.TerminateCapture();

            // Only add the color back into the collection if the drag was completed
            if (this.isDropValid)
            {
                UltraPaletteInfo paletteInfo = this.ColorPalette.PaletteInfo;

                int colorIndex = 0;
                if (this.dropColorWellUIElement != null)
                {
                    colorIndex = this.dropColorWellUIElement.Coords.X;
                    if (this.indicatorAlignment == IndicatorAlignment.Far)
                    {
                        ++colorIndex;
                    }
                }

                // DragStart already removed the dragged color from the custom list, so this index
                // counts the remaining colors. Dropping on the Far side of the well at Coords.X 3
                // inserts at 4, right after it. With no target well, such as over the add custom
                // color button, the color goes in at index 0.
                paletteInfo.InsertCustomColor(colorIndex, this.colorBeingDragged);
            }

            this.DisposeDragResources();
        }

        public void DragMove()
        {
            // Move the preview indicator and the drop indicator
            Point pointInScreenCoords = Cursor.Position;
            Point scaledPointToShow = pointInScreenCoords;

            // Subtracting half the dragged well's size centres the preview image on the cursor.
            // For example, a 20x16 well at cursor (300, 200) is drawn from (290, 192).
            scaledPointToShow.X -= this.colorWellUIElementBeingDragged.Rect.Width / 2;
            scaledPointToShow.Y -= this.colorWellUIElementBeingDragged.Rect.Height / 2;;
            this.dragDropIndicatorManager.ShowDragIndicator(scaledPointToShow);

            Point mousePos = this.ColorPalette.PointToClient(pointInScreenCoords);

            // Move the drop indicator only if the mouse is over the color palette
            bool dropIndicatorShown = false;
            // The drop is invalid until this move finds a target, so leaving the palette between
            // moves makes DragEnd discard the color.
            this.isDropValid = false;
            UIElement elem = this.ColorPalette.UIElement.ElementFromPoint(mousePos);
            if (elem != null)
            {
                Rectangle dropIndicatorRect = Rectangle.Empty;

                this.dropColorWellUIElement = elem as ColorWellUIElement;
                if (this.dropColorWellUIElement == null)
                {
                    // If the mouse is over the custom color palette, but in an area that is not covered by a color well,
                    // use the color well closest to the mouse as the drop target.
                    CustomPaletteUIElement customPaletteUIElement = elem.GetAncestor(typeof(CustomPaletteUIElement)) as CustomPaletteUIElement;
                    if (customPaletteUIElement != null)
                    {
                        // The drop is valid anywhere inside the custom palette, even when no color
                        // well is found to position the marker.
                        this.isDropValid = true;
                        this.dropColorWellUIElement = customPaletteUIElement.FindClosestColorWellUIElement(mousePos);
                    }
                }

                // If the mouse is over a color well int the custom color palette...
                if (this.dropColorWellUIElement != null && this.dropColorWellUIElement.Parent is CustomPaletteUIElement)
                {
                    // Get the bounds of the area in the screen coords
                    dropIndicatorRect = this.colorPalette.RectangleToScreen(this.dropColorWellUIElement.Rect);

                    // Calculate the horizontal midpoint of the color well, and decide whether to draw the indicator before or after it based on which
                    // side of the midpoint the mouse is.
                    int centerY = this.dropColorWellUIElement.Rect.Left + (this.dropColorWellUIElement.Rect.Width / 2);
                    // A mouse exactly on the midpoint counts as Near, so the color is inserted
                    // before that well.
                    this.indicatorAlignment = mousePos.X <= centerY
                        ? IndicatorAlignment.Near
                        : IndicatorAlignment.Far;

                    this.dragDropIndicatorManager.ShowDropIndicator(dropIndicatorRect, this.indicatorAlignment, Orientation.Vertical);

                    this.isDropValid = true;

                    dropIndicatorShown = true;
                }
                else
                {
                    // Check if the mouse is over the add custom color button.  If it is, show the drop indicator right in front of it.
                    AddCustomColorButtonUIElement addCustomColorUIElement = elem as AddCustomColorButtonUIElement;
                    if (addCustomColorUIElement == null)
                    {
                        // Get the add custom color button UI element if the mouse is over the custom color palette
                        CustomPaletteUIElement customPaletteUIElement = elem.GetAncestor(typeof(CustomPaletteUIElement)) as CustomPaletteUIElement;
                        if (customPaletteUIElement != null)
                        {
                            // Get the element that is for the add custom color button
                            addCustomColorUIElement = customPaletteUIElement.GetDescendant(typeof(AddCustomColorButtonUIElement)) as AddCustomColorButtonUIElement;
                        }
                    }

                    if (addCustomColorUIElement != null)
                    {
                        // Show the drop indicator for the add custom color button
                        dropIndicatorRect = this.colorPalette.RectangleToScreen(addCustomColorUIElement.Rect);
                        this.dragDropIndicatorManager.ShowDropIndicator(dropIndicatorRect, IndicatorAlignment.Near, Orientation.Vertical);
                        this.isDropValid = true;

                        dropIndicatorShown = true;
                    }
                }
            }

            // If we didn't show the drop indicator, then hide it
            if (!dropIndicatorShown)
            {
                this.dragDropIndicatorManager.HideDropIndicator();
            }
        }

        public bool DragStart(ColorWellUIElement colorWellUIElement)
        {
            this.colorWellUIElementBeingDragged = colorWellUIElement;
            this.colorBeingDragged = this.colorWellUIElementBeingDragged.Color;
            this.indexBeingDragged = colorWellUIElementBeingDragged.Index;
            // Only wells inside a CustomPaletteUIElement are treated as removable custom colors.
            // Wells from other palettes are copied, not moved.
            this.isDraggingFromCustomPalette = colorWellUIElementBeingDragged.GetAncestor(typeof(CustomPaletteUIElement)) != null;

            // Create drag indicator
            this.dragDropIndicatorManager = new DragDropIndicatorManager(Point.Empty, new UIElement[] { this.colorWellUIElementBeingDragged },
                Orientation.Vertical, colorWellUIElementBeingDragged.Control, 1.0);
            Bitmap bitmap = this.CreateDragPreviewImage();
            this.dragDropIndicatorManager.InitializeDragIndicator(bitmap);

            // Create drop indicator
            DragDropIndicatorSettings settings = new DragDropIndicatorSettings();
            // This is the color used for the drop marker line.
            settings.Color = Color.FromArgb(74, 144, 226);
            this.dragDropIndicatorManager.InitializeDropIndicator(settings);

            // Add a message filter so we can cancel the drag by pressing the esc key
            this.ultraColorWellMessageFilter = new UltraColorWellMessageFilter(this);
            Utilities.AddMessageFilter(this.ultraColorWellMessageFilter);

            // If the color well is being dragged from the custom colors area, then remove it
            if (isDraggingFromCustomPalette)
            {
                UltraPaletteInfo paletteInfo = this.ColorPalette.PaletteInfo;
                // Removing the color here makes a drag from the custom palette a move. DragEnd
                // puts it back at the drop position, and DragCancel puts it back at
                // indexBeingDragged.
                paletteInfo.RemoveCustomColorAt(indexBeingDragged);
            }

            return true;
        }

        #region Implementation of IDisposable

        public void Dispose()
        {
            this.DisposeDragResources();
        }

        #endregion Implementation of IDisposable

        #region ColorWellDragMessageFilter

        class UltraColorWellMessageFilter : IMessageFilter
        {
            ColorWellDragManager colorWellDragManager;

            internal UltraColorWellMessageFilter(ColorWellDragManager colorWellDragManager)
            {
                this.colorWellDragManager = colorWellDragManager;
            }

            #region Implementation of IMessageFilter

            [SecurityPermissionAttribute(SecurityAction.LinkDemand, Flags=SecurityPermissionFlag.UnmanagedCode)]
            bool IMessageFilter.PreFilterMessage(ref Message m)
            {
                // Return false if the message isn't for a keyboard event
                if (m.Msg < 256 || m.Msg > 265)
                {
                    return false;
                }

                // If the esc (27) key is pressed, cancel the drag
                if (m.Msg == 256 && (int)m.WParam == 27)
                {
                    this.colorWellDragManager.DragCancel();
                }

                // Every keyboard message is consumed while the filter is installed, not just
                // Escape, so the control does not react to keys during a drag.
                return true;
            }

            #endregion Implementation of IMessageFilter
        }

        #endregion ColorWellDragMessageFilter
    }

    /// <summary>
    /// Represents a collection of custom <see cref="System.Drawing.Color"/>s
    /// </summary>
    [Serializable]
    public class CustomColorsCollection : CollectionBase, ISerializable
    {
        #region Constructor

        /// <summary>
        /// Creates an instance of a <see cref="CustomColorsCollection"/>.
        /// </summary>
        public CustomColorsCollection()
        {
        }
        #endregion // Constructor

        #region Base Class Overrides
        /// <summary>
        /// Sends notification that the collection has cleared.
        /// </summary>
        protected override void OnClearComplete()
        {
            base.OnClearComplete();

            // Every change path, whether clear, insert, remove or set, raises the same
            // CollectionChanged event without any detail about what changed.
            this.OnCollectionChanged(EventArgs.Empty);
        }

        /// <summary>
        /// Sends notification that an item has been added.
        /// </summary>
        /// <param name="index"><see cref="Int32"/> value providing the index of the new item.</param>
        /// <param name="value">The <see cref="Object"/> value of the new item.</param>
        protected override void OnInsertComplete(int index, object value)
        {
            base.OnInsertComplete(index, value);

            this.OnCollectionChanged(EventArgs.Empty);
        }

        /// <summary>
        /// Sends notification that an item has been removed.
        /// </summary>
        /// <param name="index"><see cref="Int32"/> value providing the index of the removed item.</param>
        /// <param name="value">The <see cref="Object"/> value of the removed item.</param>
        protected override void OnRemoveComplete(int index, object value)
        {
            base.OnRemoveComplete(index, value);

            this.OnCollectionChanged(EventArgs.Empty);
        }

        /// <summary>
        /// Sends notification that an item has been modified.
        /// </summary>
        /// <param name="index"><see cref="Int32"/> value providing the index of the new item.</param>
        /// <param name="oldValue">The <see cref="Object"/> value of the old item.</param>
        /// <param name="newValue">The <see cref="Object"/> value of the new item.</param>
        protected override void OnSetComplete(int index, object oldValue, object newValue)
        {
            base.OnSetComplete(index, oldValue, newValue);

            this.OnCollectionChanged(EventArgs.Empty);
        }
        #endregion // Base Class Overrides
 
        #region Methods
        #region Add
        /// <summary>
        /// Appends a custom <see cref="System.Drawing.Color"/> to the collection.
        /// </summary>
        /// <param name="color">A color instance.</param>
        /// <seealso cref="Insert"/>
        public void Add( Color color )
        {
			// Writing to InnerList skips CollectionBase's OnInsert and OnValidate hooks.
			// OnInsertComplete is called by hand so CollectionChanged is still raised.
			this.InnerList.Add(color);

			this.OnInsertComplete(this.Count - 1, color);
		}
        #endregion // Add

        #region Insert
        /// <summary>
        /// Inserts an item into the collection at the specified index.
        /// </summary>
        /// <param name="index">Specified the index in the collection where the item should be inserted.</param>
        /// <param name="color">A color instance.</param>
        /// <seealso cref="Add"/>
        public void Insert( int index, Color color )
        {
			// As with Add, InnerList is used directly and the completion hook is raised manually.
			// The index must be within 0..Count or ArrayList throws.
			this.InnerList.Insert( index, color );

			this.OnInsertComplete( index, color );
		}
        #endregion // Insert
        #endregion // Methods

        #region Properties
        /// <summary>
        /// Gets the color at the specified location in the collection.
        /// </summary>
        public Color this[ int index ]
        {
			get
			{
                // The cast assumes every stored item is a Color, which holds for items added
                // through Add and Insert.
                return (Color)this.InnerList[ index ];
			}
		}
        #endregion // Properties

		#region Events
        /// <summary>
        /// Event triggered whenever the collection have changed, either new items are added or removed.
        /// </summary>
        public event EventHandler CollectionChanged;
        #endregion // Events

        #region EventTriggers
        /// <summary>
        /// Fires the CollectionChanged event.
        /// </summary>
        /// <param name="e">An EventArgs that contains the event data.</param>
        protected virtual void OnCollectionChanged(EventArgs e)
        {
            if (null != this.CollectionChanged)
                this.CollectionChanged(this, e);
        }
		#endregion  // EventTriggers

        #region Serialization
        #region Deserializing Constructor
        /// <summary>
        /// Deserializing constructor
        /// </summary>
        /// <param name="info">The SerializationInfo.</param>
        /// <param name="context">The StreamingContext.</param>
        public CustomColorsCollection(SerializationInfo info, StreamingContext context)
        {
            // Entries are read back in enumeration order and each one is appended. Their order
            // therefore decides the order of the colors.
            SerializationInfoEnumerator enumerator = info.GetEnumerator();

            while (enumerator.MoveNext())
            {
                SerializationEntry infoEntry = enumerator.Current;

                // An entry that can't be read as a Color falls back to Color.Empty but is still
                // added, so the count is kept.
                Color item = Utils.DeserializeProperty<Color>(infoEntry, Color.Empty);
                this.Add(item);
            }
        }	
        #endregion // Deserializing Constructor

		#region ISerializable Members

        /// <summary>
        /// Populates the SerializationInfo with the data needed to serialize the collection.
        /// </summary>
        /// <param name="info">The SerializationInfo.</param>
        /// <param name="context">The StreamingContext.</param>
		void ISerializable.GetObjectData(SerializationInfo info, StreamingContext context)
		{
            // The explicit interface member forwards to the protected virtual method so derived
            // classes can extend serialization.
            this.GetObjectData(info, context);
		}

		#endregion
        #region GetObjectData
        /// <summary> 
        /// Populates the SerializationInfo with the colors in the collection.
        /// </summary> 
        /// <param name="info">The SerializationInfo.</param> 
        /// <param name="context">The StreamingContext.</param> 
        [SecurityPermissionAttribute(SecurityAction.LinkDemand, Flags = SecurityPermissionFlag.SerializationFormatter)]
        protected virtual void GetObjectData(SerializationInfo info, StreamingContext context) 
        { 
			for (int i = 0; i < this.Count; i++)
			{
                // Each color is stored under its index as the name, for example "0", "1", "2", so
                // names are unique per item.
                Utils.SerializeProperty(info, i.ToString(), this[i]);
			}
        }
        #endregion // GetObjectData
        #endregion // Serialization
    }

    /// <summary>
    /// Represents the options context menu of the color palette.  It contains menu items that allow changing
    /// the color components the color palette shows.
    /// </summary>
    internal class OptionsContextMenuManager : Infragistics.Win.IGControls.ContextMenuManager
    {
        private System.EventHandler contextMenuItemClickHandler;
        private UltraColorPalette colorPalette;
        private Infragistics.Win.IGControls.ContextMenuItem checkedItem;

        /// <summary>
        /// Creates an instance of <see cref="OptionsContextMenuManager"/>.
        /// </summary>
        internal OptionsContextMenuManager(UltraColorPalette colorPalette)
        {
            // The menu reads and writes the palette's ColorComponents, so a palette is required.
            if (colorPalette == null)
                throw new ArgumentNullException();

            this.colorPalette = colorPalette;

            this.CreateMenuItems();

            this.Popup += new System.EventHandler(OptionsContextMenuManager_Popup);
        }

        /// <summary>
        /// Clears any menu item that may be checked, and checks the passed in item.
        /// </summary>
        private void CheckItem(Infragistics.Win.IGControls.ContextMenuItem menuItem)
        {
            // If the item is already checked, don't do anything
            if (menuItem == this.checkedItem)
                return;

            // If an item is already checked, uncheck it
            if (this.checkedItem != null)
                this.checkedItem.Checked = false;

            // Check the passed in item, and mark it as checked
            menuItem.Checked = true;
            this.checkedItem = menuItem;
        }

        /// <summary>
        /// Clears all menu items in the context menu.
        /// </summary>
        private void ClearMenuItems()
        {
            // The click handlers are unhooked before the items are cleared so the removed items
            // hold no reference back to this manager.
            foreach (Infragistics.Win.IGControls.ContextMenuItem menuItem in this.MenuItems)
            {
                menuItem.Click -= new EventHandler(this.OnContextMenuItemClicked);
            }

            this.MenuItems.Clear();
        }

        /// <summary>
        /// Creates the menu items that appear in the context menu.
        /// </summary>
        private void CreateMenuItems()
        {
            this.ClearMenuItems();

            // RGB
            Infragistics.Win.IGControls.ContextMenuItem menuItem = this.MenuItems.Add("RGB");
            // Tag holds the ColorComponents value. Both the click and Popup handlers cast Tag back
            // to it.
            menuItem.Tag = ColorComponents.RGB;
            menuItem.Click += new EventHandler(this.OnContextMenuItemClicked);

            // HSL
            menuItem = this.MenuItems.Add("HSL");
            menuItem.Tag = ColorComponents.HSL;
            menuItem.Click += new EventHandler(this.OnContextMenuItemClicked);
            
            // CMYK
            menuItem = this.MenuItems.Add("CMYK");
            menuItem.Tag = ColorComponents.CMYK;
            menuItem.Click += new EventHandler(this.OnContextMenuItemClicked);
        }

        protected override void OnDispose()
        {
            this.ClearMenuItems();

            base.OnDispose();
        }

        private void OnContextMenuItemClicked(object sender, System.EventArgs e)
        {
            Infragistics.Win.IGControls.ContextMenuItem menuItem = (Infragistics.Win.IGControls.ContextMenuItem)sender;

            if (menuItem.IsSeparator)
                return;

            // Setting this on PaletteInfo changes the components the palette shows.
            ColorComponents colorComponents = (ColorComponents)menuItem.Tag;
            this.colorPalette.PaletteInfo.ColorComponents = colorComponents;

            // Check the clicked item
            CheckItem(menuItem);
        }
        
        private void OptionsContextMenuManager_Popup(object sender, System.EventArgs e)
        {
            // The resolved value is used so the check mark reflects what the palette actually
            // displays. If no item matches, the previous check stays.
            ColorComponents colorComponents = this.colorPalette.ColorComponentsResolved;

            foreach (Infragistics.Win.IGControls.ContextMenuItem menuItem in this.MenuItems)
            {
                ColorComponents itemColorComponents = (ColorComponents)menuItem.Tag;
                if (itemColorComponents == colorComponents)
                {
                    CheckItem(menuItem);
                    // It stops at the first match, since each ColorComponents value has only one
                    // item.
                    return;
                }
            }
        }
    }
}
