/*
 * A modal form lets a user add, remove and edit the columns supplied by an
 * IColumnUITypeEditorInfo. It has a multi-select list on the left and a property grid on the
 * right. The constructor fills the list with every non-null, non-chaptered column and then opens a
 * designer transaction. Each change of the list selection pushes the selected columns into the
 * property grid and recomputes whether Remove is allowed. OK commits the transaction and Cancel
 * rolls it back, and both restore the designer change-notification flag saved at the start, so
 * BeginTransaction must run before either of them.
 */
using System;
using System.Collections;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing.Design;
using System.Drawing.Printing;
using Infragistics.Win;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Shared.Serialization;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinGrid
{
	// This dialog is being used to allow users to edit the Columns
	// of a band. Chaptered Columns are not listed.
	//
	internal class ColumnEditorDialog : System.Windows.Forms.Form
	{
		//Fields
		private System.ComponentModel.IContainer components;
		/// <summary>
		/// Source of the columns, their list-box wrappers and the component being edited; every
		/// column operation in the dialog goes through it.
		/// </summary>
		private IColumnUITypeEditorInfo	columnUITypeEditorInfo;

		//Controls
		private System.Windows.Forms.Button RemoveButton;
		private System.Windows.Forms.Label PropertyLabel;
		private Infragistics.Shared.UltraPropPagePropertyGrid ColumnPropertyGrid;
		private System.Windows.Forms.Button AddButton;
		private UltraGridColumnListBox ColumnListBox;
		private System.Windows.Forms.Label ColumnLabel;
		private System.Windows.Forms.Button OkButton;
		private System.Windows.Forms.Button CloseButton;
		private System.Windows.Forms.ContextMenuStrip			PropertyGridContextMenu;
		private System.Windows.Forms.ToolStripMenuItem			menuItemShowToolBar;
		private System.Windows.Forms.ToolStripMenuItem			menuItemShowDescription;
		private System.Windows.Forms.ToolStripMenuItem			menuItemReset;
		private System.Windows.Forms.ToolStripSeparator			menuItemSeparator;

		private Shared.SubObjectPropChangeEventHandler subObjectPropChangeEventHandler;
		private System.ComponentModel.Design.DesignerTransaction transaction;
		private System.ComponentModel.Design.IComponentChangeService componentService;
		private System.ComponentModel.Design.IDesignerHost designerHostService;

		/// <summary>
		/// Value of DesignerChangeNotificationsDisabled before BeginTransaction forced it to true;
		/// commit and cancel clear the flag only when this is false, so a caller that had already
		/// set it keeps it set.
		/// </summary>
		private bool  wasDesignerChangeNotificationsDisabled;


		//Constructor
		internal ColumnEditorDialog(IColumnUITypeEditorInfo columnUITypeEditorInfo)
		{
			// Created before InitializeComponent because that method sets the layout and event
			// handlers of ColumnListBox but does not construct it.
			ColumnListBox = new UltraGridColumnListBox(columnUITypeEditorInfo);
			InitializeComponent();

			// initialize the localized strings
			this.OkButton.Text = Infragistics.Shared.SR.GetString("LDR_ColumnEditorDialog_OK");
			this.menuItemReset.Text = Infragistics.Shared.SR.GetString("LDR_ColumnEditorDialog_Reset");
			this.menuItemShowToolBar.Text = Infragistics.Shared.SR.GetString("LDR_ColumnEditorDialog_ShowToolBar");
			this.menuItemShowDescription.Text = Infragistics.Shared.SR.GetString("LDR_ColumnEditorDialog_ShowDescription");
			this.RemoveButton.Text = Infragistics.Shared.SR.GetString("LDR_ColumnEditorDialog_Remove");
			this.CloseButton.Text = Infragistics.Shared.SR.GetString("LDR_ColumnEditorDialog_Cancel");
			this.AddButton.Text = Infragistics.Shared.SR.GetString("LDR_ColumnEditorDialog_Add");
			this.PropertyLabel.Text = Infragistics.Shared.SR.GetString("LDR_ColumnEditorDialog_Properties");
			this.ColumnLabel.Text = Infragistics.Shared.SR.GetString("LDR_ColumnEditorDialog_Members");
			this.Text = Infragistics.Shared.SR.GetString("LDR_ColumnEditorDialog_Title");
			
			this.columnUITypeEditorInfo = columnUITypeEditorInfo;

			// Must follow the assignment above, since it reads the stored info.
			ColumnPropertyGrid.Initialize(this.columnUITypeEditorInfo.ComponentForPropertyGrid);

			// Null entries and chaptered columns are skipped, so the list holds wrappers only for
			// the remaining columns.
			foreach (object column in this.columnUITypeEditorInfo.GetColumns())
			{
				if (null == column)
					continue;
				if (this.columnUITypeEditorInfo.IsChaptered(column))
					continue;
				object columnWrapperForListBox = this.columnUITypeEditorInfo.GetColumnWrapperForListBox(column);
				ColumnListBox.Add(columnWrapperForListBox);
			}


			ColumnPropertyGrid.PropertyValueChanged += new System.Windows.Forms.PropertyValueChangedEventHandler( this.ColumnPropertyGrid_PropertyValueChanged );
			this.ControlBox = false;

			// Selecting the first item raises the selection events, which load that column into
			// the property grid and set the Remove button; an empty list leaves the grid empty and
			// Remove disabled as InitializeComponent set it.
			if (this.ColumnListBox.Items.Count > 0 )
				this.ColumnListBox.SelectedIndex = 0;

			// Opened last; either OK or Cancel must later end it.
			BeginTransaction();
		}

		// Clean up any resources being used
		//
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if( components != null )
					components.Dispose();
			}
			base.Dispose( disposing );
		}

		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.PropertyGridContextMenu = new System.Windows.Forms.ContextMenuStrip( this.components );
			this.menuItemReset = new System.Windows.Forms.ToolStripMenuItem( );
			this.menuItemSeparator = new System.Windows.Forms.ToolStripSeparator();
			this.menuItemShowToolBar = new System.Windows.Forms.ToolStripMenuItem( );
			this.menuItemShowDescription = new System.Windows.Forms.ToolStripMenuItem( );
			this.OkButton = new System.Windows.Forms.Button();
			this.RemoveButton = new System.Windows.Forms.Button();
			this.CloseButton = new System.Windows.Forms.Button();
			this.AddButton = new System.Windows.Forms.Button();
			this.PropertyLabel = new System.Windows.Forms.Label();
			this.ColumnLabel = new System.Windows.Forms.Label();
			this.ColumnPropertyGrid = new Infragistics.Shared.UltraPropPagePropertyGrid();
			this.PropertyGridContextMenu.SuspendLayout();
			this.SuspendLayout();
			//
			//PropertyGridContextMenu
			//
			this.PropertyGridContextMenu.Items.AddRange( new System.Windows.Forms.ToolStripItem[] {
            this.menuItemReset,
            this.menuItemSeparator,
            this.menuItemShowToolBar,
            this.menuItemShowDescription} );
			this.PropertyGridContextMenu.Name = "PropertyGridContextMenu";
			this.PropertyGridContextMenu.Size = new System.Drawing.Size( 167, 76 );
			this.PropertyGridContextMenu.Opened += new EventHandler( this.PropertyGridContextMenu_Popup );
			//
			//menuItemReset
			//
			this.menuItemReset.Enabled = false;
			this.menuItemReset.Name = "menuItemReset";
			this.menuItemReset.Size = new System.Drawing.Size( 166, 22 );
			this.menuItemReset.Text = "Reset";
			this.menuItemReset.Click += new System.EventHandler( this.menuItemReset_Click );
			//
			//menuItemSeparator
			//
			this.menuItemSeparator.Name = "menuItemSeparator";
			this.menuItemSeparator.Size = new System.Drawing.Size( 163, 6 );
			//
			//menuItemShowToolBar
			//
			this.menuItemShowToolBar.Checked = true;
			this.menuItemShowToolBar.CheckState = System.Windows.Forms.CheckState.Checked;
			this.menuItemShowToolBar.Name = "menuItemShowToolBar";
			this.menuItemShowToolBar.Size = new System.Drawing.Size( 166, 22 );
			this.menuItemShowToolBar.Text = "Show ToolBar";
			this.menuItemShowToolBar.Click += new System.EventHandler( this.menuItemShowToolBar_Click );
			//
			//menuItemShowDescription
			//
			this.menuItemShowDescription.Name = "menuItemShowDescription";
			this.menuItemShowDescription.Size = new System.Drawing.Size( 166, 22 );
			this.menuItemShowDescription.Text = "Show Description";
			this.menuItemShowDescription.Click += new System.EventHandler( this.menuItemShowDescription_Click );
			//
			//OkButton
			//
			this.OkButton.Anchor = ( (System.Windows.Forms.AnchorStyles)( (
				System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right) ) );
			this.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.OkButton.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.OkButton.Location = new System.Drawing.Point( 272, 261 );
			this.OkButton.Name = "OkButton";
			this.OkButton.Size = new System.Drawing.Size( 91, 29 );
			this.OkButton.TabIndex = 6;
			this.OkButton.Text = "OK";
			this.OkButton.Click += new System.EventHandler( this.OkButton_Click );
			//
			//RemoveButton
			//
			this.RemoveButton.Anchor = ( (System.Windows.Forms.AnchorStyles)( (
				System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) ) );
			this.RemoveButton.Enabled = false;
			this.RemoveButton.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.RemoveButton.Location = new System.Drawing.Point( 132, 212 );
			this.RemoveButton.Name = "RemoveButton";
			this.RemoveButton.Size = new System.Drawing.Size( 101, 29 );
			this.RemoveButton.TabIndex = 3;
			this.RemoveButton.Text = "&Remove";
			this.RemoveButton.Click += new System.EventHandler( this.RemoveButton_Click );
			//
			//CloseButton
			//
			this.CloseButton.Anchor = ( (System.Windows.Forms.AnchorStyles)( (
				System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right) ) );
			this.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.CloseButton.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.CloseButton.Location = new System.Drawing.Point( 372, 261 );
			this.CloseButton.Name = "CloseButton";
			this.CloseButton.Size = new System.Drawing.Size( 91, 29 );
			this.CloseButton.TabIndex = 7;
			this.CloseButton.Text = "Cancel";
			this.CloseButton.Click += new System.EventHandler( this.CloseButton_Click );
			//
			//AddButton
			//
			this.AddButton.Anchor = ( (System.Windows.Forms.AnchorStyles)( (
				System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) ) );
			this.AddButton.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.AddButton.Location = new System.Drawing.Point( 12, 212 );
			this.AddButton.Name = "AddButton";
			this.AddButton.Size = new System.Drawing.Size( 101, 29 );
			this.AddButton.TabIndex = 2;
			this.AddButton.Text = "&Add";
			this.AddButton.Click += new System.EventHandler( this.AddButton_Click );
			//
			//PropertyLabel
			//
			this.PropertyLabel.AutoSize = true;
			this.PropertyLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.PropertyLabel.Location = new System.Drawing.Point( 250, 4 );
			this.PropertyLabel.Name = "PropertyLabel";
			this.PropertyLabel.Size = new System.Drawing.Size( 63, 15 );
			this.PropertyLabel.TabIndex = 4;
			this.PropertyLabel.Text = "&Properties:";
			//
			//ColumnLabel
			//
			this.ColumnLabel.AutoSize = true;
			this.ColumnLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.ColumnLabel.Location = new System.Drawing.Point( 12, 4 );
			this.ColumnLabel.Name = "ColumnLabel";
			this.ColumnLabel.Size = new System.Drawing.Size( 60, 15 );
			this.ColumnLabel.TabIndex = 0;
			this.ColumnLabel.Text = "&Members:";
			//
			//ColumnPropertyGrid
			//
			this.ColumnPropertyGrid.Anchor = ( (System.Windows.Forms.AnchorStyles)( ( ( (
				System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
						| System.Windows.Forms.AnchorStyles.Left)
						| System.Windows.Forms.AnchorStyles.Right) ) );
			this.ColumnPropertyGrid.ContextMenuStrip = this.PropertyGridContextMenu;
			this.ColumnPropertyGrid.HelpVisible = false;
			this.ColumnPropertyGrid.LineColor = System.Drawing.SystemColors.ScrollBar;
			this.ColumnPropertyGrid.Location = new System.Drawing.Point( 250, 22 );
			this.ColumnPropertyGrid.Name = "ColumnPropertyGrid";
			this.ColumnPropertyGrid.PropertySort = System.Windows.Forms.PropertySort.Alphabetical;
			this.ColumnPropertyGrid.Size = new System.Drawing.Size( 213, 219 );
			this.ColumnPropertyGrid.TabIndex = 5;
			//
			//ColumnListBox
			//
			this.ColumnListBox.Anchor = ( (System.Windows.Forms.AnchorStyles)( ( (
				System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
						| System.Windows.Forms.AnchorStyles.Left) ) );
			this.ColumnListBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
			this.ColumnListBox.IntegralHeight = false;
			this.ColumnListBox.Location = new System.Drawing.Point( 12, 22 );
			this.ColumnListBox.Name = "ColumnListBox";
			this.ColumnListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
			this.ColumnListBox.Size = new System.Drawing.Size( 221, 185 );
			this.ColumnListBox.TabIndex = 1;
			this.ColumnListBox.SelectedIndexChanged += new System.EventHandler( this.ColumnListBox_SelectedIndexChanged );
			this.ColumnListBox.SelectedValueChanged += new System.EventHandler(this.ColumnListBox_SelectedValueChanged);
			//
			//ColumnEditorDialog
			//
			this.AutoScaleBaseSize = new System.Drawing.Size( 6, 16 );
			this.ClientSize = new System.Drawing.Size( 471, 301 );
			this.Controls.Add( this.RemoveButton );
			this.Controls.Add( this.PropertyLabel );
			this.Controls.Add( this.ColumnPropertyGrid );
			this.Controls.Add( this.AddButton );
			this.Controls.Add( this.ColumnListBox );
			this.Controls.Add( this.ColumnLabel );
			this.Controls.Add( this.OkButton );
			this.Controls.Add( this.CloseButton );
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size( 575, 404 );
			this.Name = "ColumnEditorDialog";
			this.ShowInTaskbar = false;
			this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Columns Collection Editor";
			this.Closing += new CancelEventHandler( this.ColumnEditorDialog_Closing );
			this.Paint += new PaintEventHandler( this.ColumnEditorDialog_Paint );
			this.PropertyGridContextMenu.ResumeLayout( false );
			this.ResumeLayout( false );
			this.PerformLayout();
		}

		/// <summary>
		/// Draws an etched separator 7 pixels below the property grid and inset 7 pixels from each
		/// side: a dark line with a light line one pixel beneath it.
		/// </summary>
		private void ColumnEditorDialog_Paint( object sender, PaintEventArgs e )
		{
			// With a 7-pixel inset on both sides, a width of 14 or less gives no line with
			// positive length, so nothing is drawn; for example, a width of 471 draws from x 7 to
			// x 464.
			if ( this.WindowState == FormWindowState.Minimized || this.ClientSize.Width <= 14 )
				return;

			const int ridgeDepth = 1;

			int y = this.ColumnPropertyGrid.Bounds.Bottom + 7;

			Point lLeftPoint = new Point(7, y);
			Point lRightPoint = new Point(this.ClientSize.Width - 7, y);

			e.Graphics.DrawLine(SystemPens.ControlDark, lLeftPoint, lRightPoint);
			lLeftPoint.Y += ridgeDepth;
			lRightPoint.Y += ridgeDepth;
			e.Graphics.DrawLine(SystemPens.ControlLightLight, lLeftPoint, lRightPoint);
		}

		//Events
		//
		private void RemoveButton_Click(object sender, System.EventArgs e)
		{
			// Takes the first selected item on each pass and removes its column from the
			// collection and its wrapper from the list; a bound column is not removed.
			// VerifyRemoveEnabledState enables Remove only when no selected item maps to a bound
			// column.
			while ( this.ColumnListBox.SelectedItems.Count > 0 )
			{
				object wrapper = this.ColumnListBox.SelectedItems[0];
				object column = this.columnUITypeEditorInfo.GetColumnFromWrapper(wrapper);
				bool columnIsBound = this.columnUITypeEditorInfo.IsBound(column);
				if ( ! columnIsBound )
				{
					this.columnUITypeEditorInfo.Remove(column);
					this.ColumnListBox.Remove(wrapper);
				}
			}
		}

		private void AddButton_Click(object sender, System.EventArgs e)
		{
			// The new column's wrapper becomes the only selected item, which loads it into the
			// property grid.
			object column = this.columnUITypeEditorInfo.Add();
			this.ColumnListBox.ClearSelected();
			object wrapper = this.columnUITypeEditorInfo.GetColumnWrapperForListBox(column);
			this.ColumnListBox.SelectedIndex = this.ColumnListBox.Add(wrapper);
		}

		private void OkButton_Click(object sender, System.EventArgs e)
		{
			CommitTransaction();
		}

		private void ColumnListBox_SelectedValueChanged(object sender, System.EventArgs e)
		{
			// Both selection events run the same two steps, so either event keeps Remove and the
			// property grid in step with the selection.
			VerifyRemoveEnabledState();
			UpdatePropertyGridCollection();
		}

		private void ColumnListBox_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			VerifyRemoveEnabledState();
			UpdatePropertyGridCollection();
		}

		private void UpdatePropertyGridCollection()
		{
			// Cleared first so that, when nothing is selected, the grid shows no column from the
			// earlier selection.
			ColumnPropertyGrid.SelectedObject = null;

			if ( ColumnListBox.SelectedItems.Count == 0 )
				return;

			// The property grid cannot take the selected items collection
			// directly, so we will have to iterate through the selected Items.
			//
			ArrayList list = new ArrayList( );
			foreach ( object selectedWrapper in ColumnListBox.SelectedItems )
			{
				object column = this.columnUITypeEditorInfo.GetColumnFromWrapper(selectedWrapper);
				list.Add( column );
			}

			// With several columns selected, the grid edits them together.
			ColumnPropertyGrid.SelectedObjects = list.ToArray( );
		}

		private void VerifyRemoveEnabledState()
		{
			// Remove starts enabled and is turned off when nothing is selected or when any
			// selected item maps to a bound column; null selected items are skipped.
			bool enableRemove = true;
			if ( ColumnListBox.SelectedItems.Count == 0 )
			{
				if ( ColumnListBox.SelectedItem == null )
					enableRemove = false;
				else
				{
					object wrapper = this.ColumnListBox.SelectedItem;
					if ( wrapper == null )
						enableRemove = false;
					else
					{
						object column = this.columnUITypeEditorInfo.GetColumnFromWrapper(wrapper);

						enableRemove = ! this.columnUITypeEditorInfo.IsBound(column);

					}	
				}
			}
			else
			{
				foreach (object selectedItem in ColumnListBox.SelectedItems)
				{
					object wrapper = selectedItem;
					if (wrapper == null)
						continue;

					object column = this.columnUITypeEditorInfo.GetColumnFromWrapper(wrapper);
					if (this.columnUITypeEditorInfo.IsBound(column))
					{
						enableRemove = false;
						break;
					}
				}
			}
			RemoveButton.Enabled = enableRemove;
		}

		private void CloseButton_Click(object sender, System.EventArgs e)
		{
			CancelTransaction();
		}

		private void ColumnEditorDialog_Closing(object sender, CancelEventArgs e)
		{
			// Detached on closing, so later value changes in the grid no longer refresh the list.
			ColumnPropertyGrid.PropertyValueChanged -= new System.Windows.Forms.PropertyValueChangedEventHandler( this.ColumnPropertyGrid_PropertyValueChanged );
		}

		private void ColumnPropertyGrid_PropertyValueChanged( object s, System.Windows.Forms.PropertyValueChangedEventArgs e )
		{
			// Some properties require extra refreshing.
			// We handle 'key' here since the property
			// grid will show the modified value, but
			// the listbox will not refresh.
			//
			String name = e.ChangedItem.PropertyDescriptor.Name;
			// Hidden gets the same list refresh as Key.
			if ( name == "Key" ||
			     name == "Hidden" )
			{
				ColumnListBox.Refresh( );
			}
		}

		private void menuItemShowToolBar_Click(object sender, System.EventArgs e)
		{
			// Flips the check mark and mirrors it onto the grid; the toolbar starts shown and the
			// description pane starts hidden, matching the initial check states.
			this.menuItemShowToolBar.Checked = ! this.menuItemShowToolBar.Checked;
			ColumnPropertyGrid.ToolbarVisible = this.menuItemShowToolBar.Checked;
		}

		private void menuItemShowDescription_Click(object sender, System.EventArgs e)
		{
			this.menuItemShowDescription.Checked = ! this.menuItemShowDescription.Checked;
			ColumnPropertyGrid.HelpVisible = this.menuItemShowDescription.Checked;
		}

		private void PropertyGridContextMenu_Popup( object sender, EventArgs e )
		{
			// Reset is recomputed each time the menu opens, from the current selection and the
			// selected grid item.
			menuItemReset.Enabled = CanResetSelectedItems( ColumnPropertyGrid );
		}
		
		/// <summary>
		/// Returns true only when objects are selected, a grid item is selected, and that item's
		/// property can be reset on every selected object.
		/// </summary>
		private static bool CanResetSelectedItems( PropertyGrid propGrid )
		{
			if ( propGrid == null )
				return false;

			if( propGrid.SelectedObjects == null || propGrid.SelectedObjects.Length == 0 ||
				propGrid.SelectedGridItem == null )
				return false;

			foreach ( object obj in propGrid.SelectedObjects )
			{
				// An InvalidCastException makes the answer false; any other exception for an
				// object is ignored, and the check moves on to the next object.
				try
				{
					GridItem gi = propGrid.SelectedGridItem;

					if ( !gi.PropertyDescriptor.CanResetValue( obj ) )
						return false;
				}
				catch ( InvalidCastException )
				{
					// This is known behavior and is just used to determine if it
					// can be "reset", so we simply return false
					return false;
				}
				catch ( System.Exception )
				{
				}
			}

			return true;
		}

		private void menuItemReset_Click(object sender, System.EventArgs e)
		{
			ColumnPropertyGrid.ResetSelectedProperty( );
		}


		private void BeginTransaction( )
		{
			// Looks up the change and host services from the component's site; with no site
			// neither service is found and no transaction is created, and with no component
			// nothing is done at all.
			System.ComponentModel.IComponent sourceComponent = columnUITypeEditorInfo.ComponentForPropertyGrid;
			if ( sourceComponent != null )
			{
				System.IServiceProvider sp = sourceComponent.Site;
				if ( sp != null )
				{
					componentService = sp.GetService( typeof( 
						System.ComponentModel.Design.IComponentChangeService ) ) as System.ComponentModel.Design.IComponentChangeService;
					designerHostService = sp.GetService( typeof( System.ComponentModel.Design.IDesignerHost ) ) as System.ComponentModel.Design.IDesignerHost;
				}

				if ( designerHostService != null )
					transaction = designerHostService.CreateTransaction( SR.GetString( "DesignerTransactionName" ) );

				if ( componentService != null )
				{
					// Raising changing and then changed with no member marks the whole component
					// as modified when editing starts.
					componentService.OnComponentChanging( sourceComponent, null );
					componentService.OnComponentChanged( sourceComponent, null, null, null );
				}

				this.wasDesignerChangeNotificationsDisabled = columnUITypeEditorInfo.DesignerChangeNotificationsDisabled;
				columnUITypeEditorInfo.DesignerChangeNotificationsDisabled = true;
			}
		}

		private void CommitTransaction( )
		{
			System.ComponentModel.IComponent sourceComponent = columnUITypeEditorInfo.ComponentForPropertyGrid;
			// Clears the flag only if it was not already set before the dialog opened.
			if ( ! this.wasDesignerChangeNotificationsDisabled && sourceComponent != null )
				columnUITypeEditorInfo.DesignerChangeNotificationsDisabled = false;

			if ( transaction != null )
				transaction.Commit( );

			// Nulled so that a later commit or cancel does nothing to the transaction.
			transaction = null;
		}

		private void CancelTransaction( )
		{
			try
			{
				System.ComponentModel.IComponent sourceComponent = columnUITypeEditorInfo.ComponentForPropertyGrid;
				if ( ! this.wasDesignerChangeNotificationsDisabled && sourceComponent != null )
					columnUITypeEditorInfo.DesignerChangeNotificationsDisabled = false;

				if ( transaction != null )
					transaction.Cancel( );
			}
			finally
			{
				// The finally clears the reference even when restoring the flag or Cancel throws.
				transaction = null;
			}
		}

	}
}
