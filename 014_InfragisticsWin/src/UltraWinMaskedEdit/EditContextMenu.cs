/*
 * Provides cut, copy, paste and select all items whose clicks call the matching ContextMenu_
 * methods on the EditorWithMask given to the constructor. Each time the menu opens, OnOpened
 * recomputes every item's enabled state from the editor's edit mode and the EditInfo of the
 * element being edited, and reloads the item texts from resources.
 */
using System;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinMaskedEdit
{
	/// <summary>
	/// Context menu for the masked edit control.
	/// </summary>
	internal class EditContextMenu : ContextMenuStrip
	{
		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="maskedEdit"></param>
		internal EditContextMenu(EditorWithMask maskedEdit)
		{
			// Stored once; every click handler and OnOpened go through it.
			this.maskedEdit = maskedEdit;

			this.Items.Add( this.cutMenuItem = new ToolStripMenuItem( SR.GetString( "EditContextMenuCut" ), null, new EventHandler( this.CutEventHandler ) ) );
			this.Items.Add( this.copyMenuItem = new ToolStripMenuItem( SR.GetString( "EditContextMenuCopy" ), null, new EventHandler( this.CopyEventHandler ) ) );
			this.Items.Add( this.pasteMenuItem = new ToolStripMenuItem( SR.GetString( "EditContextMenuPaste" ), null, new EventHandler( this.PasteEventHandler ) ) );
			this.Items.Add( new ToolStripSeparator() );
			this.Items.Add( this.selectAllMenuItem = new ToolStripMenuItem( SR.GetString( "EditContextMenuSelectAll" ), null, new EventHandler( this.SelectAllEventHandler ) ) );
		}

		/// <summary>
		/// Handles the click event of the cut menu item
		/// </summary>
		private void CutEventHandler(object sender, EventArgs e)
		{
			this.MaskedEdit.ContextMenu_CutEventHandler();
		}

		/// <summary>
		/// Handles the click event of the copy menu item
		/// </summary>
		private void CopyEventHandler(object sender, EventArgs e)
		{
			this.MaskedEdit.ContextMenu_CopyEventHandler();
		}

		/// <summary>
		/// Handles the click event of the paste menu item
		/// </summary>
		private void PasteEventHandler(object sender, EventArgs e)
		{
			this.MaskedEdit.ContextMenu_PasteEventHandler();
		}

		/// <summary>
		/// Handles the click event of the select all menu item
		/// </summary>
		private void SelectAllEventHandler(object sender, EventArgs e)
		{
			this.MaskedEdit.ContextMenu_SelectAllEventHandler();
		}

		/// <summary>
		/// Handles the given OnOpened event
		/// </summary>
		protected override void OnOpened( EventArgs e )
		{
			// EditInfo can be null, and each test below checks it before use.
			EditInfo editInfo = this.MaskedEdit.MaskedEditElementBeingEdited.EditInfo;

			if(this.pasteMenuItem != null)
			{
				try
				{
					// Clipboard access can throw when the clipboard cannot be opened, so any
					// exception only disables paste. Paste also needs edit mode and a writable
					// editor.
					this.pasteMenuItem.Enabled = Clipboard.GetDataObject() != null && this.MaskedEdit.IsInEditMode && editInfo != null && !editInfo.ReadOnly;
				}
				catch
				{
					this.pasteMenuItem.Enabled = false;
				}
				// Texts are reloaded on each open instead of being kept from construction.
				this.pasteMenuItem.Text = SR.GetString("EditContextMenuPaste");
			}
			if(this.copyMenuItem != null)
			{
				try
				{
					// Copy needs edit mode and selected text.
					this.copyMenuItem.Enabled = this.MaskedEdit.IsInEditMode && editInfo != null && editInfo.IsAnyTextSelected;
				}
				catch
				{
					this.copyMenuItem.Enabled = false;
				}
				this.copyMenuItem.Text = SR.GetString("EditContextMenuCopy");
			}
			if(this.cutMenuItem != null)
			{
				try
				{
					// Cut needs everything copy needs, plus a writable editor.
					this.cutMenuItem.Enabled = this.MaskedEdit.IsInEditMode && editInfo != null && editInfo.IsAnyTextSelected && !editInfo.ReadOnly;
				}
				catch
				{
					this.cutMenuItem.Enabled = false;
				}
				this.cutMenuItem.Text = SR.GetString("EditContextMenuCut");
			}
			if(this.selectAllMenuItem != null)
			{
				// Enabled only when select all would change the selection. Example: start 0 with
				// length equal to the display char count means all is selected, so it is disabled;
				// start 2, or a shorter length, enables it.
				this.selectAllMenuItem.Enabled = this.MaskedEdit.IsInEditMode
					&& null != editInfo && editInfo.IsInitialized 
					&& ( editInfo.SelectionStart > 0 || ( editInfo.SelectionLength < editInfo.GetTotalNumberOfDisplayChars( ) ) );

				this.selectAllMenuItem.Text = SR.GetString("EditContextMenuSelectAll");

			}

			// call base class
			base.OnOpened( e );
		}

		#region Private Vars

		private EditorWithMask maskedEdit;

		private ToolStripMenuItem cutMenuItem;
		private ToolStripMenuItem copyMenuItem;
		private ToolStripMenuItem pasteMenuItem;
		private ToolStripMenuItem selectAllMenuItem;

		#endregion
		
		#region MaskedEdit

		private EditorWithMask MaskedEdit 
		{
			get { return this.maskedEdit; }
		}

		#endregion Property Accessors
	}
}
