using System;
using System.Collections.Generic;
using System.Drawing;
using System.Diagnostics.CodeAnalysis;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;

using Infragistics.Shared;
using Infragistics.Win.UltraWinScrollBar;
using Infragistics.Win.Touch;
using Infragistics.Win.AppStyling;

namespace Infragistics.Win
{
    #region ValueListItemMetrics Class

    /// <summary>
    /// Measures and caches the pixel size of each ValueListItem for the drop-down. A cached
    /// Size.Empty means "not measured yet", so every invalidation path stores Size.Empty rather
    /// than removing the entry.
    /// </summary>
    internal class ValueListItemMetrics
    {
        internal static readonly Size imagePadding = new Size( 0, 1 );
        /// <summary>
        /// Measured in place of an empty display string so that blank items still get the height of
        /// a line of text in the resolved font.
        /// </summary>
        internal const string genericHeightMeasurementString = "Wj";
        // Correction added to the accurately measured text width.
        // 
        internal const int textMeasurementErrorCorrection = 2;

        /// <summary>
        /// The list whose items are measured. The constructor rejects null, so every member can
        /// dereference it without a check.
        /// </summary>
        private ValueList valueList;
        private Dictionary<ValueListItem, Size> valueListItemSizeCache;
        /// <summary>
        /// The owner control whose FontChanged is currently hooked. It is tracked so the handler
        /// can be moved when the list gets a different owner control.
        /// </summary>
        private Control cachedValueListOwnerControl;
        /// <summary>
        /// Compared on every cache access. A different owner DisplayStyle resets all cached sizes.
        /// </summary>
        private EmbeddableElementDisplayStyle lastCachedDisplayStyle;
        /// <summary>
        /// Font of the last measurement pass, used by VerifyValueListItemSizeCache to detect that a
        /// font change made the cached sizes stale.
        /// </summary>
        private FontData lastOwnerFontData;
        // The value list item metrics cache is cleared when touch mode changes.
        // 
        private bool lastTouchModeEnabled;

        // Cache for the ItemHeightInfo so we can avoid enumerating through the
        // item metrics every time from every virtual item measure calls.
        // 
        private Tuple<bool, int> cachedItemHeightInfo;

        #region Constructor

        /// <summary>
        /// The ValueList's SubObjectPropChanged is hooked here and unhooked in Dispose. The owner's
        /// FontChanged is hooked only if an owner control already exists; later owners are hooked
        /// from the ValueListItemsSizeCache getter.
        /// </summary>
        public ValueListItemMetrics(ValueList valueList)
        {
            if (valueList == null)
                throw new ArgumentNullException("valueList");

            this.valueList = valueList;

            this.HookPropertyChanged(true);

            IValueListOwner vlo = this.valueList.Owner;
            if (null != vlo && null != vlo.Control)
                this.HookFontChanged(vlo.Control, true);
        }

        /// <summary>
        /// Always removes the handler first, so calling with true more than once never subscribes
        /// twice.
        /// </summary>
        private void HookPropertyChanged(bool hook)
        {
            Infragistics.Shared.SubObjectPropChangeEventHandler handler = new Infragistics.Shared.SubObjectPropChangeEventHandler(this.valueList_SubObjectPropChanged);
            this.valueList.SubObjectPropChanged -= handler;
            if (hook)
                this.valueList.SubObjectPropChanged += handler;
        }

        /// <summary>
        /// Any sub-object change may alter item heights, so the cached fixed-height answer is
        /// dropped and recomputed on next use.
        /// </summary>
        private void valueList_SubObjectPropChanged(PropChangeInfo propChange)
        {
            this.cachedItemHeightInfo = null;
        }

        #endregion Constructor

        #region Dispose

        internal void Dispose()
        {
            this.HookPropertyChanged(false);

            this.HookFontChanged(this.cachedValueListOwnerControl, false);
            IValueListOwner vlo = this.valueList.Owner;
            if (null != vlo && vlo.Control != this.cachedValueListOwnerControl)
                this.HookFontChanged(vlo.Control, false);
        }

        #endregion Dispose

        #region HookFontChanged

        private void HookFontChanged(Control control, bool hook)
        {
            if (null == control)
                return;

            if (hook)
                control.FontChanged += new EventHandler(this.OnValueListOwnerControlFontChanged);
            else
                control.FontChanged -= new EventHandler(this.OnValueListOwnerControlFontChanged);
        }

        #endregion HookFontChanged

        #region OnValueListItemsCollectionContentsChanged

        /// <summary>
        /// An add or remove only touches that one item's entry. Any other kind of change resets
        /// every entry and closes an open drop-down, because its layout may no longer match the
        /// items.
        /// </summary>
        internal void OnValueListItemsCollectionContentsChanged(object sender, ValueListChangedEventArgs e)
        {
            ValueListChangeType changeType = e.ChangeType;

            if (changeType == ValueListChangeType.ItemAdded || changeType == ValueListChangeType.ItemRemoved)
            {
                this.DirtyCachedValueListItemSize(e.ValueListItem);
            }
            else
            {
                this.InitializeValueListItemsSizeCache(true);

                if (this.valueList.HasDropDownControlBeenCreated && this.valueList.DropDown.IsDroppedDown)
                    this.valueList.DropDown.DoCloseUp();
            }

            // An open drop-down has to re-create its item elements after any change so it does not
            // draw stale items.
            if (this.valueList.HasDropDownControlBeenCreated && this.valueList.DropDown.IsDroppedDown)
                this.valueList.DropDown.UIElement.DirtyChildElements();
        }

        #endregion OnValueListItemsCollectionContentsChanged

        #region OnValueListOwnerControlFontChanged

        /// <summary>
        /// A font change invalidates both the uniform-height answer and every cached size. Entries
        /// are reset but not cleared.
        /// </summary>
        private void OnValueListOwnerControlFontChanged(object sender, EventArgs e)
        {
            this.ResetCachedItemHeightInfo();

            this.InitializeValueListItemsSizeCache(false);
        }

        #endregion OnValueListOwnerControlFontChanged

        #region OnValueListPropertyChanged

        /// <summary>
        /// Only properties that affect measurement invalidate anything. An item change touches just
        /// that item. A list-level font or display style change resets all entries.
        /// </summary>
        internal void OnValueListPropertyChanged(PropChangeInfo propChangeInfo)
        {
            ValueListItem item = propChangeInfo.FindSource(typeof(ValueListItem)) as ValueListItem;
            ValueList vl = propChangeInfo.FindSource(typeof(ValueList)) as ValueList;

            if (null != item)
            {
                // Since changing DataValue changes the DisplayText automatically, we need to handle it.
                // 
                bool isDataValueChanged = null != propChangeInfo.FindPropId(ValueListPropIds.DataValue);

                bool isDisplayTextChanged = null != propChangeInfo.FindPropId(ValueListPropIds.DisplayText);
                bool isFontChanged = null != propChangeInfo.FindPropId(AppearancePropIds.FontData);

                if (isFontChanged || isDisplayTextChanged || isDataValueChanged)
                    this.DirtyCachedValueListItemSize(item);
            }
            else if (null != vl)
            {
                bool isFontChanged = null != propChangeInfo.FindPropId(AppearancePropIds.FontData);
                bool isDisplayStyleChanged = null != propChangeInfo.FindPropId(ValueListPropIds.DisplayStyle);

                if (isFontChanged || isDisplayStyleChanged)
                    this.InitializeValueListItemsSizeCache(false);
            }
        }

        #endregion OnValueListPropertyChanged

        #region InitializeValueListItemsSizeCache

        /// <summary>
        /// With rebuild false, entries are set to Size.Empty for the current items only, so entries
        /// for items no longer in the collection stay in the dictionary. Pass true to clear those
        /// as well.
        /// </summary>
        internal void InitializeValueListItemsSizeCache(bool rebuild)
        {
            ValueListItemsCollection items = this.valueList.ValueListItems;
            // Reads the field directly when it exists. This avoids the property getter, whose lazy
            // creation calls back into this method.
            Dictionary<ValueListItem, Size> dict = this.valueListItemSizeCache != null ? this.valueListItemSizeCache : this.ValueListItemsSizeCache;

            if (rebuild)
                dict.Clear();

            for (int i = 0, count = items.Count; i < count; i++)
            {
                ValueListItem item = items[i];
                dict[item] = Size.Empty;
            }

            // The scroll extent is derived from these sizes, so it has to be recomputed too.
            if (this.valueList.HasDropDownControlBeenCreated)
                this.valueList.DropDown.ScrollManager.IsDirty = true;
        }

        #endregion // InitializeValueListItemsSizeCache

        #region DirtyCachedValueListItemSize

        /// <summary>
        /// Keeps the cache in step with the item's membership. An item that left this list is
        /// removed, a new item is added, and an existing item is reset to Size.Empty.
        /// </summary>
        private void DirtyCachedValueListItemSize(ValueListItem item)
        {
            if (null != item)
            {
                ValueListItemsCollection vlis = this.valueList.ValueListItems;
                Dictionary<ValueListItem, Size> dict = this.ValueListItemsSizeCache;
                {
                    ValueListItemsCollection itemsCollection = item.ValueListItemsCollection;
                    bool vliInValueList = null != itemsCollection && itemsCollection == vlis;
                    bool vliInCache = dict.ContainsKey(item);

                    if (!vliInValueList && vliInCache)
                        dict.Remove(item);
                    else if (vliInValueList && !vliInCache)
                        dict.Add(item, Size.Empty);
                    else if (vliInValueList && vliInCache)
                        dict[item] = Size.Empty;
                }
            }

            // Also runs for a null item, so the scroll extent is invalidated even when no entry
            // changed.
            if (this.valueList.HasDropDownControlBeenCreated)
                this.valueList.DropDown.ScrollManager.IsDirty = true;
        }

        #endregion DirtyCachedValueListItemSize

        #region GetItemSize (ValueListItem)

        public Size GetItemSize(ValueListItem valueListItem)
        {
            return this.GetItemSize(valueListItem, 0, true, null);
        }

        /// <summary>
        /// startIndex is only a search start for the item's index reported in MeasureValueListItem.
        /// With verifyValueListItemSizeCache false, the caller must already have verified the
        /// cache, as the loops in GetItemHeightInfo and ScrollExtent do. Returns Size.Empty when
        /// there is no owner control, or when the item is not in the cache.
        /// </summary>
        internal Size GetItemSize(ValueListItem valueListItem, int startIndex, bool verifyValueListItemSizeCache = true, Graphics owningControlGraphics = null)
        {
            IValueListOwner owner = this.valueList.Owner;
            Control ownerControl = owner != null ? owner.Control : null;

            // Without an owner control there is no font or Graphics to measure with.
            if (ownerControl == null)
                return Size.Empty;

            bool areTouchMetricsEnabled = false;
            IUltraControlElement control = ownerControl as IUltraControlElement;
            if (control != null)
                areTouchMetricsEnabled = control.MainUIElement.AreTouchMetricsEnabled;

            if (verifyValueListItemSizeCache)
                this.VerifyValueListItemSizeCache(ownerControl, areTouchMetricsEnabled);

            Dictionary<ValueListItem, Size> cache = this.ValueListItemsSizeCache;

            // NOTE - valueListItem can be null
            if (valueListItem == null
                || cache.ContainsKey(valueListItem))
            {
                // null item corresponds to empty item
                Size size = valueListItem != null
                    ? cache[valueListItem]
                    : Size.Empty;

                // A null item is the empty add row. Its size is measured on every call and never
                // stored.
                if (size.IsEmpty)
                {
                    // A caller-supplied Graphics is reused and never disposed here. Only one
                    // created with CreateGraphics is disposed at the end.
                    Graphics graphics = owningControlGraphics != null ? owningControlGraphics : ownerControl.CreateGraphics();

                    AppearancePropFlags requestedPropsForImageAndFontSize =
                        AppearancePropFlags.FontName |
                        AppearancePropFlags.Image |
                        AppearancePropFlags.FontBold |
                        AppearancePropFlags.FontItalic |
                        AppearancePropFlags.FontUnderline |
                        AppearancePropFlags.FontStrikeout |
                        AppearancePropFlags.FontSize;

                    AppearanceData resolvedAppearance = ValueList.GetResolvedAppearance(valueListItem, this.valueList, requestedPropsForImageAndFontSize);

                    Font fontResolved = null;

                    // Measure the text only when the display style isn't picture.
                    if ( this.valueList.DisplayStyle != ValueListDisplayStyle.Picture )
					{
						Font fontParent = null;
						if ( null != owner )
							fontParent = ownerControl != null ? ownerControl.Font : Control.DefaultFont;

						// Use the font from the Appearance to resolve the font
						if ( resolvedAppearance.HasFontData )
						{
							fontResolved = resolvedAppearance.CreateFont( fontParent );
							if ( null != fontResolved )
								fontParent = fontResolved;
						}

						// measure the text
						string stringToMeasure = ( null != valueListItem ) 
							? valueListItem.DisplayString : string.Empty;

						// Use genericHeightMeasurementString when string is empty -- This is what gives us the proper item height
						if (stringToMeasure.Length == 0)
							stringToMeasure = genericHeightMeasurementString;

						// Measurement failures are swallowed. The size then stays empty and only
						// the picture, border, check box and touch sizing are added.
						try
						{
							// Use an accurate text measurement instead of Graphics.MeasureString.
							// 
							size = Size.Ceiling( DrawUtility.MeasureString( graphics, stringToMeasure, fontParent, DrawUtility.GetGdiDrawStringFlags( this.valueList.Owner ) ) );
							// Example: text measured at 57.3 x 14.6 is rounded up to 58 x 15, then
							// widened to 60.
							size.Width += textMeasurementErrorCorrection;
						}
						catch	{ }
					}

                    // Add the space we will be needing for pictures.
                    if (this.valueList.DisplayPicture)
                    {
                        // With an image, the image is scaled against the text height measured
                        // above. Without an image, the 2-pixel padding is still added.
                        Image image = resolvedAppearance.GetImage(owner.ImageList);
                        Size imageSize = Size.Empty;
                        if (image != null)
                            imageSize = this.GetImageSize(size.Height, image.Size);

                        // Add padding to the actual size
                        imageSize.Height += (ValueListItemMetrics.imagePadding.Height * 2);

                        size.Width += imageSize.Width;
                        size.Height = Math.Max(size.Height, imageSize.Height);
                    }

                    // When in Touch Mode, also measure the minimum width requirements. Like we do when measuring
                    // text on the ribbon.
                    // 
                    if (areTouchMetricsEnabled)
                    {
                        // In touch mode each item is at least the touch size for infrequently used
                        // elements, in both directions.
                        Size ts = Infragistics.Win.Touch.TouchUtilities.GetTouchElementSize(ownerControl, Win.Touch.TouchElementSizes.InfrequentUse);
                        size.Width = Math.Max(size.Width, ts.Width);
                        size.Height = Math.Max(size.Height, ts.Height);
                    }

                    // All the item styles draw a border of some sort so we have to
                    // add in a bit of space for the border.
                    UIElementBorderStyle borderStyle = valueListItem != null
                        ? valueListItem.BorderStyle
                        : ValueListItem.GetBorderStyle(owner);

                    // Only the sides in ValueListItem.BorderSides are counted, so the width added
                    // matches the border that is drawn.
                    const Border3DSide borderSides = ValueListItem.BorderSides;

                    UIElementBorderWidths borderWidths = DrawUtility.CalculateBorderWidths(borderStyle, borderSides);
                    size.Width += borderWidths.Left + borderWidths.Right;
                    size.Height += borderWidths.Top + borderWidths.Bottom;

                    // The check box is added after the border, so its width sits outside the
                    // bordered text and picture.
                    this.AdjustSizeForCheckBox(ref size);

                    int itemHeight = this.valueList.ItemHeight;

                    // A positive ItemHeight overrides every measured height, including touch
                    // sizing and check box height. The event below can still change it.
                    if ( itemHeight > 0 )
                        size.Height = itemHeight;

                    if (valueListItem != null)
                    {
                        // Fire the measure event only when the item is not null. If the item is null, then
                        // it represents an empty row added in the add row feature which should be handled
                        // the same way as normal built in add row behavior.
                        //
                        int itemIndex = this.valueList.ValueListItems.IndexOf( valueListItem, startIndex );

                        MeasureItemEventArgs measureEvent = new MeasureItemEventArgs(graphics, itemIndex, size.Height);
                        measureEvent.ItemWidth = size.Width;
                        MeasureValueListItemEventArgs mveArgs = new MeasureValueListItemEventArgs(measureEvent, valueListItem, resolvedAppearance);

                        // fire the event
                        this.valueList.FireMeasureValueListItem(mveArgs);

                        // A handler that turns off default measuring replaces the whole size with
                        // its own width and height.
                        if (!mveArgs.DoDefaultMeasuring)
                            size = new Size(mveArgs.MeasureItemEventArgs.ItemWidth, mveArgs.MeasureItemEventArgs.ItemHeight);
                    }

                    if (fontResolved != null)
                        fontResolved.Dispose();

                    if ( null != graphics && graphics != owningControlGraphics )
                        graphics.Dispose();

                    // The stored size includes any size set by the event handler, so the event
                    // fires again only after the entry is reset.
                    if (valueListItem != null)
                        cache[valueListItem] = size;
                }

                return size;
            }

            return Size.Empty;
        }

        #endregion GetItemSize (ValueListItem)

        #region GetImageSize

        /// <summary>
        /// Returns imageSize unchanged when ScaleItemImage is Never or itemHeight is 2 or less.
        /// Otherwise the image is fitted to itemHeight - 2 with its aspect ratio kept. Example:
        /// itemHeight 18 and a 32x32 image gives 16x16. With ScaleImage.Always, smaller images are
        /// enlarged too, so a 16x8 image becomes 32x16.
        /// </summary>
        [SuppressMessage("Microsoft.Performance", "CA1822:MarkMembersAsStatic")]
        public Size GetImageSize(int itemHeight, Size imageSize)
        {
            Size retSize = imageSize;

            if (this.valueList.ScaleItemImage == ScaleImage.Never)
                return retSize;

            // Reduce the small gap so the image will fit in.
            //
            if (itemHeight > 2)
            {
                if (retSize.Height > (itemHeight - 2) || this.valueList.ScaleItemImage == ScaleImage.Always)
                {
                    retSize.Width = (int)(retSize.Width * ((double)(itemHeight - 2) / (double)retSize.Height));
                    retSize.Height = itemHeight - 2;
                }
            }

            return retSize;
        }

        #endregion GetImageSize

        #region GetItemHeightInfo
        /// <summary>
        /// Reports whether every item has the same height, and what that height is. An empty list
        /// reports fixed height 0. A mismatch reports false and 0. The result is cached until a
        /// font, property or reset invalidates it.
        /// </summary>
        internal void GetItemHeightInfo(out bool fixedHeight, out int itemHeight)
        {
            if (null != this.cachedItemHeightInfo)
            {
                fixedHeight = this.cachedItemHeightInfo.Item1;
                itemHeight = this.cachedItemHeightInfo.Item2;
                return;
            }

            fixedHeight = false;
            itemHeight = 0;
            ValueListItemsCollection items = this.valueList.ValueListItems;

            int count = items.Count;

            // Check for fixed height
            //
            if (count == 0)
            {
                // This early exit happens before the try, so an empty list's result is not stored
                // in the cache.
                fixedHeight = true;
                return;
            }

            // GetItemHeightInfo performance optimization to avoid expensive calls to MeasureItem by observing
            // the fact that GetItemSize will always return a uniform height for two similar items.  In the
            // common case, we'll only call MeasureItem on the first item with a subsequent object type to compare.
            int comparisonIndex = -1;

            IValueListOwner owner = this.valueList.Owner;
            Control ownerControl = owner != null ? owner.Control : null;
            // Verified once here because every GetItemSize call below skips the verification.
            this.VerifyValueListItemSizeCache();
            Graphics owningControlGraphics = ownerControl != null ? DrawUtility.GetCachedGraphics( ownerControl ) : null;

            try
            {
                int firstItemHeight = this.GetItemSize(items[0], 0, false, owningControlGraphics).Height;
                // While MeasureValueListItem has handlers, every item is measured, because a
                // handler can give any item any height.
                bool hasMeasureItemEventHooked = this.valueList.IsMeasureValueListItemEventHooked( );

                // Compare each item to the first item
                //
                for (int i = 1; i < count; i++)
                {
                    ValueListItem listItem = items[i];

                    int thisItemHeight;

                    // An item with no font and no image of its own counts as standard. The first
                    // standard item after item 0 is measured, and its height is reused for later
                    // standard items.
                    bool isStandardHeightItem = 
                        // If MeasureItemEvent is hooked, then don't consider an item a standard height item
                        // and always calculate the height of the item.
                        // 
                        !hasMeasureItemEventHooked &&
                        this.IsItemStandardHeightItem(listItem);

                    // If it is standard height item and the first item is also a standard
                    // height item, then just use the height from the first item instead of
                    // measuring it.
                    if (comparisonIndex > 0 && isStandardHeightItem)
                    {
                        thisItemHeight = comparisonIndex;
                    }
                    else
                    {
                        thisItemHeight = this.GetItemSize(listItem, i, false, owningControlGraphics).Height;

                        if (isStandardHeightItem)
                            comparisonIndex = thisItemHeight;
                    }

                    // One differing height settles the answer. The finally block still caches
                    // false and 0.
                    if (thisItemHeight != firstItemHeight)
                        return;
                }

                fixedHeight = true;
                itemHeight = firstItemHeight;
            }
            finally
            {
                if (owningControlGraphics != null)
                    DrawUtility.ReleaseCachedGraphics(owningControlGraphics);

                // Without an owner the result is not cached, because the measurement had no
                // control to use.
                if ( null != this.valueList.Owner )
                    this.cachedItemHeightInfo = new Tuple<bool, int>( fixedHeight, itemHeight );
            }
        }
        #endregion GetItemHeightInfo

        #region GetBorderSize (static)
        /// <summary>
        /// Returns the total border thickness of the drop-down element, left plus right and top
        /// plus bottom. Returns Size.Empty when there is no control or UI element.
        /// </summary>
        public static Size GetBorderSize(ValueListDropDown control)
        {
            Size borderSize = Size.Empty;

            ValueListDropDownUIElement uiElement = control != null ? control.UIElement : null ;

            if ( null != uiElement )
            {
                // Use UIElementBorderWidths instead of UIElementBorderInsets
                // because we have border styles like RaisedSoft etc... that have 3 pixel
                // borders, 1 pixel solid outline and a 2 pixel soft border. An inset
                // only considers the solid border.
                // 
                UIElementBorderWidths borderInsets = DrawUtility.CalculateBorderWidths(uiElement.BorderStyle);

                borderSize.Width = borderInsets.Left + borderInsets.Right;
                borderSize.Height = borderInsets.Top + borderInsets.Bottom;
            }

            return borderSize;
        }

        #endregion GetBorderSize (static)

        #region GetMruDividerHeight

        [SuppressMessage("Microsoft.Performance", "CA1822:MarkMembersAsStatic")]
        public static int GetMruDividerHeight(ValueListDropDown control)
        {
            if (control == null || control.HasMRUItems == false)
                return 0;

            // Fixed pixel height reserved for the line that separates MRU items from the other
            // items.
            const int mruDividerHeight = 5;
            return mruDividerHeight;
        }

        #endregion GetMruDividerHeight

        #region GetItemAreaSize
        /// <summary>
        /// Drop-down client size minus borders, the MRU divider, and a vertical scroll bar if one
        /// is needed. Example: a 200x300 control with a 1-pixel border, a 5-pixel divider and a
        /// 17-pixel scroll bar gives 181x293.
        /// </summary>
        public static Size GetItemAreaSize(ValueListDropDown control)
        {
            Size size = Size.Empty;

            if (control != null)
            {
                size = control.Size;

                Size borderSize = ValueListItemMetrics.GetBorderSize(control);

                int mruDividerHeightResolved = ValueListItemMetrics.GetMruDividerHeight(control);

                int vertScrollbarWidth;
                ComponentRole role;
                ValueListDropDownScrollManager scrollManager = control.ScrollManager;
                if (null != scrollManager
                    && null != (role = control.ComponentRole))
                {
                    ScrollBarLook vsbLook = scrollManager.HasVScrollBarInfo
                        ? scrollManager.VScrollBarInfo.GetScrollBarLookIfAllocated()
                        : null;
                    // With a role and scroll manager, the width resolved from the scroll bar look
                    // and app style is used. Otherwise the system width is used.
                    vertScrollbarWidth = ScrollBarLook.GetVerticalScrollBarWidthResolved(control, vsbLook, control.ComponentRole);
                }
                else
                    vertScrollbarWidth = ScaledSystemInformation.GetVerticalScrollBarWidth(control);

                // Whether a scroll bar is needed is judged against the full control height, before
                // borders and the divider are removed.
                int vert_scrollbar_width = control.ScrollManager.NeedsVerticalScrollbar(size.Height)
                    ? vertScrollbarWidth : 0;

                size.Width -= vert_scrollbar_width + borderSize.Width;
                size.Height -= borderSize.Height + mruDividerHeightResolved;
            }

            return size;
        }
        #endregion GetItemAreaSize

        #region AdjustSizeForCheckBox

        /// <summary>
        /// Widens the size by the check box plus its padding, and raises the height to at least
        /// that much. Center alignment is treated as Left, so the box always takes a column to one
        /// side.
        /// </summary>
        internal void AdjustSizeForCheckBox(ref Size size)
        {
            ValueListDropDown.CheckBoxInfo checkBoxInfo = this.valueList.CheckBoxInfo;
            if ( null == checkBoxInfo )
                return;

            // If style is none then just return.
            if ( checkBoxInfo.Style == CheckBoxStyle.None )
                return;

            // Only compute the horizontal and the vertical alignment.
            // 
            VAlign vertAlign = VAlign.Middle;
            HAlign horzAlign = HAlign.Left;
            AppearanceData.HVAlignFromContentAlignment( checkBoxInfo.Alignment, out horzAlign, out vertAlign );
            horzAlign = horzAlign == HAlign.Center ? HAlign.Left : horzAlign;

            Margins padding = checkBoxInfo.Padding;
            Size innerSize = checkBoxInfo.Size;
            innerSize.Width += padding.Width;
            innerSize.Height += padding.Height;

            // Since the check box is aligned left or right only, don't compute the
            // vertical alignment.
            // 
            size.Width += innerSize.Width;

            // The check box never makes an item shorter, only taller when it exceeds the text or
            // picture.
            size.Height = Math.Max(size.Height, innerSize.Height);
        }
        #endregion AdjustSizeForCheckBox

        #region HasDisplayStyleChanged

        /// <summary>
        /// Compares against the style recorded by the last ValueListItemsSizeCache access.
        /// </summary>
        internal bool HasDisplayStyleChanged(EmbeddableElementDisplayStyle currentValue)
        {
            return !(this.lastCachedDisplayStyle == currentValue);
        }
        #endregion HasDisplayStyleChanged

        #region ResetCachedItemHeightInfo
        internal void ResetCachedItemHeightInfo( )
        {
            this.cachedItemHeightInfo = null;
        }
        #endregion // ResetCachedItemHeightInfo

        #region GetCheckBoxRect

        /// <summary>
        /// Returns the check box bounds inside containingRect and, through the ref parameter,
        /// removes the padded check box column from containingRect so the caller lays out the rest
        /// of the item in what remains. Example: a 100-pixel wide rect with a 13-pixel box and 2+2
        /// padding at Left leaves X += 17 and Width 83.
        /// </summary>
        internal Rectangle GetCheckBoxRect(ref Rectangle containingRect)
        {
            ValueListDropDown.CheckBoxInfo checkBoxInfo = this.valueList.CheckBoxInfo;
            if ( null == checkBoxInfo )
                return Rectangle.Empty;

            // If style is none then just return.
            if ( checkBoxInfo.Style == CheckBoxStyle.None )
                return Rectangle.Empty;

            Rectangle rect = Rectangle.Empty;
            Rectangle checkBoxRect = Rectangle.Empty;
            Margins padding = checkBoxInfo.Padding;
            Size size = checkBoxInfo.Size;
            size.Width += padding.Width;
            size.Height += padding.Height;
            checkBoxRect = containingRect;

            VAlign vertAlign = VAlign.Middle;
            HAlign horzAlign = HAlign.Left;

            AppearanceData.HVAlignFromContentAlignment( checkBoxInfo.Alignment, out horzAlign, out vertAlign );
            horzAlign = horzAlign == HAlign.Center ? HAlign.Left : horzAlign;

            switch( horzAlign )
            {
                case HAlign.Left:
                case HAlign.Center:
                    checkBoxRect.X = containingRect.X;
                    // Center was already mapped to Left, so this case only covers the Left
                    // alignment.
                    containingRect.X += size.Width;
                    containingRect.Width -= size.Width;
                    break;
                case HAlign.Right:
                    checkBoxRect.X = containingRect.Right - size.Width;
                    containingRect.Width -= size.Width;
                    break;
            }
            
            switch( vertAlign )
            {
                case VAlign.Middle:
                    // The rect is vertically centred within the item height, using integer halves.
                    checkBoxRect.Y += containingRect.Height / 2 - size.Height / 2;
                    break;
                case VAlign.Top:
                    checkBoxRect.Y = containingRect.Y;
                    break;
                case VAlign.Bottom:
                    checkBoxRect.Y = containingRect.Bottom - size.Height;
                    break;
            }

            checkBoxRect.Size = size;

            rect = checkBoxRect;

            // The check box rect returned above includes the padding around
            // the check box rect. The Size property on the CheckBoxInfo class
            // specifies the size of the check box minus the padding. So add
            // in that size and take the padding into account.
            //
            rect.Size = checkBoxInfo.Size;
            rect.X += padding.Left;
            rect.Y += padding.Top;

            return rect;
        }
        #endregion GetCheckBoxRect
         
        #region VerifyValueListItemSizeCache
        /// <summary>
        /// Runs the font and touch-mode check against the current owner control. Does nothing when
        /// there is no owner control.
        /// </summary>
        internal void VerifyValueListItemSizeCache()
        {
            IValueListOwner owner = this.valueList.Owner;
            Control ownerControl = owner != null ? owner.Control : null;

            this.VerifyValueListItemSizeCache( ownerControl );
        }

        private void VerifyValueListItemSizeCache(System.Windows.Forms.Control ownerControl)
        {
            if (ownerControl == null)
                return;

            // The value list item metrics cache is cleared when touch mode changes.
            // 
            bool touchModeEnabled = false;
            IUltraControlElement control = ownerControl as IUltraControlElement;
            if (control != null)
                touchModeEnabled = control.MainUIElement.AreTouchMetricsEnabled;

            this.VerifyValueListItemSizeCache( ownerControl, touchModeEnabled );
        }

        /// <summary>
        /// Does nothing until the cache dictionary has been created. Only then can there be stale
        /// sizes to reset.
        /// </summary>
        private void VerifyValueListItemSizeCache( System.Windows.Forms.Control ownerControl, bool touchModeEnabled)
        {
            if (null == this.valueListItemSizeCache)
                return;

            // detect font changes
            Font font = ownerControl.Font;

            // It doesn't make sense to have items in a combo that aren't the same height.
            // so don't base the determination on the item. In addition, we shouldn't 
            // go and recreate the cache if the control's font hasn't changed. 
            //
            bool fontChanged = false;
            // Keep track of font changes.
            // 
            FontData resolvedFD = null;

            AppearancePropFlags propFlags = AppearancePropFlags.FontData;
            AppearanceData appearanceData = ValueList.GetResolvedAppearance(null, this.valueList, propFlags);
            
            if (appearanceData.HasFontData)
                resolvedFD = appearanceData.FontData;

            // The first call only records the font and never reports a change, because the freshly
            // created cache has no measured sizes yet.
            if (this.lastOwnerFontData == null)
            {
                this.lastOwnerFontData = (resolvedFD != null) ? resolvedFD : FontData.FromFont(font);
            }
            else
            {
                if (resolvedFD != null)
                {
                    // The list's own font settings are filled in from the control font before
                    // comparing, so a change in either source is detected.
                    resolvedFD.MergeFont( font, false );
                    fontChanged = !this.lastOwnerFontData.IsSameFont( resolvedFD );
                }
                else
                    fontChanged = !this.lastOwnerFontData.IsSameAs( font );

                if ( null != resolvedFD )
                    this.lastOwnerFontData = resolvedFD;
                else
                    this.lastOwnerFontData.MergeFont( font, true );
            }

            // Clear the value list item metrics cache when touch mode changes.
            // 
            fontChanged = fontChanged	|| touchModeEnabled != this.lastTouchModeEnabled;
            // The touch state is recorded on every call, so a toggle resets the cache only once.
            this.lastTouchModeEnabled = touchModeEnabled;

            if (fontChanged)
            {
                // recreate cache when font change
                this.InitializeValueListItemsSizeCache(false);
            }
        }
        #endregion VerifyValueListItemSizeCache

        #region ResetValueListItemSizeCache
        /// <summary>
        /// Resets one item so that it is measured again next time. Nothing happens while the cache
        /// is missing or empty, so an item is never added to an unbuilt cache.
        /// </summary>
        internal void ResetValueListItemSizeCache(ValueListItem item)
        {
            if (this.valueListItemSizeCache != null && this.valueListItemSizeCache.Count > 0)
                this.valueListItemSizeCache[item] = Size.Empty;
        }
        #endregion ResetValueListItemSizeCache

        #region IsItemStandardHeightItem
        /// <summary>
        /// Only the item's own appearance is checked. Inherited fonts or images are equal for all
        /// items, so they do not make heights differ.
        /// </summary>
        private bool IsItemStandardHeightItem(ValueListItem item)
        {
            if (item.HasAppearance)
            {
                AppearanceBase appearance = item.Appearance;

                // If the font has an explicit FontSize/FontName/FontStyle 
                // setting, then consider it a non-standard item.
                //
                if (appearance.HasFontData == true)
                    return false;
                
                // If there is an image, then consider it to be a non-standard item.
                // Use the Image property to query the item's appearance since we
                // know we have a valid HasProp value. We don't want to go up the chain
                // and fetch the image since we want this check to be relative to the item.
                //
                if (appearance.Image != null)
                    return false;
            }

            return true;
        }
        #endregion IsItemStandardHeightItem

        #region ValueListItemsSizeCache
        /// <summary>
        /// Creates the cache lazily, and resets all entries when the owner control or the owner
        /// DisplayStyle changes. Every read through this property can therefore reset the sizes.
        /// </summary>
        public Dictionary<ValueListItem, Size> ValueListItemsSizeCache
        {
            get
            {
                if (this.valueListItemSizeCache == null)
                {
					// Use the valueList.ValueListItems count as the dictionary capacity.
					//
					this.valueListItemSizeCache = new Dictionary<ValueListItem, Size>( this.valueList.ValueListItems.Count );

                    // create the cache and initialize to empty rects
                    this.InitializeValueListItemsSizeCache(true);
                }

                bool rebuild = false;

                IValueListOwner owner = this.valueList.Owner;
                Control ownerControl = owner != null ? owner.Control : null;

                // We can't unhook the FontChanged because we use the 
                // owner control to verify the size cache so we need
                // to do a little more work when the control changes.
                //
                bool controlChanged = ownerControl != this.cachedValueListOwnerControl;
                if (this.cachedValueListOwnerControl == null && ownerControl != null)
                    this.cachedValueListOwnerControl = ownerControl;

                if (this.cachedValueListOwnerControl != null && ownerControl != null && controlChanged)
                {
                    // The FontChanged handler is moved to the new control, so only the current
                    // owner's font changes invalidate the cache.
                    this.HookFontChanged(this.cachedValueListOwnerControl, false);
                    this.cachedValueListOwnerControl = ownerControl;
                    this.HookFontChanged(this.cachedValueListOwnerControl, true);
                    rebuild = true;
                }

                EmbeddableElementDisplayStyle displayStyleValue = owner != null ? owner.DisplayStyle : EmbeddableElementDisplayStyle.Default;

                if (this.lastCachedDisplayStyle != displayStyleValue)
                {
                    rebuild = true;
                    this.lastCachedDisplayStyle = displayStyleValue;
                }

                // The display style is the relevant property as far as we are
                // concerned, so when it changes the sizes could differ.
                //
                if (rebuild)
                    this.InitializeValueListItemsSizeCache(false);

                return this.valueListItemSizeCache;
            }
        }
        #endregion ValueListItemsSizeCache
    }

    #endregion ValueListItemMetrics Class
}
