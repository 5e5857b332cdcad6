using System;
using System.Drawing;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinGrid
{
	/// <summary>
	/// Resolves editor settings for a grid cell from its column first, and falls back to the
	/// editor's own owner settings when the column leaves a value unset.
	/// </summary>
	internal abstract class GridCellEmbeddableEditorOwnerInfoBase : GridEmbeddableEditorOwnerInfoBase
	{
		#region Base Override Implementation

		/// <summary>
		/// A column setting other than Default wins; Default defers to the base resolution.
		/// </summary>
		public override ShowInkButton GetShowInkButton(object ownerContext)
		{
			ShowInkButton showInkButton = column.ShowInkButtonResolved;

			if (showInkButton != ShowInkButton.Default)
			{
				return showInkButton;
			}

			return base.GetShowInkButton(ownerContext);
		}

		#endregion //Base Override Implementation

		#region Constructor

		internal GridCellEmbeddableEditorOwnerInfoBase(UltraGridColumn column)
			: base(column)
		{
		}

		#endregion //Constructor

		#region Base Member Overrides

		#region Misc

		/// <summary>
		/// Group-by rows keep their own editor context; other rows return the cell's context only
		/// if that cell is already allocated, so reading never creates a cell.
		/// </summary>
		public override object GetEditorContext(object ownerContext)
		{
			UltraGridRow row = GetRowFromOwnerContext(ownerContext);

			if (row != null)
			{
				UltraGridGroupByRow gbRow = row as UltraGridGroupByRow;

				if (gbRow != null)
					return gbRow.EditorContext;

				UltraGridCell cell = row.GetCellIfAllocated(column);

				if (cell != null)
					return cell.EmbeddableEditorContext;
			}

			return null;
		}

		/// <summary>
		/// Unlike the getter, setting a context creates the cell when needed so the value has
		/// somewhere to live.
		/// </summary>
		public override void SetEditorContext(object ownerContext, object editorContext)
		{
			UltraGridRow row = GetRowFromOwnerContext(ownerContext);

			if (row != null)
			{
				UltraGridGroupByRow gbRow = row as UltraGridGroupByRow;

				if (gbRow != null)
				{
					gbRow.EditorContext = editorContext;
					return;
				}

				// force allocation
				UltraGridCell cell = row.Cells[this.column];

				// initialize the cell.editor context
				cell.EmbeddableEditorContext = editorContext;
			}
		}

		/// <summary>
		/// Always reports true, even when both the column and the editor's default owner give no
		/// text.
		/// </summary>
		public override bool GetNullText(object ownerContext, out string nullText)
		{
			nullText = this.Column.NullTextResolved;
			
			if ( string.IsNullOrEmpty( nullText ) )
			{
				// An empty column null text falls through to the editor's default owner; if there
				// is no editor or owner, nullText stays as the column gave it.
				EmbeddableEditorOwnerBase defaultOwner = this.GetEditor( ownerContext )?.DefaultOwner;
				defaultOwner?.GetNullText( ownerContext, out nullText );
			}

			return true;
		}

		/// <summary>
		/// Looks first at a wrapped cell element for this context, then searches the
		/// row/column/row-scroll-region intersection element for the cell.
		/// </summary>
		public override EmbeddableUIElementBase GetEditorElement(object ownerContext)
		{
			// Try to get the current Cell for the specified ownerContext.
			//
			if ( GetWrappedCellElement( ownerContext ) is CellUIElementBase cellElement )
				return cellElement.FindEmbeddableUIElement( false );

			// If we haven't found it yet, try to get the Row fromt he specified context.
			//
			UltraGridRow row = GetRowFromOwnerContext( ownerContext );

			// If we got a valid Row, the get the Cell UIElement and then find the 
			// EmbeddableUIElement child.
			//
			if ( row != null )
			{
				UIElement rcrIntersectionElem = this.GetRCRIntersectionElem( ownerContext );

				CellUIElementBase cellElem = (rcrIntersectionElem != null) 
					? (CellUIElementBase)rcrIntersectionElem.GetDescendant( typeof( CellUIElementBase ), row, column )
					: null;

				if ( cellElem != null )
					return cellElem.FindEmbeddableUIElement( false );
			}
			
			// If we didn't find it yet, return null.
			//
			return null;
		}

		#endregion Misc

		#region Editor Text Members

		/// <summary>
		/// Format and provider resolve independently: the column's value wins for each, and the
		/// editor supplies whichever one the column leaves null.
		/// </summary>
		public override void GetFormatInfo(object ownerContext,
			out string format, out IFormatProvider provider)
		{
			if (column.Format != null && column.FormatInfo != null)
			{
				format = column.Format;
				provider = column.FormatInfo;
			}
			else
			{
				string editorFormat = null;
				IFormatProvider editorFormatProvider = null;

				base.GetFormatInfo(ownerContext, out editorFormat, out editorFormatProvider);

				if (column.Format != null)
					format = column.Format;
				else
					format = editorFormat;

				if (column.FormatInfo != null)
					provider = column.FormatInfo;
				else
					provider = editorFormatProvider;
			}
		}

		/// <summary>
		/// With UseEditorMaskSettings the editor's mask settings win and the column mask only fills
		/// a null mask; otherwise the column's mask and modes win.
		/// </summary>
		public override bool GetMaskInfo(object ownerContext,
			out string mask,
			out Infragistics.Win.UltraWinMaskedEdit.MaskMode dataMode,
			out Infragistics.Win.UltraWinMaskedEdit.MaskMode displayMode,
			out Infragistics.Win.UltraWinMaskedEdit.MaskMode clipMode)
		{
			if (column.UseEditorMaskSettings)
			{
				base.GetMaskInfo(ownerContext, out mask, out dataMode, out displayMode, out clipMode);

				if (mask == null)
					mask = column.MaskInput;

				return true;
			}

			// The base call here only fills the mask; the three mode outputs are overwritten from
			// the column just below.
			mask = this.Column.MaskInput;

			// Call base only if column mask was null
			if (mask == null)
				base.GetMaskInfo(ownerContext, out mask, out dataMode, out displayMode, out clipMode);

			dataMode = this.Column.MaskDataMode;
			displayMode = this.Column.MaskDisplayMode;
			clipMode = this.Column.MaskClipMode;

			// A date editor never shows a raw mask: Raw display is promoted to IncludeLiterals.
			if (displayMode == Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw)
			{
				Infragistics.Win.EmbeddableEditorBase editor = this.GetEditor(ownerContext);

				if (editor is Infragistics.Win.DateTimeEditor)
					displayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals;
			}

			// A DateTime column with Raw data mode keeps and displays literals, whatever editor is
			// used.
			if (dataMode == Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw &&
				typeof(DateTime) == this.Column.DataType)
			{
				dataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals;
				displayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals;
			}

			return true;
		}

		/// <summary>
		/// The editor's pad char is used only when the column defers to editor settings and the
		/// editor supplies one; otherwise the column's value is returned.
		/// </summary>
		public override bool GetPadChar(object ownerContext, out char padChar)
		{
			if (column.UseEditorMaskSettings && base.GetPadChar(ownerContext, out padChar))
				return true;

			padChar = Column.PadChar;

			return true;
		}

		/// <summary>
		/// Same precedence as the pad char: editor first only under UseEditorMaskSettings, then the
		/// column.
		/// </summary>
		public override bool GetPromptChar(object ownerContext, out char promptChar)
		{
			if (column.UseEditorMaskSettings && base.GetPromptChar(ownerContext, out promptChar))
				return true;

			promptChar = Column.PromptChar;

			return true;
		}

		/// <summary>
		/// Auto edit is on only for the Append auto-complete mode.
		/// </summary>
		public override bool GetAutoEdit(object ownerCotext)
		{
			if (Column.AutoCompleteModeResolved != AutoCompleteMode.Append)
				return false;

			return true;
		}

		public override AutoCompleteMode GetAutoCompleteMode(object ownerContext)
		{
			return Column.AutoCompleteModeResolved;
		}

		public override Infragistics.Win.AutoSuggestFilterMode GetAutoSuggestFilterMode ( object ownerContext )
		{
			return this.Column.AutoSuggestFilterModeResolved;
		}
		#endregion Editor Text Members

		#region Autosize Editing Support Methodsd

		/// <summary>
		/// Auto-sizing needs the column opted in with True, a layout, and a last auto-size event
		/// that was not cancelled; otherwise both sizes are empty.
		/// </summary>
		public override bool GetAutoSizeEditInfo(object ownerContext, out bool autoSizeEdit, out Size startSize, out Size maxSize)
		{
			if (DefaultableBoolean.True != column.AutoSizeEdit ||
				column.Layout == null ||
				column.Layout.LastAutoSizeEditEventArgs == null ||
				column.Layout.LastAutoSizeEditEventArgs.Cancel)
			{
				autoSizeEdit = false;
				startSize = Size.Empty;
				maxSize = Size.Empty;
			}
			else
			{
				autoSizeEdit = true;
				startSize = new Size(column.Layout.LastAutoSizeEditEventArgs.StartWidth, column.Layout.LastAutoSizeEditEventArgs.StartHeight);
				maxSize = new Size(column.Layout.LastAutoSizeEditEventArgs.MaxWidth, column.Layout.LastAutoSizeEditEventArgs.MaxHeight);
			}

			return true;
		}

		/// <summary>
		/// This method may be called by embeddable editors to obtain data specific to them and which may not be exposed
		/// by the OwnerBase in a generic way
		/// </summary>
		/// <param name="ownerContext">Context for which additional information is being requested</param>
		/// <param name="info">Known types: AutoSizeEditInfoParameters</param>
		/// <returns>True if any information was retrieved</returns>
		public override bool GetExtendedInfo(object ownerContext, ref object info)
		{
			// The parameter object is filled and assigned back through info, so callers read the
			// result from the ref argument.
			if (info is AutoSizeEditInfoParameters)
			{
				AutoSizeEditInfoParameters asInfo = (AutoSizeEditInfoParameters)info;

				if (DefaultableBoolean.True != this.column.AutoSizeEdit ||
					this.column.Layout == null ||
					this.column.Layout.LastAutoSizeEditEventArgs == null ||
					this.column.Layout.LastAutoSizeEditEventArgs.Cancel)
				{
					asInfo.autoSize = false;
					asInfo.startSize = Size.Empty;
					asInfo.maxSize = Size.Empty;

					// In the disabled branch the extra padding line stays on and -1 is passed as
					// the height padding.
					asInfo.addExtraLineForPadding = true;
					asInfo.multiLineTextboxHeightPadding = -1;
				}
				else
				{
					CancelableAutoSizeEditEventArgs args = this.column.Layout.LastAutoSizeEditEventArgs;

					asInfo.autoSize = true;
					asInfo.startSize = new Size(args.StartWidth, args.StartHeight);
					asInfo.maxSize = new Size(args.MaxWidth, args.MaxHeight);

					// Only an explicit False turns off the extra line; Default and True keep it.
					if ( args.AddExtraLineForPadding == DefaultableBoolean.False )
						asInfo.addExtraLineForPadding = false;
					else
						asInfo.addExtraLineForPadding = true;

					asInfo.multiLineTextboxHeightPadding = args.MultiLineTextboxHeightPadding;
				}
				
				info = asInfo;
			}
			else
				return base.GetExtendedInfo(ownerContext, ref info);

			return true;
		}
		#endregion Autosize Editing Support Methodsd
		#region IsMultiLine

		public override bool IsMultiLine( object ownerContext )
		{
			return this.column.IsCellMultiLine;
		}
		#endregion IsMultiLine
		#region OnEditorDoubleClick

		/// <summary>
		/// Called by the Infragistics.Win.EmbeddableEditorBase when the user double-clicks on the cell.
		/// This method will be called for the double-click sequence of events for the Editors for the following contexts:
		///		Cells, Headers, HeaderFilterDropdown, CombobBand.
		/// Override this method to handle how editors react when a double-click occurs.
		/// </summary>
		/// <param name="embeddableElem">The EmbeddableUIElementBase calling the Editor</param>
		/// <param name="e">
		/// Passes context-specific information about the action, including the following: 
		///		Context to which the action corresponds (i.e. a CellUIElementBase, HeaderUIElementBase, etc.),
		///		Context-specific info about the sub-element within the context that the mouse clicked on,
		///		And, for Cells and Headers, whether the Editor is in its Button.
		///	Note: there may not always be context-specific information. If not, e will be null.
		///	</param>
		/// <remarks>
		/// <para class="body"><b>Note: For Cells and Headers,</b> if you need to override the default behavior implemented for the down-arrow button, 
		/// call the base implementation for all double-click sequence events that occur in the editor (i.e. if <c>e.IsButton</c> 
		/// returns False), and handle (override) all the other events. See the example code.</para>
		/// <para class="body"><b>Note: AutoPosting</b> a cell takes priority over entering edit mode from a double click. Once a cell is clicked, it's AutoPosted, and subsequent double clicking will no longer enter edit mode.</para>
		/// </remarks>
		public override void OnEditorDoubleClick(EmbeddableUIElementBase embeddableElem, EmbeddableClickEventArgs e)
		{
			// Events fire only for clicks outside the drop-down button, or on a check box, whose
			// whole area counts as a click.
			if (e != null)
			{
				if (e.IsButton == false || embeddableElem is EmbeddableCheckUIElement)
				{
					UltraGrid grid = this.Grid as UltraGrid;

					if (grid != null
						&& embeddableElem.OwnerContext is CellUIElementBase)
					{
						CellUIElementBase cellUIElement = embeddableElem.OwnerContext as CellUIElementBase;

						if (cellUIElement.Cell != null)
						{
							// fire the DoubleClickCell event
							grid.FireEvent(GridEventIds.DoubleClickCell, new DoubleClickCellEventArgs(cellUIElement.Cell));
						}

						if (cellUIElement.Row != null)
						{
							// The row event fires after the cell event, and the edit template is
							// shown only if the band's template UI type includes the double-click
							// flag.
							grid.FireEvent(GridEventIds.DoubleClickRow, new DoubleClickRowEventArgs(cellUIElement.Row, RowArea.Cell));

							RowEditTemplateUIType uiType = cellUIElement.Row.Band.RowEditTemplateUITypeResolved;
							if ((uiType & RowEditTemplateUIType.OnDoubleClickRow) != 0)
								cellUIElement.Row.ShowEditTemplate(true, TemplateDisplaySource.OnRowDoubleClick);
						}
					}
				}
			}

			// Base handling always runs, whether or not grid events fired.
			base.OnEditorDoubleClick(embeddableElem, e);
		}

		#endregion OnEditorDoubleClick

		#region GetButtonStyle

		/// <summary>
		/// This method may be called by embeddable editors to get the context specific or OwnerBase supplied button style.
		/// </summary>
		/// <param name="ownerContext">Context for which the button style is being requested</param>
		/// <param name="buttonStyle">The button style for this context</param>
		/// <returns>True if the button style was able to be resolved</returns>
		/// <remarks>This method is intended for internal infragistics use only</remarks>
		public override bool GetButtonStyle(object ownerContext, out UIElementButtonStyle buttonStyle)
		{
			// A layout-level button style other than Default wins over the editor's own style.
			UIElementButtonStyle uiButtonStyle = this.Band.GetButtonStyleResolved(StyleUtils.GetControlAreaRole(this.Band.Layout), StyleUtils.CachedProperty.ButtonStyleLayout, false);
			if (uiButtonStyle != UIElementButtonStyle.Default)
			{
				buttonStyle = uiButtonStyle;
				return true;
			}
			return base.GetButtonStyle(ownerContext, out buttonStyle);
		}

		#endregion //GetButtonStyle

		#region OnEditorClick

		/// <summary>
		/// Called by the Infragistics.Win.EmbeddableEditorBase when the user clicks on the cell.
		/// This method will be called for the click sequence of events for the Editors for the following contexts:
		///		Cells, Headers, HeaderFilterDropdown, CombobBand.
		/// Override this method to handle how editors react when a click occurs.
		/// </summary>
		/// <param name="embeddableElem">The EmbeddableUIElementBase calling the Editor</param>
		/// <param name="e">
		/// Passes context-specific information about the action, including the following: 
		///		Context to which the action corresponds (i.e. a CellUIElementBase, HeaderUIElementBase, etc.),
		///		Context-specific info about the sub-element within the context that the mouse clicked on,
		///		And, for Cells and Headers, whether the Editor is in its Button.
		///	Note: there may not always be context-specific information. If not, e will be null.
		///	</param>
		/// <returns>
		///	<para>For Cells and Headers, this should return true.</para>
		///	<para>For other contexts, return the inherited method.</para>
		///	</returns>
		/// <remarks>
		/// <para class="body"><b>Note: For Cells and Headers,</b> if you need to override the default behavior while the down-arrow button is being clicked,
		/// call and return the base implementation for all click sequence events that occur in the editor (i.e. if <c>e.IsButton</c> 
		/// returns False), and handle (override) all the events when the down-arrow button is clicked NOT having to return true.</para>
		/// <para class="body"><b>Note: AutoPosting</b> a cell takes priority over entering edit mode from a double click. Once a cell is clicked, it's AutoPosted, and subsequent double clicking will no longer enter edit mode.</para>
		/// </remarks>
		public override bool OnEditorClick(EmbeddableUIElementBase embeddableElem, EmbeddableClickEventArgs e)
		{
			if (e != null)
			{
				if (e.IsButton == false || embeddableElem is EmbeddableCheckUIElement)
				{
					UltraGrid grid = this.Grid as UltraGrid;

					if (grid != null
						&& embeddableElem.OwnerContext is CellUIElementBase)
					{
						CellUIElementBase cellUIElement = embeddableElem.OwnerContext as CellUIElementBase;

						if (cellUIElement.Cell != null)
						{
							// fire the ClickCell event
							if (grid.hasFiredCellClick == false)
							{
								grid.hasFiredCellClick = true;
								grid.FireEvent(GridEventIds.ClickCell, new ClickCellEventArgs(cellUIElement.Cell));
							}

							// Returns true for any cell click, even when ClickCell was suppressed,
							// so the base click handling is skipped.
							return true;
						}
					}
				}
				
			}

			return base.OnEditorClick(embeddableElem, e);
		}

		#endregion OnEditorClick

		#endregion
	}
}
