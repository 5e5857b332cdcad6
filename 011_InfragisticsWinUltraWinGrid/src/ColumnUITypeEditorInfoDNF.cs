/*
 * Adapts a ColumnsCollection to the IColumnUITypeEditorInfo interface that the dialog and list box
 * use. Each column serves as its own list-box wrapper. The grid that owns the collection's band
 * layout is the component handed to the property grid and used for the designer transaction and
 * the notification flag.
 */
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using Infragistics.Win;
using Infragistics.Shared;
using Infragistics.Win.UltraWinGrid;

namespace Infragistics.Win.UltraWinGrid
{
	// This class encapsulates the knowledge necessary to take a 
	// ColumnsCollection and produce a list useful by the ColumnsListBox
	// and the ColumnEditorDialog.
	//
	internal class ColumnUITypeEditorInfoDNF	: IColumnUITypeEditorInfo
	{
		private ColumnsCollection columns;	

		internal ColumnUITypeEditorInfoDNF( ColumnsCollection columns )
		{
			this.columns = columns;
		}

		System.ComponentModel.IComponent IColumnUITypeEditorInfo.ComponentForPropertyGrid
		{
			get
			{
				// The same grid is read here and by the notification flag property below.
				return columns.Band.Layout.Grid;
			}
		}


		object[] IColumnUITypeEditorInfo.GetColumns()
		{
			// .All is used to get hashed cols also
			//
            return ( (Shared.SubObjectsCollectionBase) this.columns ).All;
		}

		bool IColumnUITypeEditorInfo.IsBound( object column )
		{
			return ((UltraGridColumn)column).IsBound;
		}
		bool IColumnUITypeEditorInfo.IsChaptered( object column )
		{
			return ((UltraGridColumn)column).IsChaptered;
		}

		void IColumnUITypeEditorInfo.Remove( object column )
		{
			this.columns.Remove( (UltraGridColumn)column );
		}

		object IColumnUITypeEditorInfo.Add()
		{
			return this.columns.Add();
		}

		bool IColumnUITypeEditorInfo.DesignerChangeNotificationsDisabled
		{
			get
			{
				UltraGridBase grid = this.columns.Band.Layout.Grid;
				return grid.DesignerChangeNotificationsDisabled;
			}
			set
			{
				UltraGridBase grid = this.columns.Band.Layout.Grid;
				grid.DesignerChangeNotificationsDisabled = value;
			}
		}

		object IColumnUITypeEditorInfo.GetColumnWrapperForListBox( object column )
		{
			// The wrapper is the column itself, so GetColumnFromWrapper simply returns what it is
			// given.
			return column;
		}

		object IColumnUITypeEditorInfo.GetColumnFromWrapper( object wrapper )
		{
			return wrapper;
		}
	}
}
