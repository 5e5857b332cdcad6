using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Data.SqlTypes;
using System.Drawing.Design;
using System.Windows.Forms;

using Infragistics.Win;
using Infragistics.Shared;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinGrid;

namespace Infragistics.Win.UltraWinGrid
{
    /// <summary>
    /// An <see cref="UltraGridCell"/> representing values in a <see cref="UltraGridColumn"/> on a <see cref="UltraGridFilterRow"/>.
    /// </summary>
    /// <remarks>
    /// <para class="body">Instances of the <b>UltraGridFilterCell</b> class are normally accessed via the <see cref="UltraGridFilterRow"/> obtained using the <see cref="UltraGrid.DisplayLayout"/><b>.</b><see cref="UltraGridLayout.Bands">Bands</see><b>[</b>i<b>].</b><see cref="UltraGridBand.Rows"/><b>.FilterRow</b> property. Once a <see cref="UltraGridFilterRow"/> is obtained, the <see cref="UltraGridRow.GetCellValue(UltraGridColumn)">GetCellValue</see> method and the <see cref="UltraGridRow.GetCellUIElement(UltraGridColumn)">GetCellUIElement</see> method can be used to obtain the <b>UltraGridFilterCells</b>.</para>
    /// </remarks>
    /// <seealso cref="UltraGridFilterRow"/>
    /// <seealso cref="UltraGridRow"/>
    /// <seealso cref="UltraGridBase"/>
    public class UltraGridFilterCell : UltraGridCell
    {
        private EmbeddableEditorBase lastHookedOperatorEditor;
        private ColumnFilter initialCellValue;
        private System.Windows.Forms.Timer filterCellChangeTimer;

        /// <summary>
        /// Initializes an instance of the <see cref="UltraGridFilterCell"/>.
        /// </summary>
        /// <param name="cells">Parent <see cref="CellsCollection"/></param>
        /// <param name="column">Associated <see cref="UltraGridColumn"/></param>
        internal UltraGridFilterCell(CellsCollection cells, UltraGridColumn column) : base(cells, column) { }

        /// <summary>
        /// Returns the associated filter row.
        /// </summary>
        internal UltraGridFilterRow FilterRow
        {
            get { return (UltraGridFilterRow)this.Row; }
        }

        /// <summary>
        /// Returns the associated column filter.
        /// </summary>
        internal ColumnFilter ColumnFilter
        {
            get { return this.FilterRow.GetColumnFilter(this.Column); }
        }

        /// <summary>
        /// Applies all filters in this filter cell.
        /// </summary>
        public void ApplyFilters()
        {
            this.FilterRow.ApplyFilters(Column, true);
        }

        /// <summary>
        /// Returns or sets the cell's value.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override object Value
        {
            get { return this.Row.GetCellValue(this.Column); }
            set { this.Row.SetCellValue(this.Column, value); }
        }

        /// <summary>
        /// Returns or sets a value that controls whether or not the cell (or any cell corresponding to the associated <see cref="UltraGridColumn"/> in the case of a <see cref="UltraGridFilterRow"/>, <see cref="UltraGridGroupByRow"/>, or <see cref="UltraGridTemplateAddRow"/>) is hidden even if it is not filtered out.
        /// </summary>
        /// <value>If False, the cell is not hidden and will be displayed (Default Value). If True, the cell is hidden and will not be displayed regardless of whether or not it is filtered out.</value>
        /// <remarks>
        /// <para class="body">This property can be set to True to indicate that a cell should be initially hidden, but later displayed by setting this property back to False. The visibility of individual cells is also controlled by whether or not a row has been filtered out, based on the criteria in the band's ColumnFiltersCollection. This visibility is independent of this property.</para>
        /// <para class="body">Setting this property to True will remove the cell from the Cells collection of the specified row. If you want to prevent the user from interacting with a cell, as well as hide it initially, you can set the Hidden property to True (preventing the cell from displaying by removing it from the Cells collection), and the <see cref="Activation"/> property to NoEdit, so that if you later remove the Hidden restriction, the cell will still be non-editable.</para>
        /// </remarks>
        public override bool Hidden
        {
            get
            {
                // A column with filter operand style None hides this cell whatever the base Hidden
                // setting is.
                if (FilterOperandStyle.None == this.Column.FilterOperandStyleResolved)
                    return true;
                return base.Hidden;
            }
            set { base.Hidden = value; }
        }

        /// <summary>
        /// Returns a value which determines the resolved activation setting.
        /// </summary>
        /// <remarks>If <see cref="Column"/>.<see cref="UltraGridColumn.FilterOperandStyle"/> is <see cref="FilterOperandStyle.Disabled"/> then returns <see cref="Activation.Disabled"/>. Otherwise defers to the base class implementation.</remarks>
        internal override Infragistics.Win.UltraWinGrid.Activation ActivationResolvedInternal
        {
            get
            {
                // Unlike Hidden above, this checks the unresolved FilterOperandStyle.
                if (FilterOperandStyle.Disabled == this.Column.FilterOperandStyle)
                    return Activation.Disabled;
                else
                    return base.ActivationResolvedInternal;
            }
        }

        internal override bool CanBeModified
        {
            get
            {
                if (this.ActivationResolvedInternal != Activation.AllowEdit)
                    return false;
                return true;
            }
        }

        /// <summary>
        /// Provides the logic for determining whether to allow nulls.
        /// </summary>
        internal override Nullable NullableResolved
        {
            // Nothing is returned here, whatever the column's own nullable setting is.
            get { return Nullable.Nothing; }
        }

        /// <summary>
        /// Helper function which is called from the ValueChanged event handlers.
        /// </summary>
        internal override void CellChangeHelper(object sender, System.EventArgs ev)
        {
            if (this.IsInEditMode)
            {
                // Set the operator from the FilterOperatorEditor first so that the code below
                // uses the current operator value rather than the old one.
                //
                EmbeddableEditorBase operatorEditor = this.Column.FilterOperatorEditor;
                // The operator must be stored before the base call so that the filter row sees the
                // new operator together with the new operand. The IsValid check keeps a half-typed
                // operator out.
                if ( operatorEditor.IsInEditMode && operatorEditor.IsValid )
                    this.FilterRow.SetOperatorValue( this.Column, operatorEditor.Value );

                base.CellChangeHelper(sender, ev);

                this.SetDataChanged(true);

                FilterEvaluationTrigger trigger = this.Column.FilterEvaluationTriggerResolved;

                // Only the synchronous trigger starts out pending. The filter row's ValueChanged
                // handling below may still turn this on or off.
                bool pendingFilterApplication = FilterEvaluationTrigger.OnCellValueChange == trigger;


                EmbeddableEditorBase activeEditor = this.EditorResolved;

                // If the value comes from combo's drop down, then don't commit the edit and
                // apply filter because it'll take focus off of combo.
                //
                if ( null != activeEditor && activeEditor.IsInEditMode && activeEditor.SupportsDropDown && activeEditor.IsDroppedDown )
                {
                    bool customItemSelected;
                    // A selection in an open drop-down is handled as an operand pick. Choosing the
                    // custom entry exits edit mode and shows the dialog, so nothing more may be
                    // committed or applied here.
                    this.OnOperandSelected( out customItemSelected );

                    if ( customItemSelected )
                        return;
                }

                pendingFilterApplication = this.FilterRow.FireFilterCellValueChangedHelper(
                    this.Column, pendingFilterApplication );

                if (pendingFilterApplication)
                {
                    bool success = true;

                    // The filters are applied only when the editor is still in edit mode and the
                    // commit succeeds, so a failed commit leaves the current filters in place.
                    if (null != activeEditor && activeEditor.IsInEditMode && this.CommitEditValue(ref success, false, true))
                        this.FilterRow.ApplyFilters(false);
                }
                else if (trigger == FilterEvaluationTrigger.OnCellValueChangeAsync)
                {
                    // The async trigger does not apply filters straight away; the timer does it
                    // after the typing pause.
                    this.StartOrRestartFilterCellChangeTimer();
                }
            }
        }

        /// <summary>
        /// Called after cell entered edit mode, either in response to ExitEditMode
        /// or internally upon activation of the cell. This method is only called
        /// by PerformAction callbacks.
        /// </summary>
        internal override void OnAfterCellEnterEditMode()
        {
            base.OnAfterCellEnterEditMode();

            ColumnFilter columnFilter = this.FilterRow.GetColumnFilter(this.Column);
            // A copy of the filter is kept as it was on entering edit mode, so that a cancelled
            // edit can restore it in OnAfterCellExitEditMode. It stays null when the column has no
            // filter.
            this.initialCellValue = (null != columnFilter) ? (ColumnFilter)columnFilter.Clone() : null;

            // The path goes cell element, then FilterOperatorUIElement, then its embeddable
            // element. Any missing step gives null, and the operator editor is then not entered.
            UIElement operatorUIElement = this.GetUIElement(false);
            operatorUIElement = (operatorUIElement != null) ? operatorUIElement.GetDescendant(typeof(FilterOperatorUIElement)) : null;
            operatorUIElement = (operatorUIElement != null) ? CellUIElementBase.FindEmbeddableUIElement(operatorUIElement.ChildElements, false) : null;
            EmbeddableUIElementBase embeddableUIElement = operatorUIElement as EmbeddableUIElementBase;

            EmbeddableEditorBase operatorEditor = this.Column.FilterOperatorEditor;

            if (null != embeddableUIElement && null != operatorEditor && operatorEditor == embeddableUIElement.Editor
                && !embeddableUIElement.Disposed)
            {
                GridEmbeddableEditorOwnerInfoBase ownerInfo = this.Column.FilterOperatorEditorOwnerInfo;

                // This flag is set while the operator editor is entered on the cell's behalf, and
                // the finally block always clears it, even if EnterEditMode throws.
                ownerInfo.dontHandleOnBeforeEnterEditMode = true;

                try
                {
                    operatorEditor.EnterEditMode(embeddableUIElement);
                }
                finally
                {
                    // Hooking happens only if edit mode was actually entered, so the
                    // AfterExitEditMode handler that unhooks is always paired with a hook.
                    if (operatorEditor.IsInEditMode)
                        this.HookOperatorEditor(operatorEditor);

                    ownerInfo.dontHandleOnBeforeEnterEditMode = false;
                }
            }
        }

        /// <summary>
        /// Called after cell exitted edit mode, either in response to EndEdit, CancelUpdate
        /// ExitEditMode or internally to cancel editing or move edit mode to another cell.
        /// </summary>
        /// <remarks>
        /// <para class="note"><b>Note:</b> SetDataChanged will be called by the Row to reset the data changed flag so cell derived class don't need to worry about it.</para>
        /// <para class="body">Base class implementation of this method must be called by the derived cells and columns so that editors are released properly and proper cleanup is performed related to edit mode.</para>
        /// </remarks>
        internal override void OnAfterCellExitEditMode()
        {
            base.OnAfterCellExitEditMode();

            // Exit edit mode on operator editor
            //
            EmbeddableEditorBase embeddedOperatorEditor = this.Column.FilterOperatorEditor;
            if ( null != embeddedOperatorEditor && embeddedOperatorEditor.IsInEditMode )
                embeddedOperatorEditor.ExitEditMode( true, true );

            ColumnFilter columnFilter = this.FilterRow.GetColumnFilter(this.Column);
            if (null != this.initialCellValue)
            {
                // The snapshot is restored only when the edit is being cancelled. A committed edit
                // just drops the snapshot.
                if (this.Layout.CancellingEditOperationFlag && null != columnFilter)
                    columnFilter.InitializeFrom(this.initialCellValue);
                this.initialCellValue = null;
            }

            if (null != columnFilter)
            {
                FilterEvaluationTrigger trigger = this.Column.FilterEvaluationTriggerResolved;

                // Edit-mode info is cleared only for the synchronous trigger. The other triggers
                // may still need it to apply the filters after the cell is left.
                if (trigger == FilterEvaluationTrigger.OnCellValueChange)
					columnFilter.ClearEditModeInfo();
            }

            UltraGridBase grid = this.Layout.Grid;

            // The shared filter drop-down items are built per edit session, so they are cleared
            // when the session ends.
            if (grid.HasFilterDropDown)
                grid.FilterDropDown.ValueListItems.Clear();
        }

        /// <summary>
        /// Called before cell is exitted edit mode, either in response to EndEdit, CancelUpdate
        /// ExitEditMode or internally to cancel editing or move edit mode to another cell.
        /// </summary>
        internal override void OnBeforeCellExitEditMode()
        {
            base.OnBeforeCellExitEditMode();

            // A pending delayed filter is flushed before the cell leaves edit mode. Without this,
            // the typed operand would be dropped, or the timer would fire after the editor is
            // gone.
            if (null != this.filterCellChangeTimer && this.filterCellChangeTimer.Enabled)
                this.StopFilterCellChangeTimer(true, true);
        }

        #region HookOperatorEditor
        /// <summary>
        /// The editor is stored so that UnhookOperatorEditor removes exactly these handlers. It is
        /// unhooked again when its edit mode ends.
        /// </summary>
        internal void HookOperatorEditor(EmbeddableEditorBase editor)
        {
            this.lastHookedOperatorEditor = editor;
            this.lastHookedOperatorEditor.AfterExitEditMode += new EventHandler(this.OnOperatorEditorAfterExitEditMode);
            this.lastHookedOperatorEditor.ValueChanged += new EventHandler(this.CellChangeHelper);
            this.lastHookedOperatorEditor.AfterCloseUp += new EventHandler(this.OnOperatorDropDownCloseUp);

            EmbeddableEditorButtonBase operatorEditorButton = editor as EmbeddableEditorButtonBase;
            if (operatorEditorButton != null)
                operatorEditorButton.EditorButtonClick += new EditorButtonEventHandler(this.OnOperatorEditorButtonClicked);
        }

        internal void UnhookOperatorEditor()
        {
            if (this.lastHookedOperatorEditor != null)
            {
                // A new delegate built from the same target and method still removes the one added
                // earlier, because delegates compare by target and method.
                this.lastHookedOperatorEditor.AfterExitEditMode -= new EventHandler(this.OnOperatorEditorAfterExitEditMode);
                this.lastHookedOperatorEditor.ValueChanged -= new EventHandler(this.CellChangeHelper);
                this.lastHookedOperatorEditor.AfterCloseUp -= new EventHandler(this.OnOperatorDropDownCloseUp);

                EmbeddableEditorButtonBase operatorEditorButton = this.lastHookedOperatorEditor as EmbeddableEditorButtonBase;
                if (operatorEditorButton != null)
                    operatorEditorButton.EditorButtonClick -= new EditorButtonEventHandler(this.OnOperatorEditorButtonClicked);

                this.lastHookedOperatorEditor = null;
            }
        }
        #endregion HookOperatorEditor

        private void OnOperatorEditorButtonClicked(object sender, EditorButtonEventArgs e)
        {
            if (null != this.lastHookedOperatorEditor && this.IsInEditMode && this.lastHookedOperatorEditor.IsInEditMode &&
                 this.lastHookedOperatorEditor.SupportsDropDown)
            {
                this.lastHookedOperatorEditor.DropDown();
            }
        }

        private void OnOperatorEditorAfterExitEditMode(object sender, System.EventArgs e)
        {
            this.UnhookOperatorEditor();
        }

        private void OnOperatorDropDownCloseUp(object sender, EventArgs e)
        {
            EmbeddableEditorBase  activeEditor = this.EditorResolved;

            if ( null != activeEditor && this.IsInEditMode && activeEditor.IsInEditMode )
			{
				// Focus goes back to the operand editor only when the grid already holds focus, so
				// closing the drop-down never steals focus from another control.
				if (this.Layout.Grid.ContainsFocus)
                activeEditor.Focus();
        }
        }

        internal void OnOperandSelectionChanged(object sender, EventArgs e)
        {
            bool customItemSelected;
            this.OnOperandSelected( out customItemSelected );
        }

        private void OnOperandSelected( out bool customItemSelected )
        {
            customItemSelected = false;

            EmbeddableEditorBase  activeEditor = this.EditorResolved;
            if ( null == activeEditor || !activeEditor.IsInEditMode )
                return;

            // Check whether the selected item is the Custom... item.
            //
            if ( GridUtils.IsSameString( UltraGridBand.FilterCustomText, activeEditor.CurrentEditText ) 
                && activeEditor.SupportsDropDown )
            {
                // If custom item is selected, then show the custom filter dialog.
                //
                if ( activeEditor.IsDroppedDown )
                {
                    customItemSelected = true;

                    // Cancel the current edit.
                    //
                    this.initialCellValue = null;
                    // If the exit is refused, for example because it was cancelled, the dialog is
                    // not shown.
                    this.ExitEditMode( true, false );

                    // If still in edit mode, then bail.
                    //
                    if ( this.IsInEditMode )
						return;

					ColumnFilter columnFilter = this.FilterRow.GetColumnFilter( this.Column );

					if ( null != columnFilter )
					{
						// The dialog edits a copy. The live filter changes only through
						// ApplyNewFiltersHelper, and only after OK.
						columnFilter = (ColumnFilter)columnFilter.Clone( );

						bool dlgOk = this.ColumnHeader.RowFilterDropDownOwner.ShowCustomFilterDialogHelper(
							columnFilter, this.Row.ParentCollection );

						if ( dlgOk )
						{
							// Rows are scoped to this collection for the root collection or for
							// sibling-only filtering. Otherwise null is passed.
							RowsCollection parentCollection = this.FilterRow.ParentCollection.IsRootRowsCollection
								|| RowFilterMode.SiblingRowsOnly == this.Band.RowFilterModeResolved
								? this.FilterRow.ParentCollection : null;

							bool applyChanges = 
								UltraGridFilterRow.ApplyNewFiltersHelper( this.ColumnFilter, columnFilter, this.FilterRow, parentCollection );
							if ( applyChanges )
								this.ColumnFilter.ClearEditModeInfo();
						}
					}
				}
                // Otherwise move the selection from the Custom... item to the next item.
                //
                else
                {
                    ValueList vl = this.ValueListResolved as ValueList;

                    if ( null != vl )
                    {
                        ValueListItem selectedVLItem = vl.SelectedItem as ValueListItem;

                        if ( null != selectedVLItem && GridUtils.IsSameString( UltraGridBand.FilterCustomText, selectedVLItem.DisplayText ) )
                        {
                            // While the list is closed, the custom entry is skipped by moving to
                            // the next item. If it was the last item, nothing stays selected.
                            int newSelectedIndex = vl.SelectedIndex + 1;

                            if ( newSelectedIndex < vl.ValueListItems.Count )
                                vl.SelectedIndex = newSelectedIndex;
                            else
                                vl.SelectedIndex = -1;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Helper function which is called in response to EnteredEditMode and OnActiveChanged notifications.
        /// </summary>
        internal override void OnActiveStateChanged( bool activated )
        {
            base.OnActiveStateChanged( activated );

            if ( !activated )
            {
                if ( !this.Disposed )
                {
                    FilterEvaluationTrigger trigger = this.Column.FilterEvaluationTriggerResolved;

                    // Leaving the cell applies the filters for both the leave-cell triggers. A
                    // disposed cell is skipped, since its column and row may no longer be usable.
                    if ( FilterEvaluationTrigger.OnLeaveCell == trigger ||
                        FilterEvaluationTrigger.OnEnterKeyOrLeaveCell == trigger )
                    {
                        this.ApplyFilters();
                    }
                }
            }
        }


		/// <summary>
		/// Returns or sets the operator for the associated column filter.
		/// </summary>
        public FilterComparisionOperator FilterOperator
        {
            get
            {
                object oper = this.FilterRow.GetOperatorValue(this.Column);
                // Any stored operator value that is not a FilterComparisionOperator, null
                // included, is reported as Custom.
                return oper is FilterComparisionOperator ? (FilterComparisionOperator)oper : FilterComparisionOperator.Custom;
            }
            set { this.FilterRow.SetOperatorValue(this.Column, value); }
        }

        /// <summary>
        /// Resets the filter operator back to its default value based on the <see cref="UltraGridColumn.FilterOperatorDefaultValue"/> property.
        /// </summary>
        public void ResetFilterOperatorToDefaultValue()
        {
            FilterComparisionOperator oper = this.Layout.GetAssociatedFilterComparisionOperator(this.Column.FilterOperatorDefaultValueResolved);
            this.FilterOperator = oper;
        }

        /// <summary>
        /// Called from Dispose. Allows derived classes to perform additional cleanup.
        /// </summary>
        protected override void OnDispose()
        {
            base.OnDispose();

            // Neither commit nor apply is requested here: the cell is being torn down, so the
            // timer is only stopped, and then disposed below.
            this.StopFilterCellChangeTimer(false, false);

            if (null != this.filterCellChangeTimer)
                this.filterCellChangeTimer.Dispose();
        }

        private void StopFilterCellChangeTimer(bool commitEditValue, bool applyFilters)
        {
            // Stop comes first so a tick that is already queued cannot apply the filters a second
            // time while the value is being committed below.
            if (null != this.filterCellChangeTimer)
                this.filterCellChangeTimer.Stop();

            EmbeddableEditorBase activeEditor = this.EditorResolved;

            if (commitEditValue && null != activeEditor && activeEditor.IsInEditMode)
            {
                bool success = true;
                // When the commit fails, applyFilters is forced to false so the filters never run
                // against an edit value that was not committed.
                if (!this.CommitEditValue(ref success, false, true))
                    applyFilters = false;
            }

            // if nothing was commited, don't apply filters.
            //
            if (applyFilters)
                this.FilterRow.ApplyFilters(false);
        }

        private void StartOrRestartFilterCellChangeTimer()
        {
            if (null == this.filterCellChangeTimer)
            {
                this.filterCellChangeTimer = Utilities.CreateTimer();
                // This is the typing pause used by the OnCellValueChangeAsync trigger: each change
                // pushes the filter application another 500 ms out.
                this.filterCellChangeTimer.Interval = 500; // 500 ms
                this.filterCellChangeTimer.Tick += new EventHandler(this.FilterCellChangeTimer_Tick);
            }

            // Stopping and then starting the WinForms timer resets its countdown, so the filter
            // applies only after 500 ms with no further value changes, however many keystrokes
            // came before.
            this.filterCellChangeTimer.Stop();
            this.filterCellChangeTimer.Start();
        }

        private void FilterCellChangeTimer_Tick(object sender, System.EventArgs e)
        {
            this.StopFilterCellChangeTimer(true, true);
        }
    }
}
