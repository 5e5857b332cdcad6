using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters;
using System.Runtime.Serialization.Formatters.Binary;
using System.Runtime.Serialization.Formatters.Soap;
using Infragistics.Shared;
using Infragistics.Shared.Serialization;
using Infragistics.Win;
using Infragistics.Win.UltraWinDataSource.Serialization;
using Infragistics.Win.UltraWinDataSource.Design;

namespace Infragistics.Win.UltraWinDataSource
{
	/// <summary>
	/// The UltraDataSource enables data binding of a dataset of relational tables (similar to a DataSet) to ultrawingrid so that editing of the data is enabled and the ultradatasource is kept current.
	/// </summary>
	[ToolboxBitmap(typeof( UltraDataSource ), "ToolboxBitmaps.CLR2.UltraDataSource.png")]
	[LicenseProvider( typeof( UltraLicenseProvider ) )]
	[Designer("Infragistics.Win.UltraWinDataSource.Design.UltraDataSourceDesigner, Fensarix.Win.v21.2.Design, Version=21.2.20212.77, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb")]
	[DefaultProperty("Band")]
	[DefaultEvent("CellDataRequested")]
	[LocalizedDescription("LD_UltraDataSource")]
    [ToolboxItemFilter("System.Windows.Forms", ToolboxItemFilterType.Allow)]
	[UltraLicense("UltraDataSource")]
	public class UltraDataSource : Infragistics.Win.UltraComponentBase,
								   ISupportInitialize,
								   Infragistics.Shared.IUltraLicensedComponent,
								   IListSource,
                                   IDataSourceDesignInfo,
								   ICurrencyManagerProvider,
								   IUltraPropertyPageDialogComponent
	{
		#region Private Variables
		
		Infragistics.Shared.UltraLicense license;

		// event manager
		private DataSourceEventManager eventManager;

		// event notification instances
		private static readonly object EVENT_CELLDATAREQUESTED = new object();
		private static readonly object EVENT_CELLDATAUPDATING = new object();
		private static readonly object EVENT_CELLDATAUPDATED = new object();
		private static readonly object EVENT_INITIALIZEDATAROW = new object();
		private static readonly object EVENT_INITIALIZEROWSCOLLECTION = new object();
		private static readonly object EVENT_ROWADDING = new object();
		private static readonly object EVENT_ROWADDED = new object();
		private static readonly object EVENT_ROWDELETING = new object();
		private static readonly object EVENT_ROWDELETED = new object();
		private static readonly object EVENT_ROWBEGINEDIT = new object();
		private static readonly object EVENT_ROWENDEDIT = new object();
		private static readonly object EVENT_ROWCANCELEDIT = new object();

        internal const string DEFAULT_ROOTBAND_KEY = "Band 0";

		// all rows
		private UltraDataRowsCollection rows;

		// root band
		private UltraDataBand band;

		// options
		private bool allowAdd = true;
		private bool allowDelete = true;
		private bool readOnly;
		private bool useBindingSource = true;

		private bool isInitializing;

        // To increase performance it's helpful to turn off notifications when deserializing the UDS.
        private bool designModeOverrideFlag;

		private SubObjectPropChangeEventHandler subObjectPropChangeHandler;

		// Number of times the binding notifications have been suspended.
		private int bindingNotificationsSuspendedCount = 0;

        internal Hashtable notificationsSuspended_RowCollections;

		// When IListSource.GetList is first called, we need to make sure it returns a valid list. For
		// root band we need to return the rows collection. If the rows collection is empty, the grid
		// won't set the band correctly(the grid's band remains band 0 which may not be correct because
		// it could be actually a child band). We need to return a non empty list somehow.
		//
		internal UltraDataRowsCollection dummyRowsCollection;

        private UltraDataSource.UDSBindingSource bindingSource = null;

        // BindingContext returned for the ICurrencyManagerProvider interface if UseBindingSource is false.
        private BindingContext bindingContext;

        // Keeps track of whether we were initializing before a property page transaction began, so
        // the value can be reverted after the transaction is complete.
        private bool originalInitializing;
        #endregion //Private Variables

        #region SaveAs/LoadFrom

        /// <summary>
        /// Saves the data source to xml file with the data.
        /// </summary>
        /// <param name="filename">File name.</param>
        public void SaveAsXml( string filename )
        {
            this.SaveAsXml( filename, true );
        }

		/// <summary>
		/// Saves the data source to xml file with the data.
		/// </summary>
		/// <param name="filename">File name.</param>
		/// <param name="includeData">Indicates whether the data should be saved along with the schema.</param>
		public void SaveAsXml( string filename, bool includeData )
		{
			FileStream fileStream = new FileStream( filename, FileMode.Create, FileAccess.Write );
			try
			{
				fileStream.SetLength( 0 );
				this.SaveAsXmlHelper( fileStream, includeData );
			}
			finally
			{
				fileStream.Close( );
			}
		}

        /// <summary>
        /// Saves the data source to a stream with the data.
        /// </summary>
        /// <param name="stream">The stream.</param>
        /// <param name="includeData">Indicates whether the data should be saved along with the schema.</param>
        public void SaveAsXml( Stream stream, bool includeData )
        {
            this.SaveAsXmlHelper( stream, includeData );
        }
 
		/// <summary>
        /// Saves the data source to a stream along with the data.
		/// </summary>
		/// <param name="stream">The stream.</param>
		public void SaveAsXml( Stream stream )
		{
			this.SaveAsXml( stream, true );
		}

		/// <summary>
		/// Loads the data source from the specified XML stream.
		/// </summary>
		/// <param name="stream">The stream containing the XML representation of the data source.</param>
		/// <param name="includeData">Indicates whether the data should be loaded along with the schema.</param>
		public void LoadFromXml( Stream stream, bool includeData )
		{
			this.LoadFromXmlHelper( stream, includeData );
		}

		/// <summary>
		/// Loads the data source from the specified XML stream.
		/// </summary>
		/// <param name="stream">The stream containing the XML representation of the data source.</param>
		public void LoadFromXml( Stream stream )
		{
			this.LoadFromXml( stream, true );
		}

		/// <summary>
		/// Loads the data source from the specified XML file.
		/// </summary>
		/// <param name="filename">The file containing the XML representation of the data source.</param>
		/// <param name="includeData">Indicates whether the data should be loaded along with the schema.</param>
		public void LoadFromXml( string filename, bool includeData )
		{
			FileStream fileStream = new FileStream( filename, FileMode.Open, FileAccess.Read );
			try
			{
				this.LoadFromXmlHelper( fileStream, includeData );
			}
			finally
			{
				fileStream.Close( );
			}
		}

		/// <summary>
		/// Loads the data source from the specified XML file.
		/// </summary>
		/// <param name="filename">The file containing the XML representation of the data source.</param>
		public void LoadFromXml( string filename )
		{
			this.LoadFromXml( filename, true );
		}		

		/// <summary>
		/// Helper method for saving the data source as xml to a file.
		/// </summary>
		/// <param name="stream">A stream.</param>
		/// <param name="includeData">Indicates whether to include data as part of the save.</param>
		private void SaveAsXmlHelper( Stream stream, bool includeData )
		{
			if ( stream == null )
				throw new ArgumentNullException( SR.GetString(null, "LE_V2_Exception_39"),
					SR.GetString(null, "LE_V2_Exception_40") );

			IFormatter formatter = this.CreateSoapFormatter();

			ObjectStreamer ss = this.CreateObjectStreamer( includeData );

			// Do the serialization (actually we are serializing a surrogate object as opposed to
			// the actual object itself
			//
			formatter.Serialize( stream, ss );
		}

		/// <summary>
		/// Helper method for loading the data source from an xml source.
		/// <param name="stream">A stream.</param>
		/// <param name="includeData">Indicates whether to include data as part of the loading.</param>
		/// </summary>
		private void LoadFromXmlHelper( Stream stream, bool includeData )
		{
			if ( stream == null )
				throw new ArgumentNullException( SR.GetString(null, "LE_V2_Exception_39"),
					SR.GetString(null, "LE_V2_Exception_40") ); 

			// Create the deserializer
			//
			IFormatter formatter = this.CreateSoapFormatter();
            formatter.Binder = new Infragistics.Win.UltraWinDataSource.Serialization.Binder();

			//Deserialize the data
			//
			ObjectStreamer ss = (ObjectStreamer)(formatter.Deserialize( stream ) as ObjectStreamer );
		
			if ( this.rows != null )
				this.Rows.Clear( );

			// Populate our members.
			//
			this.LoadHelper( ss, includeData );

		}

		/// <summary>
		/// Helper method to create a soap formatter.
		/// </summary>
		/// <returns></returns>
		private IFormatter CreateSoapFormatter( )
		{
			SoapFormatter formatter = new SoapFormatter(  );
			formatter.AssemblyFormat = FormatterAssemblyStyle.Simple;
			return formatter;
		}
		#endregion // SaveAs/LoadFrom
		

		#region Constructor
		/// <summary>
		/// Constructs a new <see cref="UltraDataSource"/>.
		/// </summary>
		public UltraDataSource()
		{
			try
			{
				//License license manager validation
				this.license = LicenseManager.Validate( typeof( UltraDataSource ), this ) as UltraLicense;
			}
			catch ( FileNotFoundException )
			{

			}
		}
		
		/// <summary>
		/// Constructs a new <see cref="UltraDataSource"/>.
		/// </summary>
		/// <param name="container">The container for the component.</param>
		public UltraDataSource( System.ComponentModel.IContainer container ) : this()
		{
			if ( container != null )
				container.Add( this );
		}
		#endregion // Constructor
		
		#region Public Events
		/// <summary>
		/// Occurs when data is requested for a specified cell.  
		/// </summary>
		[LocalizedDescription("LD_UltraDataSource_E_CellDataRequested")]
		public event CellDataRequestedEventHandler CellDataRequested
		{
			add
			{
				this.Events.AddHandler( UltraDataSource.EVENT_CELLDATAREQUESTED, value );
			}
			remove
			{
				this.Events.RemoveHandler( UltraDataSource.EVENT_CELLDATAREQUESTED, value );
			}
		}
		
		/// <summary>
		/// Occurs when the cell's value is changing.  Return true in the Cancel property to cancel the update.
		/// </summary>
		[LocalizedDescription("LD_UltraDataSource_E_CellDataUpdating")]
		public event CellDataUpdatingEventHandler CellDataUpdating
		{
			add
			{
				this.Events.AddHandler( UltraDataSource.EVENT_CELLDATAUPDATING, value );
			}
			remove
			{
				this.Events.RemoveHandler( UltraDataSource.EVENT_CELLDATAUPDATING, value );
			}
		}
		
		/// <summary>
		/// Occurs when the cell is updated with new data.  
		/// </summary>
		[LocalizedDescription("LD_UltraDataSource_E_CellDataUpdated")]
		public event CellDataUpdatedEventHandler CellDataUpdated
		{
			add
			{
				this.Events.AddHandler( UltraDataSource.EVENT_CELLDATAUPDATED, value );
			}
			remove
			{
				this.Events.RemoveHandler( UltraDataSource.EVENT_CELLDATAUPDATED, value );
			}
		}
		
		/// <summary>
		/// Occurs when a data row is initialized.
		/// </summary>
		[LocalizedDescription("LD_UltraDataSource_E_InitializeDataRow")]
		public event InitializeDataRowEventHandler InitializeDataRow
		{
			add
			{
				this.Events.AddHandler( UltraDataSource.EVENT_INITIALIZEDATAROW, value );
			}
			remove
			{
				this.Events.RemoveHandler( UltraDataSource.EVENT_INITIALIZEDATAROW, value );
			}
		}
		
		/// <summary>
		/// Occurs when a rows collection is initialized.
		/// </summary>
		[LocalizedDescription("LD_UltraDataSource_E_InitializeRowsCollection")]
		public event InitializeRowsCollectionEventHandler InitializeRowsCollection
		{
			add
			{
				this.Events.AddHandler( UltraDataSource.EVENT_INITIALIZEROWSCOLLECTION, value );
			}
			remove
			{
				this.Events.RemoveHandler( UltraDataSource.EVENT_INITIALIZEROWSCOLLECTION, value );
			}
		}
		
		/// <summary>
		/// Occurs when a new row is about to be added.  
		/// </summary>
		[LocalizedDescription("LD_UltraDataSource_E_RowAdding")]
		public event RowAddingEventHandler RowAdding
		{
			add
			{
				this.Events.AddHandler( UltraDataSource.EVENT_ROWADDING, value );
			}
			remove
			{
				this.Events.RemoveHandler( UltraDataSource.EVENT_ROWADDING, value );
			}
		}
		
		/// <summary>
		/// Occurs after a new row is added.  
		/// </summary>
		[LocalizedDescription("LD_UltraDataSource_E_RowAdded")]
		public event RowAddedEventHandler RowAdded
		{
			add
			{
				this.Events.AddHandler( UltraDataSource.EVENT_ROWADDED, value );
			}
			remove
			{
				this.Events.RemoveHandler( UltraDataSource.EVENT_ROWADDED, value );
			}
		}
		
		/// <summary>
		/// Occurs when the row is being deleted.  Return true in the Cancel property to cancel the delete.
		/// </summary>
		[LocalizedDescription("LD_UltraDataSource_E_RowDeleting")]
		public event RowDeletingEventHandler RowDeleting
		{
			add
			{
				this.Events.AddHandler( UltraDataSource.EVENT_ROWDELETING, value );
			}
			remove
			{
				this.Events.RemoveHandler( UltraDataSource.EVENT_ROWDELETING, value );
			}
		}
		
		/// <summary>
		/// Occurs after the row is deleted.  
		/// </summary>
		[LocalizedDescription("LD_UltraDataSource_E_RowDeleted")]
		public event RowDeletedEventHandler RowDeleted
		{
			add
			{
				this.Events.AddHandler( UltraDataSource.EVENT_ROWDELETED, value );
			}
			remove
			{
				this.Events.RemoveHandler( UltraDataSource.EVENT_ROWDELETED, value );
			}
		}
		
		/// <summary>
		/// Occurs when the row enters edit state.  
		/// </summary>
		[LocalizedDescription("LD_UltraDataSource_E_RowBeginEdit")]
		public event RowBeginEditEventHandler RowBeginEdit
		{
			add
			{
				this.Events.AddHandler( UltraDataSource.EVENT_ROWBEGINEDIT, value );
			}
			remove
			{
				this.Events.RemoveHandler( UltraDataSource.EVENT_ROWBEGINEDIT, value );
			}
		}
		
		/// <summary>
		/// Occurs when the row is validating row either because an edited cell is validating or row is being updated.  
		/// </summary>
		[LocalizedDescription("LD_UltraDataSource_E_RowEndEdit")]
		public event RowEndEditEventHandler RowEndEdit
		{
			add
			{
				this.Events.AddHandler( UltraDataSource.EVENT_ROWENDEDIT, value );
			}
			remove
			{
				this.Events.RemoveHandler( UltraDataSource.EVENT_ROWENDEDIT, value );
			}
		}
		
		/// <summary>
		/// Occurs when the row is canceling the edit.  
		/// </summary>
		[LocalizedDescription("LD_UltraDataSource_E_RowCancelEdit")]
		public event RowCancelEditEventHandler RowCancelEdit
		{
			add
			{
				this.Events.AddHandler( UltraDataSource.EVENT_ROWCANCELEDIT, value );
			}
			remove
			{
				this.Events.RemoveHandler( UltraDataSource.EVENT_ROWCANCELEDIT, value );
			}
		}
		#endregion //Public Events

		#region Event triggering methods

		// The "OnXXXXX" methods invoke the associated events.
		// Subclasses of UltraDataSource can override these methods to change
		// the default notification mechanism.
		//
		/// <summary>
		/// Called before the CellDataRequested event is generated.
		/// </summary>
		protected virtual void OnCellDataRequested(CellDataRequestedEventArgs e)
		{
			CellDataRequestedEventHandler eh = (CellDataRequestedEventHandler)this.Events[ UltraDataSource.EVENT_CELLDATAREQUESTED ];
			if ( eh != null )
				eh( this, e );
		}
		
		/// <summary>
		/// Called before the CellDataUpdating event is generated.
		/// </summary>
		protected virtual void OnCellDataUpdating(CellDataUpdatingEventArgs e)
		{
			CellDataUpdatingEventHandler eh = (CellDataUpdatingEventHandler)this.Events[ UltraDataSource.EVENT_CELLDATAUPDATING ];
			if ( eh != null )
				eh( this, e );
		}
		
		/// <summary>
		/// Called after the CellDataUpdated event is generated.
		/// </summary>
		protected virtual void OnCellDataUpdated(CellDataUpdatedEventArgs e)
		{
			CellDataUpdatedEventHandler eh = (CellDataUpdatedEventHandler)this.Events[ UltraDataSource.EVENT_CELLDATAUPDATED ];
			if ( eh != null )
				eh( this, e );
		}
		
		/// <summary>
		/// Called before the InitializeDataRow event is generated.
		/// </summary>
		protected virtual void OnInitializeDataRow(InitializeDataRowEventArgs e)
		{
			InitializeDataRowEventHandler eh = (InitializeDataRowEventHandler)this.Events[ UltraDataSource.EVENT_INITIALIZEDATAROW ];
			if ( eh != null )
				eh( this, e );
		}
		
		/// <summary>
		/// Called before the InitializeRowsCollection event is generated.
		/// </summary>
		protected virtual void OnInitializeRowsCollection(InitializeRowsCollectionEventArgs e)
		{
			InitializeRowsCollectionEventHandler eh = (InitializeRowsCollectionEventHandler)this.Events[ UltraDataSource.EVENT_INITIALIZEROWSCOLLECTION ];
			if ( eh != null )
				eh( this, e );
		}
		
		/// <summary>
		/// Called before the RowAdding event is generated.
		/// </summary>
		protected virtual void OnRowAdding(RowAddingEventArgs e)
		{
			RowAddingEventHandler eh = (RowAddingEventHandler)this.Events[ UltraDataSource.EVENT_ROWADDING ];
			if ( eh != null )
				eh( this, e );
		}
		
		/// <summary>
		/// Called before the RowAdded event is generated.
		/// </summary>
		protected virtual void OnRowAdded(RowAddedEventArgs e)
		{
			RowAddedEventHandler eh = (RowAddedEventHandler)this.Events[ UltraDataSource.EVENT_ROWADDED ];
			if ( eh != null )
				eh( this, e );
		}
		
		/// <summary>
		/// Called before the RowDeleting event is generated.
		/// </summary>
		protected virtual void OnRowDeleting(RowDeletingEventArgs e)
		{
			RowDeletingEventHandler eh = (RowDeletingEventHandler)this.Events[ UltraDataSource.EVENT_ROWDELETING ];
			if ( eh != null )
				eh( this, e );
		}
		
		/// <summary>
		/// Called before the RowDeleted event is generated.
		/// </summary>
		protected virtual void OnRowDeleted(RowDeletedEventArgs e)
		{
			RowDeletedEventHandler eh = (RowDeletedEventHandler)this.Events[ UltraDataSource.EVENT_ROWDELETED ];
			if ( eh != null )
				eh( this, e );
		}
		
		/// <summary>
		/// Called before the RowBeginEdit event is generated.
		/// </summary>
		protected virtual void OnRowBeginEdit(RowBeginEditEventArgs e)
		{
			RowBeginEditEventHandler eh = (RowBeginEditEventHandler)this.Events[ UltraDataSource.EVENT_ROWBEGINEDIT ];
			if ( eh != null )
				eh( this, e );
		}
		
		/// <summary>
		/// Called before the RowEndEdit event is generated.
		/// </summary>
		protected virtual void OnRowEndEdit(RowEndEditEventArgs e)
		{
			RowEndEditEventHandler eh = (RowEndEditEventHandler)this.Events[ UltraDataSource.EVENT_ROWENDEDIT ];
			if ( eh != null )
				eh( this, e );
		}
		
		/// <summary>
		/// Called before the RowCancelEdit event is generated.
		/// </summary>
		protected virtual void OnRowCancelEdit(RowCancelEditEventArgs e)
		{
			RowCancelEditEventHandler eh = (RowCancelEditEventHandler)this.Events[ UltraDataSource.EVENT_ROWCANCELEDIT ];
			if ( eh != null )
				eh( this, e );
		}


		#endregion // Event triggering methods

		#region Should Serialize/Reset Methods

		/// <summary>
		/// Returns true if any of the properties of UltraDataSource has persistable values.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerialize( )
		{
			return this.ShouldSerializeAllowAdd( ) ||
				   this.ShouldSerializeAllowDelete( ) ||
				   this.ShouldSerializeReadOnly( ) || 
				   this.ShouldSerializeBand( );
		}
		
		/// <summary>
		/// Returns true if the <see cref="AllowAdd"/> property needs to be serialized.
		/// </summary>
		/// <returns>True if the <see cref="AllowAdd"/> property needs to be serialized.</returns>
		protected bool ShouldSerializeAllowAdd()
		{
			return !this.allowAdd;
		}
		
		/// <summary>
		/// Returns true if the <see cref="AllowDelete"/> property needs to be serialized.
		/// </summary>
		/// <returns>True if the <see cref="AllowDelete"/> property needs to be serialized.</returns>
		protected bool ShouldSerializeAllowDelete()
		{
			return !this.allowDelete;
		}
		
		/// <summary>
		/// Returns true if the <see cref="ReadOnly"/> property needs to be serialized.
		/// </summary>
		/// <returns>True if the <see cref="ReadOnly"/> property needs to be serialized.</returns>
		protected bool ShouldSerializeReadOnly()
		{
			return this.readOnly;
		}

		/// <summary>
		/// Returns true if the <see cref="Band"/> property needs to be serialized.
		/// </summary>
		/// <returns>True if the <see cref="Band"/> property needs to be serialized.</returns>
		protected bool ShouldSerializeBand()
		{
			return band != null && this.Band.ShouldSerialize( );
		}		
		
		/// <summary>
		/// Returns true if the <see cref="Rows"/> property needs to be serialized.
		/// </summary>
		/// <returns>True if the <see cref="Rows"/> property needs to be serialized.</returns>
		protected bool ShouldSerializeRows()
		{
			return rows != null && this.Rows.ShouldSerialize( );
		}
        
        /// <summary>
        /// Returns true if the <see cref="UseBindingSource"/> property needs to be serialized.
        /// </summary>
        /// <returns>True if the <see cref="UseBindingSource"/> property needs to be serialized.</returns>
        protected bool ShouldSerializeUseBindingSource( )
        {
            return !this.UseBindingSource;
        }

		/// <summary>
		/// Invokes ResetAllowAdd method.
		/// </summary>
		public void ResetAllowAdd()
		{
			this.AllowAdd = true;
		}
		
		/// <summary>
		/// Invokes ResetAllowDelete method.
		/// </summary>
		public void ResetAllowDelete()
		{
			this.AllowDelete = true;
		}
		
		/// <summary>
		/// Invokes ResetReadOnly method.
		/// </summary>
		public void ResetReadOnly()
		{
			this.ReadOnly = false;
		}

		/// <summary>
		/// Resets band.
		/// </summary>
		public void ResetBand( )
		{
			if ( this.band != null )
				this.band.Reset( );

			if ( this.rows != null )
				this.rows.Clear( );
		}

        /// <summary>
        /// Invokes ResetUseBindingSource method.
        /// </summary>
        public void ResetUseBindingSource( )
        {
            this.UseBindingSource = true;
        }

		/// <summary>
		/// Resets to the default state
		/// </summary>
		public void Reset( )
		{
			this.ResetAllowAdd( );
			this.ResetAllowDelete( );
			this.ResetReadOnly( );
			this.ResetBand( );
            this.ResetUseBindingSource( );
		}

		#endregion // Should Serialize/Reset Methods

		#region Properties

		#region Rows

		/// <summary>
		/// Returns the collection of data rows.
		/// </summary>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		[Browsable(false)]
		public UltraDataRowsCollection Rows
		{
			get
			{
				if ( this.rows == null )
				{
					this.rows = new UltraDataRootRowsCollection( this.Band );

					if ( ! this.isInitializing )
						this.rows.FireInitializeRowsCollection( );
				}

				return this.rows;
			}
		}
        #endregion // Rows

        #region Band

        /// <summary>
        /// Returns the band object associated with this data source.
        /// </summary>
        [DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
        [LocalizedDescription("LD_UltraDataSource_P_Band")]
        public UltraDataBand Band
        {
            get
            {
                if ( this.band == null )
                    this.band = new UltraDataRootBand( this, DEFAULT_ROOTBAND_KEY );                    

                return this.band;
            }
        }
        #endregion // Band
        
        #region AllowAdd

        /// <summary>
		/// Indicates whether you can add new rows.
		/// </summary>
		[LocalizedDescription("LD_UltraDataSource_P_AllowAdd")]
		[LocalizedCategory("LC_Behavior")]
		public bool AllowAdd
		{
			get
			{
				return this.allowAdd;
			}
			set
			{
				if ( this.allowAdd != value )
				{
					this.allowAdd = value;
					this.NotifyPropChange( PropertyIds.AllowAdd );
				}
			}
		}

		#endregion // AllowAdd
        
        #region AllowDelete

		/// <summary>
		/// Indicates whether you can delete rows.
		/// </summary>
		[LocalizedDescription("LD_UltraDataSource_P_AllowDelete")]
		[LocalizedCategory("LC_Behavior")]
		public bool AllowDelete
		{
			get
			{
				return this.allowDelete;
			}
			set
			{
				if ( this.allowDelete != value )
				{
					this.allowDelete = value;
					this.NotifyPropChange( PropertyIds.AllowDelete );
				}
			}
		}

		#endregion // AllowDelete
        
        #region ReadOnly

		/// <summary>
		/// Indicates whether the data in this data source  can only be read and cannot be modified. UltraGrid uses this
		/// property to determine whether edits are to be allowed.
		/// </summary>
		[LocalizedDescription("LD_UltraDataSource_P_ReadOnly")]
		[LocalizedCategory("LC_Behavior")]
		public bool ReadOnly
		{
			get
			{
				return this.readOnly;
			}
			set
			{
				if ( this.readOnly != value )
				{
					this.readOnly = value;
					this.NotifyPropChange( PropertyIds.ReadOnly );
				}
			}
		}

		#endregion // ReadOnly

		// This is read-only property. Tells whether the notifications are currently suspended.
		//
		#region BindingNotificationsSuspended

		/// <summary>
		/// Returns true if binding notifications have been suspended.
		/// </summary>
		[Browsable( false )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public bool BindingNotificationsSuspended
		{
			get
			{
				// Since we are storing a count, we need to compare to 0.
				// 
				return bindingNotificationsSuspendedCount > 0;
			}
		}

		#endregion // BindingNotificationsSuspended

		/// <summary>
		/// Gets the component's event manager.
		/// </summary>
		[Browsable( false )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public DataSourceEventManager EventManager
		{
			get
			{
				if ( this.eventManager == null )
					this.eventManager = new DataSourceEventManager( this );

				return this.eventManager;
			}
		}

		/// <summary>
		/// Returns the property change handler for subobjects that belong to this editor.
		/// </summary>
		protected SubObjectPropChangeEventHandler SubObjectPropChangeHandler
		{
			get
			{
				if ( null == this.subObjectPropChangeHandler )
					this.subObjectPropChangeHandler = new SubObjectPropChangeEventHandler( this.OnSubObjectPropChanged );

				return this.subObjectPropChangeHandler;
			}

			
		}
		#endregion // Properties

		#region Public Methods

		// ResetCachedValues allows one to refresh the cached values along with the
		// descriptions stored in the ultra data source. This is necessary when the underlying datasource
		// is changed on the fly.
		//
		/// <summary>
		/// This method clears all cached data in the UltraDataSource. This in turn will force re-pulling of data 
		/// from the underlying data source or invoking of any event when UltraDataSource needs to get the data.
		/// </summary>
		public void ResetCachedValues( )
		{
			this.ResetCachedValues( null, null );
		}

		#region Suspend & Resume
		
		/// <summary>
		/// Suspends all data binding notifications. To resume notifications call <see cref="ResumeBindingNotifications()"/> method.
		/// </summary>
		public void SuspendBindingNotifications( )
		{
			if ( ! this.BindingNotificationsSuspended )
			{
				this.notificationsSuspended_RowCollections = new System.Collections.Hashtable( );
			}

			this.bindingNotificationsSuspendedCount++;
		}

		/// <summary>
		/// Resumes data binding notifications. Same as calling <see cref="ResumeBindingNotifications(bool)"/> with a true parameter.
		/// </summary>
		public void ResumeBindingNotifications( )
		{
			this.ResumeBindingNotifications( true );
		}

		/// <summary>
		/// Resumes data binding notifications.
		/// </summary>
		/// <param name="fireNotifications">This parameter indicates whether to notify of any changes that happened 
		/// while the notifications were suspended.</param>
		public void ResumeBindingNotifications( bool fireNotifications )
		{
			// Since we are storing a count, we need to check if we have to send the notifications to our consumers.
			//
			if ( this.BindingNotificationsSuspended )
				this.bindingNotificationsSuspendedCount--;

			// For all the rows collections that we suspended notifications for, bubble up changes to the source
			// by calling FireBindingList_Reset to make sure that the changes that were made while notifications
			// were suspended are reflected by the source.
			// 
			if ( ! this.BindingNotificationsSuspended && null != this.notificationsSuspended_RowCollections )
			{
				if ( fireNotifications )
				{
					System.Collections.IDictionaryEnumerator enumer = 
						this.notificationsSuspended_RowCollections.GetEnumerator( );

					while ( enumer.MoveNext( ) )
					{
						UltraDataRowsCollection coll = (UltraDataRowsCollection)enumer.Key;
						if ( null != coll && coll.IsStillValid )
							coll.FireBindingList_Reset( );
					}
				}

				this.notificationsSuspended_RowCollections.Clear( );
				this.notificationsSuspended_RowCollections = null;
			}
		}
		#endregion // Suspend & Resume
		
		#region GetBandByKey

		/// <summary>
		/// Gets the band from the specified key.
		/// </summary>
		/// <param name="key">The band key.</param>
		/// <returns></returns>
		public UltraDataBand GetBandByKey( string key )
		{
			return this.GetBandByKey( this.Band, key );
		}
		#endregion // GetBandByKey
		
		#region GetBandByKey
		private UltraDataBand GetBandByKey( UltraDataBand band, string key )
		{
			// if this band has the key, return this band
			if ( band.Key == key )
				return band;

			// iterate thru its children and look thru them
			foreach ( UltraDataBand childBand in band.ChildBands )
			{
				UltraDataBand aBand = this.GetBandByKey( childBand, key );
				
				// if found, return
				if ( aBand != null )
					return aBand;
			}

			// Didn't find it. Return null.
			return null;
		}
		#endregion // GetBandByKey

		#region LoadFromBinary

		/// <summary>
		/// Loads the data source from the specified binary stream.
		/// </summary>
		/// <param name="stream">The stream containing the binary representation of the data source.</param>
		/// <param name="includeData">Indicates whether the data should be loaded along with the schema.</param>
		public void LoadFromBinary( Stream stream, bool includeData )
		{
			this.LoadFromBinaryHelper( stream, includeData );
		}

		/// <summary>
		/// Loads the data source from the specified binary stream.
		/// </summary>
		/// <param name="stream">The stream containing the binary representation of the data source.</param>
		public void LoadFromBinary( Stream stream )
		{
			this.LoadFromBinary( stream, true );
		}

		/// <summary>
		/// Loads the data source from the specified binary file.
		/// </summary>
		/// <param name="filename">The file containing the binary representation of the data source.</param>
		/// <param name="includeData">Indicates whether the data should be loaded along with the schema.</param>
		public void LoadFromBinary( string filename, bool includeData )
		{
			FileStream fileStream = new FileStream( filename, FileMode.Open, FileAccess.Read );
			try
			{
				this.LoadFromBinaryHelper( fileStream, includeData );
			}
			finally
			{
				fileStream.Close( );
			}
		}

		/// <summary>
		/// Loads the data source from the specified binary file.
		/// </summary>
		/// <param name="filename">The file containing the binary representation of the data source.</param>
		public void LoadFromBinary( string filename )
		{
			this.LoadFromBinary( filename, true );
		}
		#endregion // LoadFromBinary

		#region SaveAsBinary

		/// <summary>
		/// Saves the data source to a binary file with the data.
		/// </summary>
		/// <param name="stream">The stream.</param>
		/// <param name="includeData">Indicates whether the data should be saved along with the schema</param>
		public void SaveAsBinary( Stream stream, bool includeData )
		{
			this.SaveAsBinaryHelper( stream, includeData );
		}

		/// <summary>
		/// Saves the data source to a binary stream with the data.
		/// </summary>
		/// <param name="stream">The stream.</param>
		public void SaveAsBinary( Stream stream )
		{
			this.SaveAsBinary( stream, true );
		}

		/// <summary>
		/// Saves the data source to a binary file with the data.
		/// </summary>
		/// <param name="filename">File name.</param>
		/// <param name="includeData">Indicates whether the data should be saved along with the schema.</param>
		public void SaveAsBinary( string filename, bool includeData )
		{
			FileStream fileStream = new FileStream( filename, FileMode.Create, FileAccess.Write );
			try
			{
				this.SaveAsBinaryHelper( fileStream, includeData );
			}
			finally
			{
				fileStream.Close( );
			}
		}

		/// <summary>
		/// Saves the data source to a binary file along with the data.
		/// </summary>
		/// <param name="filename">File name.</param>
		public void SaveAsBinary( string filename )
		{
			this.SaveAsBinary( filename, true );
		}
		#endregion // SaveAsBinary

		#endregion // Public Methods

		#region Internal Methods

		// Fires the appropriate event based on the id
		//
		internal void FireEvent( DataSourceEventIds id, System.EventArgs args )
		{
			if ( ! this.EventManager.CanFireEvent( id ) )
				return;

			this.EventManager.IncrementInProgress( id );

			try
			{
				switch ( id )
				{
					case DataSourceEventIds.CellDataRequested :
						this.OnCellDataRequested( (CellDataRequestedEventArgs)args );
						break;

					case DataSourceEventIds.CellDataUpdating :
						this.OnCellDataUpdating( (CellDataUpdatingEventArgs)args );
						break;


					case DataSourceEventIds.CellDataUpdated :
						this.OnCellDataUpdated( (CellDataUpdatedEventArgs)args );
						break;


					case DataSourceEventIds.InitializeDataRow :
						this.OnInitializeDataRow( (InitializeDataRowEventArgs)args );
						break;

					case DataSourceEventIds.InitializeRowsCollection :
						this.OnInitializeRowsCollection( (InitializeRowsCollectionEventArgs)args );
						break;

					case DataSourceEventIds.RowAdding :
						this.OnRowAdding( (RowAddingEventArgs)args );
						break;


					case DataSourceEventIds.RowAdded :
						this.OnRowAdded( (RowAddedEventArgs)args );
						break;


					case DataSourceEventIds.RowDeleting :
						this.OnRowDeleting( (RowDeletingEventArgs)args );
						break;


					case DataSourceEventIds.RowDeleted :
						this.OnRowDeleted( (RowDeletedEventArgs)args );
						break;


					case DataSourceEventIds.RowBeginEdit :
						this.OnRowBeginEdit( (RowBeginEditEventArgs)args );
						break;


					case DataSourceEventIds.RowCancelEdit :
						this.OnRowCancelEdit( (RowCancelEditEventArgs)args );
						break;


					case DataSourceEventIds.RowEndEdit :
						this.OnRowEndEdit( (RowEndEditEventArgs)args );
						break;


					default:
						return;
				}
			}
			finally
			{
				this.EventManager.DecrementInProgress( id );
			}
		}

		// -----------------------------------------------------------------------------------
		internal void ResetCachedValues( UltraDataBand band, UltraDataColumn column )
		{
			if ( null != column )
				band = column.Band;

			// Since we are dealing with the rows collection, we can't check for the band. We have
			// to check for the rows collection.
			//
			if ( this.HasRowsBeenAllocated )
				this.Rows.TraverseRowsCollections( new ResetCachedValues_RowsCallback( column ), band );
		}

		internal class ResetCachedValues_RowsCallback : IRowsCollectionCallback
		{
			internal ResetCachedValues_RowsCallback( UltraDataColumn column )
			{
				this.column = column;
			}
			private UltraDataColumn column;

			#region IRowsCollectionCallback Members

			bool IRowsCollectionCallback.ProcessRowsCollection( Infragistics.Win.UltraWinDataSource.UltraDataRowsCollection rows )
			{
				rows.ResetCachedValues( this.column );
				return true;
			}

			#endregion
		}
		// -----------------------------------------------------------------------------------

		internal UltraDataBand GetBandWithDataMember( string dataMember )
		{
			return this.GetBandWithDataMember( this.band, dataMember );
		}

		private UltraDataBand GetBandWithDataMember( UltraDataBand band, string dataMember )
		{
			if ( null != band )
			{
				if ( dataMember.Equals( band.GetBindingContextDataMember( ) ) )
					return band;

				if ( band.HasChildBands )
				{
					for ( int i = 0; i < band.ChildBands.Count; i++ )
					{
						UltraDataBand foundBand = this.GetBandWithDataMember( band.ChildBands[i], dataMember );
						if ( null != foundBand )
							return foundBand;
					}
				}
			}

			return null;
		}

		internal UltraDataBand[] GetBandsArray( )
		{
			ArrayList list = new ArrayList( );
			this.GetBandsArrayHelper( this.Band, list );

			return (UltraDataBand[]) (list.ToArray( typeof( UltraDataBand ) ));
		}

		private void GetBandsArrayHelper( UltraDataBand band, ArrayList list )
		{
			list.Add( band );

			if ( band.HasChildBands )
			{
				for ( int i = 0; i < band.ChildBands.Count; i++ )
				{
					this.GetBandsArrayHelper( band.ChildBands[i], list );
				}
			}
		}

        #region Validation Methods

		internal static void ValidateBindingNotificationsNotSuspended( UltraDataSource ultraDataSource )
		{
            // Only do that when we are not initializing, since while initializing
            // the notifications would be suspended anyways.
            // 
            if ( null != ultraDataSource && ultraDataSource.BindingNotificationsSuspended && ! ultraDataSource.IsInitializing )
			{
				throw new NotSupportedException( SR.GetString( "LER_InvalidOperationException_4" ) );
			}
		}

        #endregion // Validation Methods

        #region SaveAs/LoadFrom

        /// <summary>
        /// Helper method for saving the data source as binary to a file.
        /// </summary>
        /// <param name="stream">A stream.</param>
        /// <param name="includeData">Indicates whether to include data as part of the save.</param>
        private void SaveAsBinaryHelper( Stream stream, bool includeData )
        {
            if ( stream == null )
                throw new ArgumentNullException( SR.GetString(null, "LE_V2_Exception_39"),
                    SR.GetString(null, "LE_V2_Exception_40") );

            IFormatter formatter = this.CreateBinaryFormatter();

            ObjectStreamer ss = this.CreateObjectStreamer( includeData );

            // Do the serialization (actually we are serializing a surrogate object as opposed to
            // the actual object itself
            //
            formatter.Serialize( stream, ss );
        }

        /// <summary>
        /// Helper method for loading the data source from a binary source.
        /// <param name="stream">A stream.</param>
        /// <param name="includeData">Indicates whether to include data as part of the loading.</param>
        /// </summary>
        private void LoadFromBinaryHelper( Stream stream, bool includeData )
        {
            if ( stream == null )
                throw new ArgumentNullException( SR.GetString(null, "LE_V2_Exception_39"),
                    SR.GetString(null, "LE_V2_Exception_40") ); 

            // Create the deserializer
            //
            IFormatter formatter = this.CreateBinaryFormatter();
            formatter.Binder = new Binder();

            //Deserialize the data
            //
            ObjectStreamer ss = (ObjectStreamer)(formatter.Deserialize( stream ) as ObjectStreamer );
		
            if ( this.rows != null )
                this.Rows.Clear( );

            // Populate our members.
            //
            this.LoadHelper( ss, includeData );
        }

		/// <summary>
		/// Called to intialize or deserialize the data source.
		/// </summary>
		/// <param name="streamer"></param>
		/// <param name="includeData"></param>
        private void LoadHelper( ObjectStreamer streamer, bool includeData )
        {
			try
			{
				this.isInitializing = true;
				this.InitializeFrom( streamer, includeData );
			}
			finally
			{
				this.isInitializing = false;
			}
        }

		/// <summary>
		/// Called to create the serialization streamer when the data source is serialized.
		/// </summary>
		/// <param name="includeData"></param>
		/// <returns></returns>
        private ObjectStreamer CreateObjectStreamer( bool includeData )
        {
            const int NUM_PROPS = 4;
            ObjectStreamer ss = new ObjectStreamer( "Infragistics.Win.UltraDataSource", NUM_PROPS );

            // Get the associated dictionary for our serialization
            //
            IDictionary d = ss.Dictionary;

            // Add a serialization key/value pair for each property
            //
            if ( this.ShouldSerializeAllowAdd( ) )
                d.Add( "AllowAdd", this.AllowAdd	);

            if ( this.ShouldSerializeAllowDelete( ) )
                d.Add( "AllowDelete", this.AllowDelete );

            if ( this.ShouldSerializeReadOnly( ) )
                d.Add( "ReadOnly", this.ReadOnly );

            if ( this.ShouldSerializeBand( ) )
                d.Add( "Band", this.Band  );

			// Only serialize Rows if it has been instantiated and serialization is requested.
			//
			if ( includeData && this.ShouldSerializeRows( ) )
				d.Add( "Rows", this.Rows  );

            return ss;
        }

        private void InitializeFrom( ObjectStreamer streamer, bool includeData )
        {
            UltraDataRowsCollection deserializedRows = null;

            // Make sure we got the right type of surrogate
            //
            if ( streamer.AssemblyName == null || streamer.AssemblyName.IndexOf("Infragistics.Win.UltraDataSource") < 0 )
                throw new InvalidCastException( SR.GetString(null, "LE_V2_Exception_41") );

            Dictionary<string, BindingSource> oldBindingSources = null;
            if ( null != this.bindingSource )
                oldBindingSources = this.bindingSource.GetOldBindingSources();

            // Make sure the object is reset to defaults
            //
            this.Reset( );

            foreach ( DictionaryEntry entry in streamer.Dictionary )
            {
                if ( entry.Value is SerializationEntry )
                {
                    SerializationEntry se = (SerializationEntry)entry.Value;

                    switch ( se.Name )
                    {
                        case "AllowAdd":
                            this.allowAdd = (bool)Utils.DeserializeProperty( se, typeof( bool ), this.AllowAdd );
                            break;

                        case "AllowDelete":
                            this.allowDelete = (bool)Utils.DeserializeProperty( se, typeof( bool ), this.AllowDelete );
                            break;

                        case "ReadOnly":
                            this.readOnly = (bool)Utils.DeserializeProperty( se, typeof( bool ), this.ReadOnly );
                            break;

                        case "Rows":
						{
							if ( ! includeData )
								break;

                            deserializedRows = 
								(UltraDataRowsCollection)Utils.DeserializeProperty( se, typeof( UltraDataRowsCollection ), this.Rows );
							break;
						}

                        case "Band":
                            this.band = (UltraDataRootBand)Utils.DeserializeProperty( se, typeof( UltraDataRootBand ), this.Band );
                            break;
                    }
                }
            }

            //Set all the band references and other necessary items
			this.OnDeserializationComplete( deserializedRows, oldBindingSources );
        }

        private IFormatter CreateBinaryFormatter( )
        {
            BinaryFormatter formatter = new BinaryFormatter(  );
            formatter.AssemblyFormat = FormatterAssemblyStyle.Simple;
            return formatter;
        }

        #endregion // SaveAs/LoadFrom
        
		#region InternalNotifyPropChange

		internal void InternalNotifyPropChange(Enum propId)
		{
			this.NotifyPropChange( propId );
		}

		internal void InternalNotifyPropChange( Enum propId, PropChangeInfo trigger )
		{
			this.NotifyPropChange( propId, trigger );
		}
		#endregion // InternalNotifyPropChange
		
		#region OnDeserializationComplete
		private void OnDeserializationComplete( UltraDataRowsCollection deserializedRows, Dictionary<string, BindingSource> oldBindingSources )
		{
			this.Rows.FireInitializeRowsCollection( );

			// We also need to pass the deserialized rows collection into OnDeserializationComplete so that
			// we can localize it, since we want to create the DataRows created by the passed in collection.
			//
			this.Band.OnDeserializationComplete( null, this );
			this.Rows.OnDeserializationComplete( this.Band, null, deserializedRows );

			// Localize the dummy rows collection if one is created.
			//
			if ( null != this.dummyRowsCollection )
				this.dummyRowsCollection.InternalSetBand( this.Band );

            if ( null != this.bindingSource )
                this.bindingSource.InternalSetBand( this.Band, oldBindingSources );

			// --------------------------------------------------------------------------------
			bool oldIsInitializing = this.isInitializing;
			try
			{
				// Set the isInitializing flag to false since we want the band structure changed and reset events
				// to go thru.
				//
				this.isInitializing = false;

				// Refresh the bands and the rows collections. This should ensure that the grid gets the
				// appropriate notifications and reinitializes itself with the new data.
				//
				this.Rows.FireBindingList_Reset( );
				this.Band.FireBindingList_DataStructureChanged( System.ComponentModel.ListChangedType.PropertyDescriptorChanged, null );
				this.Rows.FireBindingList_Reset( );
			}
			finally
			{
				this.isInitializing = oldIsInitializing;
			}
			// --------------------------------------------------------------------------------
		}
		#endregion // OnDeserializationComplete

		#region GenerateColumnIdentifiers

		internal void GenerateColumnIdentifiers( )
		{
			GenerateColumnIdentifiers( this.band );
		}

		private void GenerateColumnIdentifiers( UltraDataBand band )
		{
			if ( band == null )
				return;

			foreach ( UltraDataColumn col in band.Columns )
			{
				col.GenerateSerializedIdentifier( );
			}

			foreach ( UltraDataBand childBand in band.ChildBands )
			{
				GenerateColumnIdentifiers( childBand );
			}
		}

		#endregion // GenerateColumnIdentifiers

		#region GetColumnIdentifierDictionary

		internal Dictionary<string, UltraDataColumn> GetColumnIdentifierDictionary()
		{
			Dictionary<string, UltraDataColumn> dictionary = new Dictionary<string, UltraDataColumn>();

			GetColumnIdentifierDictionary(dictionary, this.band);

			return dictionary;
		}

		private void GetColumnIdentifierDictionary(Dictionary<string, UltraDataColumn> dictionary, UltraDataBand band)
		{
			if ( band == null )
				return;

			foreach ( UltraDataColumn col in band.Columns )
			{
				if (string.IsNullOrEmpty(col.SerializedIdentifier))
					continue;

				dictionary[col.SerializedIdentifier] = col;
			}

			foreach ( UltraDataBand childBand in band.ChildBands )
			{
				GetColumnIdentifierDictionary(dictionary, childBand);
			}
		}

		#endregion // GetColumnIdentifierDictionary

		#region OnSubObjectPropChanged

		/// <summary>
		/// Invoked when a subobject for this editor notifies of an underlying property change.
		/// </summary>
		/// <param name="propChangeInfo">Change notification information.</param>
		protected virtual void OnSubObjectPropChanged( PropChangeInfo propChangeInfo )
		{
			if ( propChangeInfo.Source == this.band )
				this.NotifyPropChange( PropertyIds.Band, propChangeInfo );
		}
		#endregion // OnSubObjectPropChanged	

        #region HasBandBeenAllocated

        internal bool HasBandBeenAllocated
        {
            get
            {
                return ( null != this.band );
            }
        }

        #endregion // HasBandBeenAllocated

        #region HasRowsBeenAllocated

        internal bool HasRowsBeenAllocated
        {
            get
            {
                return ( null != this.rows );
            }
        }
        
		#endregion // HasRowsBeenAllocated

		#region IsInitializing

		internal bool IsInitializing
		{
			get
			{
				return this.isInitializing;
			}
		}
		#endregion // IsInitializing

		#endregion

		#region Design time accessor

        #region DesignModeInternalResolved

        internal bool DesignModeInternalResolved
        {
            get
            {
                if ( this.designModeOverrideFlag )
                    return true;

                return this.DesignMode;
            }
        }

        #endregion // DesignModeInternalResolved

		#endregion // Design time accessor

		#region IListSource implemetation

		System.Collections.IList IListSource.GetList()
		{
			// When IListSource.GetList is first called, we need to make sure it returns a valid list. For
			// root band we need to return the rows collection. If the rows collection is empty, the grid
			// won't set the band correctly(the grid's band remains band 0 which may not be correct because
			// it could be actually a child band). We need to return a non empty list somehow.
			//
			if ( null == this.dummyRowsCollection )
			{
				// Don't expose the rows collection.
				// 
				this.dummyRowsCollection = new UltraDataRootRowsCollection( this.Band );
				this.dummyRowsCollection.Add( false );
			}

			return this.dummyRowsCollection;
		}

		bool IListSource.ContainsListCollection
		{
			get
			{
				return true;
			}
		}
		#endregion //IListSource implemetation

		#region Design Time

		#region About
		/// <summary>
		/// Property only used to display the about box in the property grid.
		/// </summary>
		[DesignOnly( true )]
		[EditorBrowsable( EditorBrowsableState.Never )]
		[ParenthesizePropertyName( true )]
		[LocalizedCategory( "LC_Design" )]
		[Editor( typeof( Infragistics.Shared.AboutDialogEditor ), typeof( System.Drawing.Design.UITypeEditor ) )]
		[LocalizedDescription("LDR_UltraDataSource_P_About")]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public object About
		{
			get
			{
				return null;
			}
		}

		#endregion // About

		#endregion // Design Time

        #region IUltraLicensedComponent Members

        Infragistics.Shared.UltraLicense Infragistics.Shared.IUltraLicensedComponent.License
        {
            get
            {
                return this.license;
            }
        }
        #endregion

		#region ISupportInitialize Members
		/// <summary>
		/// Sets the designer into an initializing state.
		/// </summary>
		void System.ComponentModel.ISupportInitialize.BeginInit()
		{
			this.isInitializing = true;
		}
		
		/// <summary>
		/// Removes the designer's initializing state and initializes it.
		/// </summary>
		void System.ComponentModel.ISupportInitialize.EndInit()
		{
			try
			{
				this.OnDeserializationComplete( this.Rows, null );
			}
			finally
			{
				this.isInitializing = false;
			}
		}
		#endregion //ISupportInitialize Members
        
        #region IDataSourceDesignInfo Members

        bool IDataSourceDesignInfo.DesignMode
        {
            get
            {
                return this.designModeOverrideFlag;
            }
            set
            {
                this.designModeOverrideFlag = value;
            }
        }


        bool IDataSourceDesignInfo.Initializing
        {
            get
            {
                return this.isInitializing;
            }
            set
            {
                this.isInitializing = value;
            }
        }

        #endregion // IDataSourceDesignInfo Members

        #region NAS 6.2

        #region BindingSource

        private UDSBindingSource BindingSource
        {
            get
            {
                if (null == this.bindingSource)
                    this.bindingSource = new UDSBindingSource(this.Band, ((IListSource)this).GetList(), null, true);

                return this.bindingSource;
            }
        }

        #endregion BindingSource

        #region ICurrencyManagerProvider Members

        #region CurrencyManager

        System.Windows.Forms.CurrencyManager ICurrencyManagerProvider.CurrencyManager 
        { 
            get 
			{
				// When we are using the binding source, we want to give the bindingSource back, because this is what
				// the UltraGrid would do anyway, now it will just be an already instantiated object. Otherwise
				// we need to preserve the old behavior.
				if ( this.UseBindingSource )
					return this.BindingSource.CurrencyManager;

				return ((ICurrencyManagerProvider)this).GetRelatedCurrencyManager( null ); 
			}
        }

        #endregion // CurrencyManager

		#region GetRelatedCurrencyManager

		System.Windows.Forms.CurrencyManager ICurrencyManagerProvider.GetRelatedCurrencyManager( string dataMember )
        { 
			if ( this.UseBindingSource )
				return DataBindingUtils.GetCurrencyManager( null, this.BindingSource, dataMember );

			if ( this.bindingContext == null )
				this.bindingContext = new BindingContext( );

			if ( dataMember == null || dataMember.Length == 0 )
				return (CurrencyManager)this.bindingContext[ ( (IListSource)this ).GetList( ), null ];

			// Only return a currency manager for a data member when passing in the band key
			if ( dataMember == this.Band.Key )
				return (CurrencyManager)this.bindingContext[ ( (IListSource)this ).GetList( ), dataMember ];

			return null; 
        }

		#endregion // GetRelatedCurrencyManager

        #endregion ICurrencyManagerProvider Members

		#region UseBindingSource

		/// <summary>
		/// Indicates whether the data source provides its currency managers through an internally created binding source.
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataSource_P_UseBindingSource")]
		[EditorBrowsable( EditorBrowsableState.Advanced )]
		public bool UseBindingSource
		{
			get
			{
				return this.useBindingSource;
			}
			set
			{
				if ( this.useBindingSource != value )
				{
					this.useBindingSource = value;
				}
			}
		}

		#endregion // UseBindingSource

		#region Nested type: UDSBindingSource

		/// <summary>
		/// A BindingSource that can track its UltraDataBand and updates it's BindingManager
		/// when needed.
		/// </summary>
		internal class UDSBindingSource : System.Windows.Forms.BindingSource
		{
			private UltraDataBand band;
			private bool isRoot;

			public UDSBindingSource( UltraDataBand band, object dataSource, string dataMember, bool isRoot ) : base( dataSource, dataMember )
			{
				this.band = band; this.isRoot = isRoot;
			}

			/// <summary>
			/// This method is called when a UltraDataBand has been "reconnected" to
			/// its UltraDataRow/UltraDataSource structure. This will typically happen when
			/// the datasource has been reserialized. This will set the bands in the
			/// bindingsource tree.
			/// </summary>
			internal void InternalSetBand( UltraDataBand band, Dictionary<string, BindingSource> oldBindingSources )
			{
				this.band = band;
				this.SetBindingSources( this.band, oldBindingSources );
				this.InternalSetBandHelper( this, this.band );
			}

			/// <summary>
			/// This method will set the band's binding source and, if the binding source
			/// is a UDSBindingSource, its band.
			/// </summary>
			private void InternalSetBandHelper( System.Windows.Forms.BindingSource bindingSource, UltraDataBand band )
			{
				band.bindingSource = bindingSource;

				if ( bindingSource is UDSBindingSource )
					( (UDSBindingSource)bindingSource ).band = band;
			}

			/// <summary>
			/// This method returns a dictionary of band paths as the keys and the
			/// bindingsources as the values.
			/// </summary>
			/// <returns></returns>
			internal Dictionary<string, BindingSource> GetOldBindingSources()
			{
				Dictionary<string, BindingSource> bindingSources = new Dictionary<string, BindingSource>();

				this.GetBindingSources(this.band, bindingSources);
				return bindingSources;

			}

			/// <summary>
			/// Collects the binding sources of the band and its descendants, keyed by the
			/// band's full data member path.
			/// </summary>
			/// <param name="band"></param>
			/// <param name="bindingSources"></param>
			private void GetBindingSources( UltraDataBand band, Dictionary<string, BindingSource> bindingSources )
			{
				if ( band.bindingSource != null )
				{
					// The settings are stored with the key being the entire data member path.
					//
					string key = this.GetBandPath( band );
					if ( !bindingSources.ContainsKey( key ) )
						bindingSources.Add( key, band.bindingSource );
				}

				if ( band.HasChildBands )
				{
					foreach ( UltraDataBand subBand in band.ChildBands )
						this.GetBindingSources( subBand, bindingSources );
				}
			}

			/// <summary>
			/// This method will assign a bindingsource to the given dictionary of bandpaths and
			/// bindingsource instances.
			/// </summary>
			/// <param name="band"></param>
			/// <param name="bindingSources"></param>
			private void SetBindingSources( UltraDataBand band, Dictionary<string, BindingSource> bindingSources )
			{
				if ( band.bindingSource == null )
				{
                    // Use the full band data member path to find the old binding source.
                    string bandPath = GetBandPath(band);

					if ( bindingSources != null && bindingSources.ContainsKey( bandPath ) )
					{
                        this.InternalSetBandHelper(bindingSources[bandPath], band);
                        bindingSources.Remove(bandPath);
					}
				}

				if ( band.HasChildBands )
				{
					foreach ( UltraDataBand subBand in band.ChildBands )
						this.SetBindingSources( subBand, bindingSources );
				}
			}

			private string GetBandPath( UltraDataBand band )
			{
				string dm = band.GetBindingContextDataMember();
				if ( dm == null )
					return string.Empty;

				return dm;
			}

			/// <summary>
			/// This method will return a CurrencyManager if it is already attached. If not, it
			/// will create a new instance of this class and set its path to the dataMember passed
			/// in. This will help us match up structure where the grid cares.
			/// </summary>
			/// <param name="dataMember"></param>
			public override System.Windows.Forms.CurrencyManager GetRelatedCurrencyManager( string dataMember )
			{
				// If no dataMember is given then don't try to create or return a BindingSource.
				if ( string.IsNullOrEmpty( dataMember ) )
					return base.GetRelatedCurrencyManager( dataMember );

				// If this is the root band, the dataMember must be the key. If this is a child band, the dataMember must
				// be the child band key, and it must be in the ChildBands collection. Otherwise, given an invalid dataMember
				// (like a DataColumn) we would instantiate a new currencymanager just for an unknown child.
				UltraDataBand childBand;
				if ( this.isRoot )
					childBand = dataMember == this.band.Key ? this.band : null;
				else
					childBand = this.band.ChildBands.Exists( dataMember ) ?
						this.band.ChildBands[ dataMember ] : null;

				if ( null == childBand )
					throw new ArgumentException( "Invalid data member.", "dataMember" );

				if ( childBand.bindingSource == null || childBand.bindingSource.DataMember != dataMember )
					// Since we know now that this is a unique band and it has a unique datamember,
					// just set the same datasource and new datamember.
					childBand.bindingSource = new UDSBindingSource( childBand, this, dataMember, false );

				return childBand.bindingSource.CurrencyManager;
			}
		}

		#endregion // UDSBindingSource

		#region IUltraPropertyPageDialogComponent Members

		void IUltraPropertyPageDialogComponent.BeforeCancelTransaction()
		{
			// Keep track of whether we were initializing before we began the transaction, so
			// we can revert the value after the transaction is complete.
			// 
			IDataSourceDesignInfo designModeProperties = this;
			this.originalInitializing = designModeProperties.Initializing;
			designModeProperties.Initializing = true;

			((IUltraComponent)this).DesignerChangeNotificationsEnabled = true;
			this.Reset( );
		}

		void IUltraPropertyPageDialogComponent.AfterCancelTransaction()
		{
			// Revert the initializing state to what it was before the transaction began.
			// 
			IDataSourceDesignInfo designModeProperties = this;
			designModeProperties.Initializing = this.originalInitializing;
		}

		#endregion
		#endregion // NAS 6.2

	}
}
