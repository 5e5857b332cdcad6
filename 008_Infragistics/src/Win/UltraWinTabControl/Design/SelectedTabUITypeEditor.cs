#region Using directives

using System;
using System.Runtime.InteropServices;
using System.Drawing.Design;
using System.Windows.Forms.Design;
using System.Windows.Forms;
using System.ComponentModel;
using Infragistics.Win;
using Infragistics.Win.UltraWinTabControl;

#endregion

namespace Infragistics.Win.UltraWinTabControl.Design
{
	/// <summary>
	/// Type editor that lets the user pick a tab from a drop down list.
	/// </summary>
	[ComVisible(false)]
	public class SelectedTabUITypeEditor : UITypeEditor
	{
        #region Private Members

        /// <summary>
        /// The editor service and context are kept in fields because OnListClick runs later, after
        /// EditValue has opened the drop-down.
        /// </summary>
        private IWindowsFormsEditorService edSvc = null;
        private UltraTabControlBase tabControl = null;
        private ITypeDescriptorContext context;

        #endregion Private Members

        #region EditValue

        /// <summary>
		/// Show drop down UI w/ property drop down
		/// </summary>
		/// <param name="context"></param>
		/// <param name="provider"></param>
		/// <param name="value"></param>
		/// <returns></returns>
		public override Object EditValue(ITypeDescriptorContext context, IServiceProvider provider, Object value)
		{
			// Without a context instance, a provider and an editor service, no UI is shown and the
			// value passes through unchanged.
			if (context != null && context.Instance != null && provider != null)
			{
				edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));

				if (edSvc != null)
				{
                    this.context = context;

                    tabControl = context.Instance as UltraTabControlBase;
                    if ( tabControl == null )
                        return value;

                    DropDownListBox listView = CreateListBox();

                    // DropDownControl blocks until the drop-down closes, so the list box can be
                    // disposed right after.
                    edSvc.DropDownControl(listView);
                    // The returned value is always the original. The new selection is written in
                    // OnListClick through the property itself.
                    listView.Dispose();
				}
			}
			return value;
		}

        #endregion EditValue

        #region GetEditStyle

        /// <summary>
		/// Set edit style for this control - DropDown
		/// </summary>
		/// <param name="context"></param>
		/// <returns></returns>
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
            if (context != null && context.Instance is UltraTabControlBase)
            {
                UltraTabControlBase tabControl = context.Instance as UltraTabControlBase;
                // The drop-down is offered only when the control is not bound; otherwise the
                // property is shown without an editor.
                if ( !tabControl.IsBound )
                    return UITypeEditorEditStyle.DropDown;
            }

			return UITypeEditorEditStyle.None;
		}

		#endregion GetEditStyle

		#region CreateListBox

        private DropDownListBox CreateListBox()
        {
            DropDownListBox ddl = null;

            UltraTab[] tabs = new UltraTab[ this.tabControl.Tabs.Count ];
            this.tabControl.Tabs.CopyTo( tabs, 0 );

            // associated with a property that links to a UltraTabControl
            // property that holds a UltraTab object, pre-select
            // the current tab
            UltraTab selectedTab = context.PropertyDescriptor.GetValue( this.tabControl ) as UltraTab;

            ddl = new DropDownListBox(tabs, selectedTab, false);
            ddl.Click += new EventHandler(OnListClick);

            return ddl;            
        }

		#endregion CreateListBox

		#region OnListClick

		/// <summary>
		/// When the user clicks on a list item, set the SelectedTab property
		/// and close the UI drop down form
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void OnListClick(object sender, EventArgs e)
		{
            DropDownListBox ddlb = sender as DropDownListBox;

            if (ddlb != null && ddlb.SelectedItem != null && tabControl != null)
            {
                // SelectedTab is assigned directly. Any other tab-valued property is set through
                // its descriptor.
                if ( this.context != null &&
                     this.context.Instance is UltraTabControlBase &&
                     this.context.PropertyDescriptor.Name == "SelectedTab" )
                {
                    tabControl.SelectedTab = ddlb.SelectedItem as UltraTab;
                }
                else
                {
                    context.PropertyDescriptor.SetValue( this.tabControl, ddlb.SelectedItem );
                }
            }

			if (edSvc != null)
				edSvc.CloseDropDown();
		}

		#endregion OnListClick
    }
}
