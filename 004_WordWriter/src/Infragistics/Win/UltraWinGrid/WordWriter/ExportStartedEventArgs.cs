#pragma warning disable 1591

using System;
using Infragistics.Documents.Word;

namespace Infragistics.Win.UltraWinGrid.WordWriter
{
	/// <summary>
	/// Arguments passed to a handler for <see cref="Infragistics.Win.UltraWinGrid.WordWriter.UltraGridWordWriter.ExportStarted"/>.
	/// </summary>
	public class ExportStartedEventArgs : System.EventArgs
	{
		#region Private fields

		/// <summary>
		/// These are set once in the constructor and exposed read-only.
		/// </summary>
		private UltraGridLayout layout;
		private RowsCollection rows;
		private WordDocumentWriter wordDocumentWriter;

		#endregion // Private fields

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="ExportStartedEventArgs"/> class.
		/// </summary>
		/// <param name="layout">Layout for events.</param>
		/// <param name="rows">Rows for events.</param>
		/// <param name="wordDocumentWriter">DocumentWriter for events.</param>
		public ExportStartedEventArgs(
			UltraGridLayout layout,
			RowsCollection rows,
			WordDocumentWriter wordDocumentWriter)
		{
			this.layout = layout;
			this.rows = rows;
			this.wordDocumentWriter = wordDocumentWriter;
		}

		#endregion // Constructor

		#region Public Methods and Properties

		/// <summary>
		/// Gets the <see cref="Infragistics.Win.UltraWinGrid.UltraGridLayout"/> instance that is being exported.
		/// </summary>
		public UltraGridLayout Layout
		{
			get
			{
				return this.layout;
			}
		}

		/// <summary>
		/// Gets the <see cref="Infragistics.Win.UltraWinGrid.RowsCollection"/> that is being exported.
		/// </summary>
		public RowsCollection Rows
		{
			get
			{
				return this.rows;
			}
		}

		/// <summary>
		/// Gets the <see cref="Infragistics.Documents.Word.WordDocumentWriter"/>
		/// to which export is being written.
		/// </summary>
		public WordDocumentWriter WordDocumentWriter
		{
			get
			{
				return this.wordDocumentWriter;
			}
		}

		#endregion // Public Methods and Properties
	}

	/// <summary>
	/// Arguments passed to a handler for <see cref="Infragistics.Win.UltraWinGrid.WordWriter.UltraGridWordWriter.InitializeRow"/>.
	/// </summary>
	public class WordWriterInitializeRowEventArgs : System.EventArgs
	{
		#region Private fields
		private UltraGridRow row;
		private bool skipRow;
		private ProcessRowParams processRowParams;
		#endregion Private fields

		#region Constructor

		/// <summary>
		/// The exporterHelper argument is not stored.
		/// </summary>
		internal WordWriterInitializeRowEventArgs(UltraGridExporterHelper exporterHelper, ProcessRowParams processRowParams, UltraGridRow row)
		{
			this.row = row;
			this.processRowParams = processRowParams;
			// By default the row is exported. Only a handler changes this.
			this.skipRow = false;
		}
		#endregion Constructor

		#region Public Methods and Properties

		#region Row

		/// <summary>
		/// Gets the <see cref="Infragistics.Win.UltraWinGrid.UltraGridRow"/> that is being processed.
		/// </summary>
		public UltraGridRow Row { get { return this.row; } }
		#endregion Row

		#region SkipRow
		/// <summary>
		/// Gets or sets a value indicating whether the current row should be skipped. 
		/// If currently processing a group row, this property allows the group
		/// row itself to be skipped, while the child rows of the group row will
		/// still be processed. The default value is false.
		/// </summary>
		public bool SkipRow
		{
			get { return this.skipRow; }
			set { this.skipRow = value; }
		}


		#endregion //SkipRow

		#region SkipDescendants
		/// <summary>
		/// Gets or sets a value indicating whether the descendants of the current row should be skipped. 
		/// If currently processing a band 0 row, this skips any existing group and band 1 rows.
		/// If currently processing a group row, this skips any band 0 rows within the group, as well
		/// as any child band 1 rows and nested groups. The default value is false.
		/// </summary>
		public bool SkipDescendants
		{
			// Reads and writes go to the stored processRowParams, so the flag a handler sets is
			// what the row processor sees.
			get { return this.processRowParams.SkipDescendants; }
			set { this.processRowParams.SkipDescendants = value; }
		}


		#endregion //SkipDescendants

		#region SkipSiblings
		/// <summary>
		/// Gets or sets a value indicating whether the current row and its siblings should be skipped. 
		/// If currently processing a band 0 row, this skips the remaining band 0 rows within the parent
		/// group row or all band 0 rows at the top level if the parent is null. And this stops the
		/// export. If currently processing a group row, this skips the remaining sibling group rows 
		/// within the parent group row or all sibling group rows at the top level if the parent is null.
		/// The set operation may only set to true. The default value is false.
		/// </summary>
		public bool SkipSiblings
		{
			// The value is passed through unchanged. This class itself does not enforce true-only.
			get { return this.processRowParams.SkipSiblings; }
			set { this.processRowParams.SkipSiblings = value; }
		}


		#endregion //SkipSiblings

		#region TerminateExport
		/// <summary>
		/// This property stops the current export process immediately.
		/// </summary>
		public bool TerminateExport
		{
			// Like the skip flags, this is kept only in processRowParams.
			get { return this.processRowParams.TerminateExport; }
			set { this.processRowParams.TerminateExport = value; }
		}
		#endregion //TerminateExport

		#endregion Public Methods and Properties
	}

	/// <summary>
	/// Arguments passed to a handler for <see cref="Infragistics.Win.UltraWinGrid.WordWriter.UltraGridWordWriter.ExportEnding"/>.
	/// </summary>
	public class ExportEndingEventArgs : System.EventArgs
	{
		#region Private fields

		/// <summary>
		/// The field spells it "cancelled", while the public property is Canceled.
		/// </summary>
		private bool cancelled;
		private WordDocumentWriter wordDocumentWriter;

		#endregion // Private fields

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="ExportEndingEventArgs"/> class.
		/// </summary>
		/// <param name="cancelled">A flag to indicate if the export was canceled.</param>
		/// <param name="wordDocumentWriter">DocumentWriter for events.</param>
		public ExportEndingEventArgs(bool cancelled, WordDocumentWriter wordDocumentWriter)
		{
			this.cancelled = cancelled;
			this.wordDocumentWriter = wordDocumentWriter;
		}

		#endregion // Constructor

		#region Public Methods and Properties

		/// <summary>
		/// Gets a value to indicate if the export was cancelled.
		/// </summary>
		public bool Canceled
		{
			get
			{
				return this.cancelled;
			}
		}

		/// <summary>
		/// Gets the <see cref="Infragistics.Documents.Word.WordDocumentWriter"/>
		/// to which export is being written.
		/// </summary>
		public WordDocumentWriter WordDocumentWriter
		{
			get
			{
				return this.wordDocumentWriter;
			}
		}

		#endregion // Public Methods and Properties
	}

	/// <summary>
	/// Arguments passed to a handler for <see cref="Infragistics.Win.UltraWinGrid.WordWriter.UltraGridWordWriter.ExportEnded"/>.
	/// </summary>
	public class ExportEndedEventArgs : System.EventArgs
	{
		#region Private fields

		private bool cancelled;

		#endregion // Private fields

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="ExportEndedEventArgs"/> 
		/// class.
		/// </summary>
		/// <param name="cancelled">A flag to indicate if the export was canceled.</param>
		public ExportEndedEventArgs(bool cancelled)
		{
			this.cancelled = cancelled;
		}

		#endregion // Constructor

		#region Public Methods and Properties

		/// <summary>
		/// Gets a value to indicate if the export was cancelled.
		/// </summary>
		public bool Canceled
		{
			get
			{
				return this.cancelled;
			}
		}

		#endregion // Public Methods and Properties
	}

	/// <summary>
	/// Base for the arguments passed to a <see cref="Infragistics.Win.UltraWinGrid.WordWriter.UltraGridWordWriter.QueryState"/> delegate 
	/// for <see cref="QueryStateType.DestinationTableCellExporting"/> query type.
	/// </summary>
	public abstract class TableCellExportingEventArgs : System.EventArgs
	{
		#region Private fields

		private object exportValue;
		private bool isExportValueSet;
		private WordTableCellSettings wordTableCellSettings;

		#endregion // Private fields

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="TableCellExportingEventArgs"/> class.
		/// </summary>
		/// <param name="wordTableCellSettings">An instance of <see cref="WordTableCellSettings"/> that describes the style of the exported table cell.</param>
		public TableCellExportingEventArgs(WordTableCellSettings wordTableCellSettings)
		{
			this.wordTableCellSettings = wordTableCellSettings;
		}

		#endregion // Constructor

		#region Abstract members

		/// <summary>
		/// Each subclass supplies the value exported when no handler assigns ExportValue.
		/// </summary>
		internal abstract object GetInitialExportValue { get; }

		#endregion // Abstract members

		#region Public Methods and Properties

		/// <summary>
		/// Gets or sets the destination value of this cell for the exported document.
		/// </summary>
		/// <remarks>
		/// Currently, exported values must be <see cref="string"/>, <see cref="DateTime"/>, or value that can be returned
		/// by <see cref="Type.GetTypeCode(Type)"/> and then processed by <see cref="Convert.ToString(object)"/>. Exported
		/// value may be null.
		/// </remarks>
		public object ExportValue
		{
			get
			{
				// The first read with no prior set stores the subclass's initial value through the
				// setter. Later reads return that same object even if the grid value changes, and
				// IsExportValueSet becomes true after a plain read.
				if (!isExportValueSet)
				{
					ExportValue = GetInitialExportValue;
				}

				return this.exportValue;
			}
			set
			{
				this.exportValue = value;
				// This is true even when null is assigned. A handler can export null on purpose,
				// and the initial value will not be fetched again.
				this.isExportValueSet = true;
			}
		}

		/// <summary>
		/// An instance of <see cref="WordTableCellSettings"/> that describes the style of the exported table cell.
		/// </summary>
		public WordTableCellSettings WordTableCellSettings
		{
			get
			{
				return this.wordTableCellSettings;
			}
		}

		/// <summary>
		/// This is true once ExportValue has been either read or assigned, not only after a handler
		/// assigned it.
		/// </summary>
		internal bool IsExportValueSet
		{
			get
			{
				return this.isExportValueSet;
			}
		}

		#endregion // Public Methods and Properties
	}

	/// <summary>
	/// Arguments passed to a <see cref="Infragistics.Win.UltraWinGrid.WordWriter.UltraGridWordWriter.QueryState"/> delegate 
	/// for <see cref="QueryStateType.DestinationTableCellExporting"/> and <see cref="CellExportingEventHandler"/> event.
	/// </summary>
	public class CellExportingEventArgs : TableCellExportingEventArgs
	{
		#region Private fields

		private UltraGridRow gridRow;
		private UltraGridColumn gridColumn;

		#endregion // Private fields

		#region  Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="CellExportingEventArgs"/> class.
		/// </summary>
		/// <param name="gridRow">The row of the cell being exported.</param>
		/// <param name="gridColumn">The column of the cell being exported.</param>
		/// <param name="wordTableCellSettings">An instance of <see cref="WordTableCellSettings"/> that describes the style of the exported table cell.</param>
		public CellExportingEventArgs(
			UltraGridRow gridRow, UltraGridColumn gridColumn, WordTableCellSettings wordTableCellSettings)
			: base(wordTableCellSettings)
		{
			this.gridRow = gridRow;
			this.gridColumn = gridColumn;
		}

		#endregion // Constructor

		#region Public Methods and Properties

		/// <summary>
		/// Gets the row of the cell being exported.
		/// </summary>
		public UltraGridRow GridRow
		{
			get
			{
				return this.gridRow;
			}
		}

		/// <summary>
		/// Gets the column of the cell being exported.
		/// </summary>
		public UltraGridColumn GridColumn
		{
			get
			{
				return this.gridColumn;
			}
		}

		/// <summary>
		/// Gets the cell value being exported.
		/// </summary>
		public object CellValue
		{
			get
			{
				// The value is read from the row on every call, not captured when the args are
				// built.
				return this.gridRow.GetCellValue(this.gridColumn);
			}
		}

		internal override object GetInitialExportValue
		{
			get
			{
				// The default export is the raw cell value, not its displayed text.
				return this.CellValue;
			}
		}

		#endregion // Public Methods and Properties
	}

	/// <summary>
	/// Arguments passed to a <see cref="Infragistics.Win.UltraWinGrid.WordWriter.UltraGridWordWriter.QueryState"/> delegate 
	/// for <see cref="QueryStateType.DestinationTableCellExporting"/> and <see cref="HeaderCellExportingEventHandler"/> event.
	/// </summary>
	public class HeaderCellExportingEventArgs : TableCellExportingEventArgs
	{
		#region Private fields

		private HeaderBase gridHeader;

		private HeaderTypes headerType;

		#endregion // Private fields

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="HeaderCellExportingEventArgs"/> class.
		/// </summary>
		/// <param name="gridHeader">The header of the cell being exported.</param>
		/// <param name="headerType">One of the <see cref="HeaderTypes"/> values indicating a type of the header of the cell being exported.</param>
		/// <param name="wordTableCellSettings">An instance of <see cref="WordTableCellSettings"/> that describes the style of the exported table cell.</param>
		public HeaderCellExportingEventArgs(
			HeaderBase gridHeader, HeaderTypes headerType, WordTableCellSettings wordTableCellSettings)
			: base(wordTableCellSettings)
		{
			this.gridHeader = gridHeader;
			this.headerType = headerType;
		}

		#endregion // Constructor

		#region Public Methods and Properties

		/// <summary>
		/// Gets a header of the cell being exported.
		/// </summary>
		public HeaderBase GridHeader
		{
			get
			{
				return this.gridHeader;
			}
		}

		/// <summary>
		/// Gets one of the <see cref="HeaderTypes"/> values indicating a type of the header of the cell being exported.
		/// </summary>
		public HeaderTypes HeaderType
		{
			get
			{
				return this.headerType;
			}
		}

		#endregion // Public Methods and Properties

		#region Overrides

		internal override object GetInitialExportValue
		{
			get
			{
				// By default a header exports its caption.
				return this.gridHeader.Caption;
			}
		}

		#endregion // Overrides
	}

	/// <summary>
	/// Encapsulates the event data for <see cref="UltraGridWordWriter.HeaderRowExporting"/> event.
	/// </summary>
	public class HeaderRowExportingEventArgs : System.ComponentModel.CancelEventArgs
	{
		#region Private fields

		private UltraGridBand band;

		#endregion // Private fields

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="HeaderRowExportingEventArgs"/> class.
		/// </summary>
		/// <param name="band">The band that's about to be exported.</param>
		public HeaderRowExportingEventArgs(UltraGridBand band)
		{
			this.band = band;
		}

		#endregion // Constructor

		#region Public Methods and Properties

		/// <summary>
		/// Gets the band that's about to be exported.
		/// </summary>
		public UltraGridBand Band
		{
			get
			{
				return band;
			}
		}

		#endregion // Public Methods and Properties
	}

	/// <summary>
	/// Arguments passed to a <see cref="Infragistics.Win.UltraWinGrid.WordWriter.UltraGridWordWriter.QueryState"/> delegate 
	/// for <see cref="QueryStateType.DestinationTableCellExporting"/> and <see cref="SummaryCellExportingEventHandler"/> event.
	/// </summary>
	/// <remarks>
	/// An instance of <see cref="SummaryValue"/> provided by the notification is disposable and must not be disposed of
	/// when handling the notification.
	/// </remarks>
	public class SummaryCellExportingEventArgs : TableCellExportingEventArgs
	{
		#region Private fields

		private SummaryValue summaryValue;

		private int summaryLevel;

		#endregion // Private fields

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="SummaryCellExportingEventArgs"/> class.
		/// </summary>
		/// <param name="summaryValue">The summary value of the cell being exported.</param>
		/// <param name="summaryLevel">The summary level of the cell being exported.</param>
		/// <param name="wordTableCellSettings">An instance of <see cref="WordTableCellSettings"/> that describes the style of the exported table cell.</param>
		public SummaryCellExportingEventArgs(
			SummaryValue summaryValue, int summaryLevel, WordTableCellSettings wordTableCellSettings)
			: base(wordTableCellSettings)
		{
			this.summaryValue = summaryValue;
			this.summaryLevel = summaryLevel;
		}

		#endregion // Constructor

		#region Public Methods and Properties

		/// <summary>
		/// Gets the exported <see cref="SummaryValue">summary value</see>.
		/// </summary>
		public SummaryValue SummaryValue
		{
			get
			{
				return this.summaryValue;
			}
		}

		/// <summary>
		/// Gets the <see cref="UltraGridSummaryRow.SummaryLevel">summary level</see> of the exported
		/// <see cref="SummaryValue">summary value</see>.
		/// </summary>
		public int SummaryLevel
		{
			get
			{
				return this.summaryLevel;
			}
		}

		#endregion // Public Methods and Properties

		#region Internal Methods and Properties

		internal override object GetInitialExportValue
		{
			get
			{
				// By default a summary exports its summary text, not the underlying numeric value.
				return this.summaryValue.SummaryText;
			}
		}

		#endregion // Internal Methods and Properties
	}

	/// <summary>
	/// Encapsulates the event data for <see cref="UltraGridWordWriter.SummaryRowExporting"/> event.
	/// </summary>
	public class SummaryRowExportingEventArgs : System.ComponentModel.CancelEventArgs
	{
		#region Private fields

		private UltraGridSummaryRow gridSummaryRow;

		#endregion // Private fields

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="SummaryRowExportingEventArgs"/> class.
		/// </summary>
		/// <param name="gridSummaryRow">The summary row that's about to be exported.</param>
		public SummaryRowExportingEventArgs(UltraGridSummaryRow gridSummaryRow)
		{
			this.gridSummaryRow = gridSummaryRow;
		}

		#endregion // Constructor

		#region Public Methods and Properties

		/// <summary>
		/// Gets the summary row that's about to be exported.
		/// </summary>
		public UltraGridSummaryRow GridSummaryRow
		{
			get
			{
				return gridSummaryRow;
			}
		}

		#endregion // Public Methods and Properties
	}

    /// <summary>
    /// Encapsulates the event data for <see cref="UltraGridWordWriter.RowExporting"/> event.
    /// </summary>
    public class RowExportingEventArgs : System.ComponentModel.CancelEventArgs
    {
        #region Private Members
        UltraGridRow gridRow;
        #endregion //Private Members

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see 
        /// cref="RowExportingEventArgs"/> class.
        /// </summary>
        /// <param name="gridRow">The grid row that is about to be exported.</param>
        public RowExportingEventArgs(UltraGridRow gridRow)
            : base(false) 
        {
            this.gridRow = gridRow;
        }


        #endregion //Constructor

        #region Public Properties
        /// <summary>
        /// Gets the instance of the <see cref="UltraGridRow"/> that is about to 
        /// be exported.
        /// </summary>
        public UltraGridRow GridRow
        {
            get
            {
                return this.gridRow;
            }
        }

        #endregion //Public Properties
    }
}
