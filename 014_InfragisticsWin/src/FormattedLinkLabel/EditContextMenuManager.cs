namespace Infragistics.Win.FormattedLinkLabel
{
	using System;
	using System.Collections;
	using System.Collections.Generic;
	using System.Drawing;
	using System.Reflection;
	using System.Windows.Forms;

	using Infragistics.Shared;
	using Infragistics.Win;
	using Infragistics.Win.IGControls;
	using Infragistics.Win.UltraWinSpellChecker;

    internal class EditContextMenuManager : ContextMenuManager
    {
		internal EditContextMenuManager(FormattedLinkEditor editor)
		{
			if (editor == null)
				throw new ArgumentNullException();

			this.editor = editor;

			this.CreateMenuItems();

			this.Popup += new EventHandler(this.OnPopup);
		}

		// Constructs Edit context menu items tree based on the MenuItemsTable array and tags
		// assigned to each item.
		//
		private void CreateMenuItems()
		{
			this.ClearMenuItems();

			CreateMenuItems(this.MenuItems, null);
		}

		private void ClearMenuItems()
		{
			foreach(ContextMenuItem item in this.MenuItems) {
				item.Click -= this.ContextMenuItemClickHandler;
			}

			this.MenuItems.Clear();
		}

		private void CreateMenuItems(ContextMenuItemCollection parentCollection, object[] matchTags/*null to create all*/)
		{
			bool insertSeparatorBeforeNextVisibleItem = false;

			FormattedTextMenuItems menuItems = editor.ContextMenuItems;
			// Default is expanded to the basic clipboard, undo and select-all set. Any explicit
			// value is used exactly as given.
			if (FormattedTextMenuItems.Default == menuItems)
				menuItems = FormattedTextMenuItems.Cut
					| FormattedTextMenuItems.Copy 
					| FormattedTextMenuItems.Paste
					| FormattedTextMenuItems.Undo
					| FormattedTextMenuItems.Redo
					| FormattedTextMenuItems.SelectAll; // NOTE - default value

			object[] menuItemsTable = this.MenuItemsTable;
			
			for (int i = 0; i < menuItemsTable.Length; i += TABLE_STEP)
			{
				// Need to do this before checking for matchTags because of the sub-menu separarots.
				// (sub-menu separators should be called with matchTags == null).
				object tag = menuItemsTable[i + TABLE_TAG];  
				
				// Tag filtering comes before the separator-tag check, so a sub-menu pass skips the
				// separator-tag row because its tag is not in matchTags and goes on to the
				// sub-menu rows.
				if (matchTags != null && Array.IndexOf(matchTags, tag) < 0)
					continue;
				
				// The separator-tag row splits top-level rows from sub-menu rows. A top-level pass
				// (matchTags null) stops here, so sub-menu rows are only built when a parent lists
				// their tags.
				if (TABLE_SUBMENUS_SEPARATOR_TAG == tag)
				{
					if (matchTags == null)
						return; // Break out!

					continue; // Not suppose to have submenus for these menu items.
				}

				string resourcePrefx = Parser.ToString(menuItemsTable[i + TABLE_RESOURCE_PREFX]);
				string resourceName = Parser.ToString(menuItemsTable[i + TABLE_RESOURCE_NAME]);
				FormattedTextMenuItems menuItem = (FormattedTextMenuItems)menuItemsTable[i + TABLE_MENU_ITEM_FLAG];
				object[] subMenuMatchTags = (object[])menuItemsTable[i + TABLE_SUB_MENU_ITEMS];

				// A row is kept only when all of its flag bits are in the enabled set. Sub-menu
				// rows and "-" rows use FormattedTextMenuItems.None, so they always pass.
				if ((((int)(menuItems & menuItem)) != (int)menuItem))
					continue;

				// A "-" row does not add a separator at once. It only marks that one is owed, so
				// separators after skipped rows or at the very start never appear, and several "-"
				// rows in a row collapse into one.
				if ("-" == resourceName)
				{
					insertSeparatorBeforeNextVisibleItem = true;
					continue;
				}

				// The resource key is the fixed prefix, then the row prefix, then the name, for
				// example "FormattedTextEditor_EditContextMenu_" + "LineAlignment_" + "Left".
				// Parser.ToString turns a null prefix into the text that is joined.
				resourceName = EDIT_CONTEXT_MENU_ITEM_ + resourcePrefx + resourceName;
				string text = Infragistics.Shared.SR.GetString(resourceName);
				// A row with no localized text is skipped without adding an item, and any pending
				// separator stays pending for the next item that is added.
				if (text == null || text.Length <= 0)
					continue;

				if (insertSeparatorBeforeNextVisibleItem)
				{
					parentCollection.AddSeparator();
					insertSeparatorBeforeNextVisibleItem = false;
				}

				ContextMenuItem newItem = parentCollection.Add(text, this.ContextMenuItemClickHandler);

				newItem.Tag = tag;

				if (subMenuMatchTags != null && subMenuMatchTags.Length > 0)
					CreateMenuItems(newItem.MenuItems, subMenuMatchTags);
			}
		}

		private static string FullyQualifiedClassName(string className)
		{
			string typeName = "Infragistics.Win.SupportDialogs.FormattedTextEditor." + className;

			// The dialogs live in a separate assembly that is loaded by name. If that assembly or
			// type cannot be found, Type.GetType returns null and the related menu items count as
			// not applicable.
			return Assembly.CreateQualifiedName("Fensarix.Win.SupportDialogs.v21.2, Version=21.2.20212.77, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeName);
		}

		private static bool CreateDialogHelper(string dialogClassName, bool onlyCheckForExistence, out ISupportDialog dlg)
		{
			dlg = null;

			if (dialogClassName == null || dialogClassName.Length == 0)
				return false;

			Type type = Type.GetType(FullyQualifiedClassName(dialogClassName));

			if (null == type || !FormattedTextUtils.IsObjectOfType(type, typeof(ISupportDialog)))
				return false;

			// In check mode the dialog type only has to load and implement ISupportDialog. No
			// instance is created, so the popup check stays cheap.
			if (onlyCheckForExistence == true)
				return true;

			dlg = Activator.CreateInstance(type) as ISupportDialog;
			return dlg != null;
		}

		/// <summary>
		/// The handler is created once and reused, so -= in ClearMenuItems removes the same
		/// delegate that was added.
		/// </summary>
		private EventHandler ContextMenuItemClickHandler
		{
			get
			{
				if (this.contextMenuItemClickHandler == null)
					this.contextMenuItemClickHandler = new EventHandler(this.OnContextMenuItemClicked);

				return this.contextMenuItemClickHandler;
			}
		}

		// Handles Edit menu item clicks.
		//
		private void OnContextMenuItemClicked(object sender, EventArgs e)
		{
			ContextMenuItem menuItem = (ContextMenuItem)sender;

			if (menuItem.IsSeparator == true)
				return;

			// Exceptions from a click are swallowed, so a failing dialog or action never escapes
			// the menu's event handler.
			object tag = menuItem != null ? menuItem.Tag : null;

			if (tag != null && !menuItem.IsSeparator)
			{ 
				try
				{
					ProcessMenuItemClickHelper(tag, false/*action is about to be performed*/,
						this.lastMenuDropLocation);
				}
				catch (Exception)
				{
					// Ignore exceptions
				}
			} // if
		}

		// Displays SpellChecker context menu items in the context menu.
		// Adds only items without duplicates!
		private void AddSpellCheckerMenuItems(Point location)
		{
			FormattedTextEditInfo editInfo = this.EditInfo;

			// Don't display SpellChecker menu items if spell checker option is off. If no edit object makes
			// sense either. So the best is to check for HasSpellCheckerTarget.
			if (editInfo != null && editInfo.HasSpellCheckerTarget && (FormattedTextMenuItems.SpellCheck & editor.ContextMenuItems) != 0)
			{
				IUltraSpellChecker spellChecker = editInfo.Owner.GetSpellChecker(editInfo.OwnerContext);

				if (spellChecker != null)
				{
					MenuItemDefinition[] menuItemArray = spellChecker.GetContextMenuItemsAt(
							FormattedTextUtils.GetSpellCheckerTarget(editInfo),
							location);

					if (menuItemArray != null && menuItemArray.Length > 0)
					{
						MenuItemDefinition.CreateMenuItems(
							this.MenuItems, 
							menuItemArray, 
							this.ContextMenuItemClickHandler, 
							true/*include separator*/);
					}
				}
			}
		}

		// Removed menu items that are associated with the spell checker only. Also takes care of
		// removing extraneous separators.
		private void RemoveSpellcheckerMenuItems()
		{
			// Remove items from the end to top
			for (int i = this.MenuItems.Count - 1; i >= 0; --i) 
			{
				ContextMenuItem menuItem = this.MenuItems[i];

				// Only items tagged with a MenuItemDefinition came from the spell checker. Table
				// items have enum or action tags and stay.
				if (menuItem.Tag is MenuItemDefinition)
				{
					this.MenuItems.RemoveAt(i);
					menuItem.Dispose();
				}
			}

			// At this point we know that we've removed only spellchecker related menu items.
			// They may one or more separators left floating at the top. Remove them too
            while (this.MenuItems.Count > 0)
			{
				ContextMenuItem menuItem = this.MenuItems[0];

				if (!menuItem.IsSeparator)
					break; // not a separator. done.

				this.MenuItems.RemoveAt(0);
			}
		}

		internal void InitializeStyle()
		{
			FormattedTextEditInfo editInfo = this.EditInfo;
			if (editInfo != null)
			{
				EmbeddableElementDisplayStyle displayStyle = editInfo.Owner.GetDisplayStyle(editInfo.OwnerContext);
				MenuStyle style = Infragistics.Win.IGControls.ContextMenuManager.DisplayStyleToMenuStyle(displayStyle);
				this.Style = style;
			}
		}

		// Selectively enables/disable context menu items based on the state of edit modification engine
		private void OnPopup(object sender, EventArgs e)
		{
			FormattedTextEditInfo editInfo = this.EditInfo;
			if (null == editInfo) 
				return;

			// Initialize the edit context menu's style. It's done in the OnPopup because
			// it has to be initialized prior to the SpellChecker menu items are added to
			// the edit context menu, otherwise those menu items would have the wrong style.
			// The style may have changed between popups so it needs to be set each time.
			this.InitializeStyle();

			Point pointInControlClientCoord = editInfo.FormattedTextElem.UIStateInfo.GetCurrMousePos();
			// The drop point is saved so that the later click handler acts on the position where
			// the menu opened, not where the mouse is at click time.
			this.lastMenuDropLocation = pointInControlClientCoord;

			// Spell-check items from the previous popup are removed before new ones are added for
			// the current mouse position, so suggestions never pile up across popups.
			this.RemoveSpellcheckerMenuItems();
			this.AddSpellCheckerMenuItems(pointInControlClientCoord);

			// Determine if a separator is needed at the top most item of the context menu.
			ContextMenuItem lastItem = null;

			// Go through menu items. 
			foreach(object item in this.MenuItems)
			{
				ContextMenuItem contextMenuItem = item as ContextMenuItem;
				if (contextMenuItem != null)
				{
					bool showItIfNotSeparator = true;
					bool enableIfNotSeparator = true;

					if (!contextMenuItem.IsSeparator)
					{
						// Every non-separator item runs a dry run of its action to decide whether
						// it is enabled. Items that are not applicable stay visible but disabled
						// only when their table row says not to hide them.
						bool isActionApplicable = this.IsActionApplicable(contextMenuItem.Tag, pointInControlClientCoord);
						enableIfNotSeparator = isActionApplicable;
						showItIfNotSeparator = isActionApplicable || !this.HideIfNotApplicable(contextMenuItem.Tag);
					}
					else
					{
						// A separator is shown only when the last visible item before it is not a
						// separator. This hides a leading separator and repeated separators left
						// behind by hidden items.
						showItIfNotSeparator = (null != lastItem && !lastItem.IsSeparator); // should not have 2 consequent separators
					}

					contextMenuItem.Enabled = enableIfNotSeparator;
					contextMenuItem.Visible = showItIfNotSeparator; 

					if (showItIfNotSeparator)
						lastItem = contextMenuItem;
				} // if (contextMenuItem != null)
			}

			// Ensure no separators at the top most or bottom most items
			if (lastItem != null && lastItem.IsSeparator)
			{
				lastItem.Visible = false;
			}
		}

		// Runs ProcessTableMenuItemClick.
		//
		internal bool ProcessMenuItemClickHelper(object menuItemTag, bool justCheckIfActionCanBePerformed, Point menuDropLocation)
		{
			FormattedTextEditInfo editInfo = this.EditInfo;

			if (null == editInfo)
				return false;

			bool actionPerformed = false;

			// Can't reset the dirty flag after an action is performed because for one thing the Action may
			// not have anything to do with the document as a whole, and for another the operation may have
			// failed.

			bool resetDirtyFlag = !justCheckIfActionCanBePerformed;
			// The whole action runs as one atomic operation. The dirty flag is reset only for a
			// real click, not for the applicability check run on every popup.
			editInfo.BeginAtomicOperation(resetDirtyFlag);

			try
			{
				actionPerformed = ProcessMenuItemClickHelperHelper(editInfo, menuItemTag, justCheckIfActionCanBePerformed, menuDropLocation);
			}
			finally
			{
				// The action is registered only when it was a real click that succeeded. Dry runs
				// and failed actions leave no undo entry.
				editInfo.EndAtomicOperation(resetDirtyFlag && actionPerformed /*RegisterAction only if the Action was performed*/);
			}

			return actionPerformed;
		}

		private bool ProcessMenuItemClickHelperHelper(FormattedTextEditInfo editInfo, object menuItemTag, bool justCheckIfActionCanBePerformed, Point menuDropLocation)
		{
			// Spell-checker items are applicable whenever the editor is not read-only, and the
			// check itself has no side effects.
			if (menuItemTag is MenuItemDefinition)
			{
				if (editInfo.ReadOnly)
					return false;

				if (!justCheckIfActionCanBePerformed)
					((MenuItemDefinition)menuItemTag).OnClick();

				return true;
			}

			if (menuItemTag is FormattedLinkEditorAction)
			{
				FormattedLinkEditorAction action = (FormattedLinkEditorAction)menuItemTag;

				// Built-in editor actions defer to CanPerformAction. In check mode the action is
				// never performed.
				if (!editInfo.CanPerformAction(action, false, false, true))
					return false;

				return justCheckIfActionCanBePerformed || editInfo.PerformAction(action);
			}

			if (!(menuItemTag is MenuItemTags))
				return false;

			if (editInfo.ReadOnly)
				return false;

			MenuItemTags tableMenuItem = (MenuItemTags)menuItemTag;

			// For menu items that require being mouse driven
			NodeBlock nodeBlock = null;
			NodeImage nodeImage = null;
			NodeAnchor nodeAnchor = null;
			NodeHR nodeHR = null;

			// With a mouse position, the target nodes are hit-tested under the menu drop point.
			// Otherwise, for example when the menu was opened from the keyboard, they come from
			// the common ancestor of the selection with formatting nodes filtered out.
			if (NULL_POINT != menuDropLocation) // mouse driven
			{
				nodeBlock = (NodeBlock)editInfo.GetNodeFromPoint(menuDropLocation, typeof(NodeBlock));
				nodeImage = (NodeImage)editInfo.GetNodeFromPoint(menuDropLocation, typeof(NodeImage));
				nodeAnchor = (NodeAnchor)editInfo.GetNodeFromPoint(menuDropLocation, typeof(NodeAnchor));
				nodeHR = (NodeHR)editInfo.GetNodeFromPoint(menuDropLocation, typeof(NodeHR));
			}
			else // keyboard driven. Using the selection probably has a node that is ancestor to all of the selected nodes
			{
				IEnumerable<NodeBase> selectedNodes = editInfo.GetSelectedNodes(true);
				if (selectedNodes != null)
					selectedNodes = FormattedTextUtils.FilterOut(
						selectedNodes,
						new FormattedTextEditInfo.FilterFormattingNodes());

				NodeBase nodeCommonAncestor = selectedNodes != null ? NodeBase.GetCommonAncestor(selectedNodes) : null;

				if (nodeCommonAncestor != null)
				{
					nodeBlock =	nodeCommonAncestor.BlockNode;
					nodeAnchor = (NodeAnchor)nodeCommonAncestor.GetAncestor(typeof(NodeAnchor));
					// The image or HR node is taken only when the filtered selection is exactly
					// that one node. A larger selection leaves these null.
					nodeImage = FormattedTextUtils.GetFirstAndOnlyFirstItem(selectedNodes) as NodeImage;
					nodeHR = FormattedTextUtils.GetFirstAndOnlyFirstItem(selectedNodes) as NodeHR;
				}
			}

			// all boolean conditions used by any of the menu items below must be computed here
			bool hasSelection = editInfo.HasSelection;
			bool selectionHasText = editInfo.DoesSelectionHaveContentOfType(FormattedTextEditInfo.ContentType.Text);
			StyleInfo styleInfo = editInfo.GetCurrentStyle();

			Form owner = null;
			// The owner form is looked up only for a real click, because dry runs never show a
			// dialog.
			if (!justCheckIfActionCanBePerformed && this.SourceControl != null)
				owner = this.SourceControl.FindForm();

			switch(tableMenuItem)
			{
				case MenuItemTags.ChangeFont:
				{
					if(!selectionHasText)
						return false; // for formatting nodes only

					ISupportDialog dlg;
					bool dlgCreated = CreateDialogHelper("FontDialog", justCheckIfActionCanBePerformed, out dlg);

					if (justCheckIfActionCanBePerformed)
						return dlgCreated;

					if (dlgCreated && dlg != null)
					{
						Hashtable ht = new Hashtable();
						ht["source_editor"] = this.editor;
						ht["style"] = styleInfo;
						ht["preview_visible"] = false;

						dlg.Initialize(ht, null/*Owner set at ShowDialog below*/);

						DialogResult dialogResult = dlg.ShowDialog(owner);
						if (DialogResult.OK != dialogResult)
							dlg.Dispose();

						if (DialogResult.OK == dialogResult)
						{
							ht = dlg.Result;
							dlg.Dispose();

							// When the dialog gives no bool "modified" entry, the result is
							// treated as modified and applied.
							if (!(ht["modified"] is bool) || /*modified*/(bool)ht["modified"])
							{
								bool result = false;

								if (ht["style"] != null)
								{
									StyleInfo newStyleInfo = StyleInfo.Parse(ht["style"].ToString());

									editInfo.ApplyStyle(newStyleInfo.ToString(), false);
									result = true;
								}

								string[] clearStyles = ht["clear_style_attributes"] as string[];

								if (clearStyles != null && clearStyles.Length > 0)
								{
									editInfo.ClearStyleAttributes(clearStyles);
									result = true;
								}

								return result;
							}
						}
					}
				}
				break;

				case MenuItemTags.CreateLink:
				{
					if (!hasSelection || !editInfo.CanMakeSelectionIntoLink())
						return false;

					ISupportDialog dlg;
					bool dlgCreated = CreateDialogHelper("HyperLinkDialog", justCheckIfActionCanBePerformed, out dlg);

					if (justCheckIfActionCanBePerformed)
						return dlgCreated;

					if (dlgCreated && dlg != null)
					{
						Hashtable ht = new Hashtable();
						ht["source_editor"] = this.editor;
						ht["display_text_visible"] = false;
						ht["preview_visible"] = false;

						dlg.Initialize(ht, null/*Owner set at ShowDialog below*/);

						DialogResult dialogResult = dlg.ShowDialog(owner);
						if (DialogResult.OK != dialogResult)
							dlg.Dispose();

						if (DialogResult.OK == dialogResult)
						{
							ht = dlg.Result;
							dlg.Dispose();

							if (!(ht["modified"] is bool) || /*modified*/(bool)ht["modified"])
							{
								string anchorTag = ht["anchor_tag"] as string;

								if (anchorTag != null && anchorTag.Length > 0)
									return editInfo.MakeSelectionIntoLink(anchorTag);
							}
						}
					}
				}
				break;

				case MenuItemTags.ImageSettings:
				{
					if (nodeImage == null)
						return false;

					ISupportDialog dlg;
					bool dlgCreated = CreateDialogHelper("ImageDialog",justCheckIfActionCanBePerformed, out dlg);

					if (justCheckIfActionCanBePerformed)
						return dlgCreated;

					if (dlgCreated && dlg != null)
					{
						Hashtable ht = new Hashtable();
						ht["source_editor"] = this.editor;
						ht["url"] = nodeImage.ImageURI;
                        ht["image"] = nodeImage.Image;
						ht["embedded"] = nodeImage.ImageEmbedded;
						ht["style"] = nodeImage.Style.Clone();
						ht["preview_visible"] = true;
						ht["advanced_settings_visible"] = true;
						ht["tooltip_text"] = nodeImage.Title;

						dlg.Initialize(ht, null/*Owner set at ShowDialog below*/);

						DialogResult dialogResult = dlg.ShowDialog(owner);
						if (DialogResult.OK != dialogResult)
							dlg.Dispose();

						if (DialogResult.OK == dialogResult)
						{
							ht = dlg.Result;
							dlg.Dispose();

							if (!(ht["modified"] is bool) || /*modified*/(bool)ht["modified"])
							{
                                nodeImage.ImageURI = ht["url"] as string;
								nodeImage.Title = ht["tooltip_text"] as string;

								// Anything other than a bool true in "embedded" turns embedding
								// off. The image object is replaced only when the image stays
								// embedded.
								nodeImage.ImageEmbedded = ht["embedded"] is bool && (bool)ht["embedded"];
                                if (nodeImage.ImageEmbedded)
                                    nodeImage.Image = ht["image"] as System.Drawing.Image;

								if (ht["style"] != null)
									nodeImage.Style = StyleInfo.Parse(ht["style"].ToString());

								editInfo.DirtyElem(false/*don't recalc size*/, true/*reformat*/);
								editInfo.ScrollNodeIntoView(nodeImage, true);

								return true;
							}
						} // if (dialogResult == DialogResult.OK)
					}
				}
				break;	

				case MenuItemTags.InsertImage:
				{
					// NOTE - selection check is tricky here - InsertValue what be called later, and it deletes the selection
					// before inserting the new node!!! Therefore, we need to allow values other than formatting nodes for the
					// selection 

					// NOTE - if justCheckIfActionCanBePerformed is true then we don't have a selection/mouse coordinates
					// and we should not display our menu items in this case
					if(justCheckIfActionCanBePerformed)
					{
						if (!(null == nodeImage && null == nodeAnchor && null == nodeHR && !/*no selection*/hasSelection))
							return false;
					}
				
					ISupportDialog dlg;
					bool dlgCreated = CreateDialogHelper("ImageDialog",justCheckIfActionCanBePerformed, out dlg);

					if (justCheckIfActionCanBePerformed)
						return dlgCreated;

					if (dlgCreated && dlg != null)
					{
						Hashtable ht = new Hashtable();
						ht["source_editor"] = this.editor;
						ht["preview_visible"] = true;
						ht["advanced_settings_visible"] = true;

						dlg.Initialize(ht, null/*Owner set at ShowDialog below*/);

						DialogResult dialogResult = dlg.ShowDialog(owner);
						if (DialogResult.OK != dialogResult)
							dlg.Dispose();

						if (DialogResult.OK == dialogResult)
						{
							ht = dlg.Result;
							dlg.Dispose();

							if (!(ht["modified"] is bool) || /*modified*/(bool)ht["modified"])
							{
								string imageTag = ht["image_tag"] as string;

								if (imageTag != null && imageTag.Length > 0)
								{
									nodeImage = FormattedTextUtils.ParseToNode(imageTag) as NodeImage;
									if (nodeImage != null)
									{
										if (ht["embedded"] is bool &&  /*embedded*/(bool)ht["embedded"])
											nodeImage.ImageEmbedded = true;

										editInfo.InsertValue(nodeImage, true);

										return true;
									}
								}
							}
						} // if (dialogResult == DialogResult.OK)
					}
				}
				break;

				case MenuItemTags.InsertLink:
				{
					// NOTE - selection check is tricky here - InsertValue what be called later, and it deletes the selection
					// before inserting the new node!!! Therefore, we need to allow values other than formatting nodes for the
					// selection 

					// NOTE - if justCheckIfActionCanBePerformed is true then we don't have a selection/mouse coordinates
					// and we should not display our menu items in this case
					if(justCheckIfActionCanBePerformed)
					{
						if (!(null == nodeImage && null == nodeAnchor && null == nodeHR && !/*no selection*/hasSelection))
							return false;
					}
				
					ISupportDialog dlg;
					bool dlgCreated = CreateDialogHelper("HyperLinkDialog", justCheckIfActionCanBePerformed, out dlg);

					if (justCheckIfActionCanBePerformed)
						return dlgCreated;

					if (dlgCreated && dlg != null)
					{
						Hashtable ht = new Hashtable();
						ht["source_editor"] = this.editor;
						ht["preview_visible"] = false;

						dlg.Initialize(ht, null/*Owner set at ShowDialog below*/);

						DialogResult dialogResult = dlg.ShowDialog(owner);
						if (DialogResult.OK != dialogResult)
							dlg.Dispose();

						if (DialogResult.OK == dialogResult)
						{
							ht = dlg.Result;
							dlg.Dispose();

							if (!(ht["modified"] is bool) || /*modified*/(bool)ht["modified"])
							{
								string anchorTag = ht["anchor_tag"] as string;

								if (anchorTag != null && anchorTag.Length > 0)
								{
									editInfo.InsertValue(anchorTag);
									return true;
								}
							}
						}
					}
				}
				break;

				case MenuItemTags.LinkSettings:
				{
					if (nodeAnchor == null)
						return false;

					ISupportDialog dlg;
					bool dlgCreated = CreateDialogHelper("HyperLinkDialog", justCheckIfActionCanBePerformed, out dlg);

					if (justCheckIfActionCanBePerformed)
						return dlgCreated;

					if (dlgCreated && dlg != null)
					{
						Hashtable ht = new Hashtable();
						ht["source_editor"] = this.editor;
						ht["preview_visible"] = false;
						ht["url"] = nodeAnchor.HRef;
						ht["tooltip_text"] = nodeAnchor.Title;
						string originalText = nodeAnchor.GetText(true);
						ht["display_text"] = originalText;

						dlg.Initialize(ht, null/*Owner set at ShowDialog below*/);

						DialogResult dialogResult = dlg.ShowDialog(owner);
						if (DialogResult.OK != dialogResult)
							dlg.Dispose();

						if (DialogResult.OK == dialogResult)
						{
							ht = dlg.Result;
							dlg.Dispose();

							if (!(ht["modified"] is bool) || /*modified*/(bool)ht["modified"])
							{
								nodeAnchor.HRef = ht["url"] as string;
								nodeAnchor.Title = ht["tooltip_text"] as string;

								string displayText = ht["display_text"] as string;
								// Only update display text sub-node if it has been changed
								if (displayText != originalText)
								{
									// If display text is null or empty, make it equal to the URL
									if (displayText != null)
										displayText = displayText.Trim();

									if (displayText == null || displayText.Length == 0)
										displayText = nodeAnchor.HRef;

									// NOTE other nodes could be part of the anchor not just a text node.
									// However all other nodes would have the same href and would look like links.
									// One would need to provide a UI for editing such structure. Possible, but
									// currently not worth the effort.
									nodeAnchor.ClearChildNodes();
									nodeAnchor.AddChildNode(new NodeText(displayText));
									
									// Need to re-parse so that the text node is visible
									editInfo.DirtyElem(true);
								}

								return true;
							}
						} // if (dialogResult == DialogResult.OK)
					}
				}
				break;

				case MenuItemTags.ParagraphSettings:
				{
					if (nodeBlock == null)
						return false;

					ISupportDialog dlg;
					bool dlgCreated = CreateDialogHelper("ParagraphDialog", justCheckIfActionCanBePerformed, out dlg);

					if (justCheckIfActionCanBePerformed)
						return dlgCreated;

					if (dlgCreated && dlg != null)
					{
						Hashtable ht = new Hashtable();
						ht["source_editor"] = this.editor;
						ht["style"] = nodeBlock.Style.Clone();
						ht["wrap_text"] = nodeBlock.WrapText;
						ht["advanced_settings_visible"] = true;

						dlg.Initialize(ht, null/*Owner set at ShowDialog below*/);

						DialogResult dialogResult = dlg.ShowDialog(owner);
						if (DialogResult.OK != dialogResult)
							dlg.Dispose();

						if (DialogResult.OK == dialogResult)
						{
							ht = dlg.Result;
							dlg.Dispose();

							if (!(ht["modified"] is bool) || /*modified*/(bool)ht["modified"])
							{
								if (ht["style"] != null)
									nodeBlock.Style = StyleInfo.Parse(ht["style"].ToString());

									// This cast expects the dialog to always return "wrap_text" as
									// a DefaultableBoolean. It runs whether or not a style was
									// returned.
									nodeBlock.WrapText = (DefaultableBoolean)ht["wrap_text"];

								editInfo.DirtyElem(false/*don't recalc size*/, true/*reformat*/);

								return true;
							}

						} // if (dialogResult == DialogResult.OK)
					}
				}
				break;

				case MenuItemTags.LineAlignment:
				case MenuItemTags.LineAlignment_Left:
				case MenuItemTags.LineAlignment_Center:
				case MenuItemTags.LineAlignment_Right:
				case MenuItemTags.LineAlignment_Justify:
				case MenuItemTags.LineAlignment_Distributed:
				{
					// Alignment is offered only when no image, anchor or HR node is targeted. The
					// parent LineAlignment tag and Left both end up as "left" through the default
					// case.
					if (justCheckIfActionCanBePerformed)
					{
						if (null != nodeImage || null != nodeAnchor || null != nodeHR /*no protected node*/)
							return false;
					}
				
					if (justCheckIfActionCanBePerformed)
						return true;

					string textAlign;
					switch (tableMenuItem)
					{
						case MenuItemTags.LineAlignment_Center:
							textAlign = "center";
							break;

						case MenuItemTags.LineAlignment_Right:
							textAlign = "right";
							break;

						case MenuItemTags.LineAlignment_Justify:
							textAlign = "justify";
							break;

						case MenuItemTags.LineAlignment_Distributed:
							textAlign = "distributed";
							break;

						case MenuItemTags.LineAlignment_Left:
						default:
							textAlign = "left";
							break;
					} // switch

					editInfo.ApplyStyle("text-align:" + textAlign, true);
					return true;
				} // LineAlignment or one of submenu items - {Left, Right, Center, Justify}
			} // switch(tableMenuItem)

			// Action was not done
			return false;
		}

		private bool IsActionApplicable(object menuItemTag, Point menuDropLocation)
		{
			try
			{
				return ProcessMenuItemClickHelper(menuItemTag, /*justCheckIfActionCanBePerformed*/true, menuDropLocation);
			}
			catch (Exception)
			{
				return false;
			}
		}

		private FormattedTextEditInfo EditInfo
		{
			get { return this.editor.EditInfo;}
		}

		private bool HideIfNotApplicable(object menuItemTag)
		{
			object[] menuItemsTable = this.MenuItemsTable;
			
			for (int i = 0; i < menuItemsTable.Length; i += TABLE_STEP)
			{
				if (object.Equals(menuItemTag, menuItemsTable[i + TABLE_TAG]))
					return (bool)menuItemsTable[i + TABLE_HIDE_IF_NOT_APPLICABLE]; // found a match
			}

			// Tags that are not in the table, such as spell-checker items whose tag is a
			// MenuItemDefinition, are hidden when they are not applicable.
			return true; // default is to hide if not applicable
		}

		private object[] MenuItemsTable
		{
			get
			{
				if (this.menuItemsTable != null)
					return this.menuItemsTable;

				// The table is read in rows of TABLE_STEP (6) cells: resource prefix, resource
				// name, hide-if-not-applicable flag, tag, FormattedTextMenuItems flag, and
				// sub-menu tags. Row i starts at index i*6, so adding a column means changing
				// every row and the TABLE_ constants together.
				return this.menuItemsTable = new object[] 
				{  
					// Prefx, MenuItem,		HideIfNotApplicable,	Tag,	MenuItemFlag,					Sub-menu items
					null,	"Cut",			false,					FormattedLinkEditorAction.Cut,			FormattedTextMenuItems.Cut,			null,
					null,	"Copy",			false,					FormattedLinkEditorAction.Copy,			FormattedTextMenuItems.Copy,		null,
					null,	"Paste",		false,					FormattedLinkEditorAction.Paste,		FormattedTextMenuItems.Paste,		null,
					null,	"Delete",		true,					FormattedLinkEditorAction.Delete,		FormattedTextMenuItems.Delete,		null,
					null,	"-",			true,					"-",									FormattedTextMenuItems.None,		null,
					null,	"SelectAll",	true,					FormattedLinkEditorAction.SelectAll,	FormattedTextMenuItems.SelectAll,	null,
					null,	"-",			true,					"-",									FormattedTextMenuItems.None,		null,
					null,	"Undo",			false,					FormattedLinkEditorAction.Undo,			FormattedTextMenuItems.Undo,		null,
					null,	"Redo",			false,					FormattedLinkEditorAction.Redo,			FormattedTextMenuItems.Redo,		null,
					null,	"-",			true,					"-",									FormattedTextMenuItems.None,		null,
					null,	"Bold",			true,					FormattedLinkEditorAction.ToggleBold,	FormattedTextMenuItems.Bold,		null,
					null,	"Italics",		true,					FormattedLinkEditorAction.ToggleItalics,FormattedTextMenuItems.Italics,	null,
					null,	"Underline",	true,					FormattedLinkEditorAction.ToggleUnderline,FormattedTextMenuItems.Underline,	null,
					null,	"Strikeout",	true,					FormattedLinkEditorAction.ToggleStrikeout,FormattedTextMenuItems.Strikeout,	null,
					null,	"Subscript",	true,					FormattedLinkEditorAction.ToggleSubscript,FormattedTextMenuItems.Subscript,	null,
					null,	"Superscript",	true,					FormattedLinkEditorAction.ToggleSuperscript,FormattedTextMenuItems.Superscript,	null,
					null,	"-",			true,					"-",									FormattedTextMenuItems.None,		null,
					null,	"ChangeFont",	true,					MenuItemTags.ChangeFont, 					FormattedTextMenuItems.Font,					null,
					null,	"InsertImage",	true,					MenuItemTags.InsertImage, 					FormattedTextMenuItems.Image,					null,
					null,	"ImageSettings",true,					MenuItemTags.ImageSettings,					FormattedTextMenuItems.Image,					null,
					null,	"InsertLink",	true,					MenuItemTags.InsertLink, 					FormattedTextMenuItems.Link,					null,
					null,	"LinkSettings",	true,					MenuItemTags.LinkSettings,					FormattedTextMenuItems.Link,					null,
					null,	"CreateLink",	true,					MenuItemTags.CreateLink, 					FormattedTextMenuItems.Link,					null,
					null,	"LineAlignment",true,					MenuItemTags.LineAlignment, 				FormattedTextMenuItems.LineAlignment,			new object[]{MenuItemTags.LineAlignment_Left, MenuItemTags.LineAlignment_Center, MenuItemTags.LineAlignment_Right, MenuItemTags.LineAlignment_Justify, MenuItemTags.LineAlignment_Distributed}, 
					null,	"ParagraphSettings",true,				MenuItemTags.ParagraphSettings,				FormattedTextMenuItems.Paragraph,				null,
					null,	null,			null,					TABLE_SUBMENUS_SEPARATOR_TAG,				null,											null,
					// LineAlignment submenu items
					"LineAlignment_",	"Left",	true, MenuItemTags.LineAlignment_Left, FormattedTextMenuItems.None, null,
					"LineAlignment_",	"Center",	true, MenuItemTags.LineAlignment_Center, FormattedTextMenuItems.None, null,
					"LineAlignment_",	"Right",	true, MenuItemTags.LineAlignment_Right, FormattedTextMenuItems.None, null,
					"LineAlignment_",	"Justify",	true, MenuItemTags.LineAlignment_Justify, FormattedTextMenuItems.None, null,
					"LineAlignment_",	"Distributed",	true, MenuItemTags.LineAlignment_Distributed, FormattedTextMenuItems.None, null
				}; // this.menuItemsTable object array
			}
		}

		private const int TABLE_RESOURCE_PREFX = 0;
		private const int TABLE_RESOURCE_NAME = 1;
		private const int TABLE_HIDE_IF_NOT_APPLICABLE = 2;
		private const int TABLE_TAG = 3;
		private const int TABLE_MENU_ITEM_FLAG = 4;
		private const int TABLE_SUB_MENU_ITEMS = 5;
		private const int TABLE_STEP = 6;

		private const string EDIT_CONTEXT_MENU_ITEM_ = "FormattedTextEditor_EditContextMenu_";

		internal static Point NULL_POINT
		{
			get { return FormattedTextUtils.NullPoint; }
		}
		//
		// MenuItemTags
		//

		internal enum MenuItemTags
		{
		    ChangeFont,

			ImageSettings,
			InsertImage,
			
			InsertLink,
			CreateLink,
			LinkSettings,

			ParagraphSettings,

			LineAlignment,
			LineAlignment_Left,
			LineAlignment_Center,
			LineAlignment_Right,
			LineAlignment_Justify,
			LineAlignment_Distributed,
		}

		/// <summary>
		/// This is a unique reference instance used only as a marker. It is compared by reference
		/// with ==, so no other tag value can match it.
		/// </summary>
		private object TABLE_SUBMENUS_SEPARATOR_TAG = new object();

		//
		// data members
		//
		private FormattedLinkEditor editor;
		private object[] menuItemsTable;
		private System.EventHandler contextMenuItemClickHandler;
		private System.Drawing.Point lastMenuDropLocation = System.Drawing.Point.Empty;
	}
}
