/*
 * Adapts the grid's exporter interfaces to an UltraGridWordWriter: each begin, per-row and end
 * call goes to the writer's internal methods with this helper passed along, so the writer can
 * reach the state kept for one export. That state is a stack of ExportedGridRowInfo entries,
 * created on first access, and a flag that tells whether the Word document writer was created by
 * the exporter or supplied by the caller. The asynchronous members return a localized document
 * type name, pass export layout setup to the writer and report its AutoSizeColumns setting.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Infragistics.Win.UltraWinGrid;
using System.Drawing.Imaging;
using Infragistics.Documents.Word;
using Infragistics.Win.UltraWinFormattedText;
using Infragistics.Win.UltraWinFormattedText.WordWriter;
using Infragistics.Win.UltraWinToolTip;
using Infragistics.Shared;
using System.Windows.Forms;
using Infragistics.Win.UltraWinGrid.WordWriter;

namespace Infragistics.Win.UltraWinGrid.WordWriter
{
	#region UltraGridExporterHelper

	/// <summary>
	/// An internal class that implements the IUltraGridExporter interface.
	/// </summary>
	internal class UltraGridExporterHelper : IUltraGridExporterAsynch, IUltraGridExporter
	{
		#region Private variables

		private UltraGridWordWriter ultraGridWordWriter;
		private bool wordDocumentWriterWasCreatedByExporter;
		private Stack<ExportedGridRowInfo> exportedGridRowInfoStack;

		#endregion // Private variables

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="UltraGridExporterHelper"/> class.
		/// </summary>
		/// <param name="ultraGridWordWriter">The <see cref="UltraGridWordWriter"/> instance to displatch calls to.</param>
		/// <param name="wordDocumentWriterWasCreatedByExporter">Indicates whether <see cref="WordDocumentWriter"/> instance was created by the exporter or supplied by the user.</param>
		public UltraGridExporterHelper(UltraGridWordWriter ultraGridWordWriter, bool wordDocumentWriterWasCreatedByExporter)
		{
			// A null writer is rejected up front because every interface member dereferences it.
			if (ultraGridWordWriter == null)
			{
				throw new ArgumentNullException("ultraGridWordWriter");
			}

			this.ultraGridWordWriter = ultraGridWordWriter;
			this.wordDocumentWriterWasCreatedByExporter = wordDocumentWriterWasCreatedByExporter;
		}

		#endregion // Constructor	

		#region Private/Internal Methods and Properties

		/// <summary>
		/// Created on first access, so an export that never uses the stack allocates nothing.
		/// </summary>
		internal Stack<ExportedGridRowInfo> ExportedGridRowInfoStack
		{
			get
			{
				if (this.exportedGridRowInfoStack == null)
				{
					this.exportedGridRowInfoStack = new Stack<ExportedGridRowInfo>();
				}

				return exportedGridRowInfoStack;
			}
		}

		internal bool WordDocumentWriterWasCreatedByExporter
		{
			get
			{
				return this.wordDocumentWriterWasCreatedByExporter;
			}
		}
		#endregion // Private/Internal Methods and Properties

		#region IUltraGridExporter Members

		void IUltraGridExporter.BeginExport(UltraGridLayout exportLayout, RowsCollection rows)
		{
			this.ultraGridWordWriter.BeginExportInternal(this, exportLayout, rows);
		}

		void IUltraGridExporter.ProcessRow(UltraGridRow row, ProcessRowParams processRowParams)
		{
			this.ultraGridWordWriter.ProcessGridRowInternal(this, row, processRowParams);
		}

		void IUltraGridExporter.EndExport(bool cancelled)
		{
			this.ultraGridWordWriter.EndExportInternal(this, cancelled);
		}

		#endregion

		#region IUltraGridExporterAsynch Members

		string IUltraGridExporterAsynch.ExportDocumentType
		{
			get 
			{
				// Looked up in the shared string resources on each read instead of being stored.
				return Infragistics.Shared.SR.GetString("AsynchronousExportDocumentType");
			}
		}

		void IUltraGridExporterAsynch.InitializeExportLayout(UltraGridLayout exportLayout)
		{
			this.ultraGridWordWriter.InitializeExportLayoutInternal(exportLayout);
		}

		bool IUltraGridExporterAsynch.ShouldAutoSizeColumns
		{
			get
			{
				// Read from the writer on each access, so the value is the writer's setting at the
				// moment the grid asks for it.
				return this.ultraGridWordWriter.AutoSizeColumns;
			}
		}

		#endregion
	}

	#endregion // UltraGridExporterHelper
}
