using System;
using System.ComponentModel.Design;
using System.Diagnostics;
using System.Drawing;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel;
using System.Drawing.Design;
using System.Globalization;
using Infragistics.Shared;

namespace Infragistics.Win.Design
{
	/// <summary>
	/// Dialog used to choose a condition type and edit the properties of the condition
	/// </summary>
	public class ConditionEditor : Form
	{
        internal Func<ConditionEditorItemType, ICondition> CreateConditionCallback;
        internal Func<ICondition, object> GetPropertyGridObjectCallback;
		private System.ComponentModel.IContainer components;

		// Need to have the same string to be selected by default
    	private const string OperatorCondition_Name       = "OperatorCondition";
		private const string RangeCondition_Name          = "RangeCondition";
        private const string ContainedInListCondition_Name = "ContainedInListCondition";

        private static readonly string No_Condition_String = SR.GetString("LS_ConditionEditor_No_Condition_String");

        private System.Windows.Forms.Panel pnlLeft;
		private System.Windows.Forms.Label lblConditions;
		private System.Windows.Forms.ListBox lstConditions;
		private System.Windows.Forms.Splitter splitter1;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.PropertyGrid propGrid;
        private System.Windows.Forms.Button cmdCancel;
        private System.Windows.Forms.Button cmdOk;
		private System.Windows.Forms.Label lblClassDescription;

        // Store the selected condition
		private ICondition selectedCondition;
		private bool       modified;
        private bool       isInOnSelectedIndexChanged = false;
        private string     lastSelectedItem = string.Empty;

		#region Constructor
		
		// The public constructor
        public ConditionEditor(ICondition initialValue)
            : this(initialValue, GetItemType(initialValue), null)

        {
        }

        internal ConditionEditor(ICondition initialValue, ConditionEditorItemType? itemType, Func<ICondition, object> getPropertyGridObjectCallback)
        {
            this.GetPropertyGridObjectCallback = getPropertyGridObjectCallback;
            InitializeComponent();
            this.InitializeUI(initialValue, itemType);
        }

        /// <summary>
        /// The type is matched by simple class name, so any condition class with one of these names
        /// maps to that kind, whatever its namespace. Null or an unknown type returns null, which
        /// selects the "no condition" entry.
        /// </summary>
        private static ConditionEditorItemType? GetItemType(ICondition condition)
        {
            if (condition != null)
            {
                String typeName = condition.GetType().Name;

                if (string.Equals(typeName, OperatorCondition_Name))
                    return ConditionEditorItemType.Operator;

                if (string.Equals(typeName, RangeCondition_Name))
                    return ConditionEditorItemType.Range;

                if (string.Equals(typeName, ContainedInListCondition_Name))
                    return ConditionEditorItemType.ContainedInList;
            }

            return null;
        }
        #endregion //Constructor

        #region InitializeSelectedCondition
        private void InitializeSelectedCondition(ICondition condition)
        {
            this.selectedCondition = condition;

            // The callback can give the grid a wrapper object in place of the condition itself,
            // while selectedCondition still holds the real condition.
            this.propGrid.SelectedObject = null != this.GetPropertyGridObjectCallback
                ? this.GetPropertyGridObjectCallback(condition)
                : condition;
        }
        #endregion //InitializeSelectedCondition

        #region InitializeUI
        private void InitializeUI(ICondition initialValue, ConditionEditorItemType? itemType)
		{
            this.Text = SR.GetString("LS_ConditionEditor_Title");
            this.lblConditions.Text = SR.GetString("LS_ConditionEditor_Label");
			this.cmdOk.Text         = SR.GetString("LS_ConditionEditor_Ok");
			this.cmdCancel.Text     = SR.GetString("LS_ConditionEditor_Cancel");

            this.lblClassDescription.Text = string.Empty;

            // The grid edits a clone, so the caller's condition is left unchanged while the dialog
            // is open; the result is read back from SelectedCondition.
            this.InitializeSelectedCondition( initialValue != null ? initialValue.Clone() as ICondition: null);

            this.UpdateClassDescription();

		    this.lstConditions.Items.Clear();

            // Add items
			this.lstConditions.Items.Add(ConditionEditor.No_Condition_String);
			this.lstConditions.Items.Add(OperatorCondition_Name);
			this.lstConditions.Items.Add(RangeCondition_Name);
            this.lstConditions.Items.Add(ContainedInListCondition_Name);

            if (itemType.HasValue)
            {
                if (itemType == ConditionEditorItemType.Operator)
                    this.lstConditions.SelectedItem = ConditionEditor.OperatorCondition_Name;
                else if (itemType == ConditionEditorItemType.Range)
                    this.lstConditions.SelectedItem = ConditionEditor.RangeCondition_Name;
                else if (itemType == ConditionEditorItemType.ContainedInList)
                    this.lstConditions.SelectedItem = ConditionEditor.ContainedInListCondition_Name;
            }
            else
                this.lstConditions.SelectedItem = ConditionEditor.No_Condition_String;

            // Seeds the "previous selection" before the handler is attached, so the first change
            // the user makes can revert to it.
            this.lastSelectedItem = lstConditions.SelectedItem as string;
            // A condition passed in counts as modified from the start, so switching away from it
            // asks before discarding it.
            this.modified = this.selectedCondition != null;

            // Default buttons
            this.AcceptButton = this.cmdOk;
            this.CancelButton = this.cmdCancel;

            // Wire up the event handlers
            this.lstConditions.SelectedIndexChanged += new EventHandler(this.OnSelectedIndexChanged);
            this.cmdOk.Click += new EventHandler(this.OnButtonClick);
            this.propGrid.PropertyValueChanged += new PropertyValueChangedEventHandler(this.OnPropertyGridPropertyValueChanged);
		}

		#endregion InitializeUI

		#region EventHandlers and Handling Methods

		private void OnButtonClick(object sender, EventArgs e)
		{
			// cmdCancel is never wired to this handler; it closes through its DialogResult and
			// CancelButton, so in practice this runs only for OK.
			if (sender == this.cmdCancel)
			{
				this.DialogResult = DialogResult.Cancel;
				this.selectedCondition = null;
			}
			else
				this.DialogResult = DialogResult.OK;
				
			this.Close();
		}

		private void OnSelectedIndexChanged(object sender, EventArgs e)
		{
			// Re-entrancy guard: setting list.SelectedItem below (to revert a declined switch)
			// raises SelectedIndexChanged again, and without this flag the nested call would
			// prompt a second time and replace the condition.
			if (this.isInOnSelectedIndexChanged)
				return;

			try
			{
				this.isInOnSelectedIndexChanged = true;

				ListBox list      = sender as ListBox;
				string  selection = list.SelectedItem as string;
                ICondition result = null;

				// Check the dirty flag, but only if we have an original item.
				if (this.modified && !string.IsNullOrEmpty(this.lastSelectedItem) )
				{
					string caption = SR.GetString("LS_ConditionEditor_Title");
					string text    = SR.GetString("LS_ConditionEditor_Prompt_Text", this.lastSelectedItem);

					DialogResult result1 = UltraMessageBox.UltraMessageBoxManager.Show(text, caption,
							MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
 
					if (result1 != DialogResult.Yes)
					{
						// The user declined, so the list goes back to the previous entry and the
						// current condition and its edits are kept; the guard stops this reset
						// from re-entering the handler.
						list.SelectedItem = this.lastSelectedItem;
						return;
					}
				}

				// Recorded only after the prompt is accepted, so a declined switch still points at
				// the entry that owns the current condition.
				this.lastSelectedItem = selection;

				// Create a new item
                switch (selection)
                {
                    case ConditionEditor.OperatorCondition_Name:
                        // With no callback the stock condition types are used; a callback lets a
                        // host supply its own instance for the chosen kind.
                        result = this.CreateConditionCallback == null
                            ? new OperatorCondition(ConditionOperator.Equals, null)
                            : this.CreateConditionCallback(ConditionEditorItemType.Operator);
                        break;
                    case ConditionEditor.ContainedInListCondition_Name:
                        result = this.CreateConditionCallback == null
                            ? new ContainedInListCondition()
                            : this.CreateConditionCallback(ConditionEditorItemType.ContainedInList);
                        break;
                    case ConditionEditor.RangeCondition_Name:
                        result = this.CreateConditionCallback == null
                            ? new RangeCondition(null, null, null)
                            : this.CreateConditionCallback(ConditionEditorItemType.Range);
                        break;
                }

                // A freshly created condition starts clean. If "no condition" was picked, no case
                // matches, result stays null and the grid is cleared.
                this.modified = false;
                this.InitializeSelectedCondition(result);
				this.UpdateClassDescription();
			}
			finally
			{
				this.isInOnSelectedIndexChanged = false;
			}
		}

		private void OnPropertyGridPropertyValueChanged(object sender, PropertyValueChangedEventArgs e)
		{
			// Note: we lose the dirty flag if we destroy the selectedCondition by choosing
			// another condition.
			this.modified = true;
		}

        private void UpdateClassDescription()
        {
            if (this.selectedCondition != null)
            {
                string className = this.selectedCondition.GetType().Name;
                // The resource key is built from the runtime class name, for example
                // "LD_RangeCondition_ClassDescription" for a RangeCondition.
                string keyName   = string.Format( "LD_{0}_ClassDescription", className );

                this.lblClassDescription.Text = SR.GetString( keyName );
            }
            else
                this.lblClassDescription.Text = string.Empty;
        }

        #endregion EventHandlers and Handling Methods

        #region Public/Internal Properties

        internal PropertyGrid PropertyGrid
        {
            get { return this.propGrid; }
        }

		public ICondition SelectedCondition
		{
			get { return this.selectedCondition;}
		}

		#endregion Public/Internal Properties

		#region Disposal
		protected override void Dispose( bool disposing )
		{
			if (disposing)
			{
				if (null != this.components)
				{
					this.components.Dispose();
				}
			}

			base.Dispose( disposing );
		}
		#endregion Disposal

		#region InitializeComponent
		private void InitializeComponent()
		{
			this.pnlLeft = new System.Windows.Forms.Panel();
			this.lblClassDescription = new System.Windows.Forms.Label();
			this.lblConditions = new System.Windows.Forms.Label();
			this.lstConditions = new System.Windows.Forms.ListBox();
			this.splitter1 = new System.Windows.Forms.Splitter();
			this.panel1 = new System.Windows.Forms.Panel();
			this.propGrid = new System.Windows.Forms.PropertyGrid();
			this.cmdCancel = new System.Windows.Forms.Button();
			this.cmdOk = new System.Windows.Forms.Button();
			this.pnlLeft.SuspendLayout();
			this.panel1.SuspendLayout();
			this.SuspendLayout();
			// 
			// pnlLeft
			// 
			this.pnlLeft.Controls.Add(this.lblClassDescription);
			this.pnlLeft.Controls.Add(this.lblConditions);
			this.pnlLeft.Controls.Add(this.lstConditions);
			this.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left;
			this.pnlLeft.Location = new System.Drawing.Point(0, 0);
			this.pnlLeft.Name = "pnlLeft";
			this.pnlLeft.Size = new System.Drawing.Size(173, 284);
			this.pnlLeft.TabIndex = 5;
			// 
			// lblClassDescription
			// 
			this.lblClassDescription.Anchor = (((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
				| System.Windows.Forms.AnchorStyles.Left)
				| System.Windows.Forms.AnchorStyles.Right);
			this.lblClassDescription.Location = new System.Drawing.Point(9, 174);
			this.lblClassDescription.Name = "lblClassDescription";
			this.lblClassDescription.Size = new System.Drawing.Size(155, 101);
			this.lblClassDescription.TabIndex = 4;
			this.lblClassDescription.Text = "lblClassDescription";
			// 
			// lblConditions
			// 
			this.lblConditions.AutoSize = true;
			this.lblConditions.Location = new System.Drawing.Point(9, 9);
			this.lblConditions.Name = "lblConditions";
			this.lblConditions.Size = new System.Drawing.Size(66, 13);
			this.lblConditions.TabIndex = 3;
			this.lblConditions.Text = "lblConditions";
			// 
			// lstConditions
			// 
			this.lstConditions.Anchor = ((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
				| System.Windows.Forms.AnchorStyles.Right);
			this.lstConditions.FormattingEnabled = true;
			this.lstConditions.IntegralHeight = false;
			this.lstConditions.Location = new System.Drawing.Point(9, 25);
			this.lstConditions.Name = "lstConditions";
			this.lstConditions.Size = new System.Drawing.Size(156, 146);
			this.lstConditions.TabIndex = 2;
			// 
			// splitter1
			// 
			this.splitter1.BackColor = System.Drawing.SystemColors.Control;
			this.splitter1.Location = new System.Drawing.Point(173, 0);
			this.splitter1.Name = "splitter1";
			this.splitter1.Size = new System.Drawing.Size(1, 284);
			this.splitter1.TabIndex = 6;
			this.splitter1.TabStop = false;
			// 
			// panel1
			// 
			this.panel1.Controls.Add(this.propGrid);
			this.panel1.Controls.Add(this.cmdCancel);
			this.panel1.Controls.Add(this.cmdOk);
			this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel1.Location = new System.Drawing.Point(174, 0);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(230, 284);
			this.panel1.TabIndex = 7;
			// 
			// propGrid
			// 
			this.propGrid.Anchor = (((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
				| System.Windows.Forms.AnchorStyles.Left)
				| System.Windows.Forms.AnchorStyles.Right);
			this.propGrid.Location = new System.Drawing.Point(6, 3);
			this.propGrid.Name = "propGrid";
			this.propGrid.Size = new System.Drawing.Size(221, 231);
			this.propGrid.TabIndex = 10;
			// 
			// cmdCancel
			// 
			this.cmdCancel.Anchor = (System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right);
			this.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.cmdCancel.Location = new System.Drawing.Point(143, 249);
			this.cmdCancel.Name = "cmdCancel";
			this.cmdCancel.Size = new System.Drawing.Size(75, 23);
			this.cmdCancel.TabIndex = 9;
			this.cmdCancel.Text = "Cancel";
			this.cmdCancel.UseVisualStyleBackColor = true;
			// 
			// cmdOk
			// 
			this.cmdOk.Anchor = (System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right);
			this.cmdOk.Location = new System.Drawing.Point(62, 249);
			this.cmdOk.Name = "cmdOk";
			this.cmdOk.Size = new System.Drawing.Size(75, 23);
			this.cmdOk.TabIndex = 8;
			this.cmdOk.Text = "Ok";
			this.cmdOk.UseVisualStyleBackColor = true;
			// 
			// ConditionEditor
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(404, 284);
			this.Controls.Add(this.panel1);
			this.Controls.Add(this.splitter1);
			this.Controls.Add(this.pnlLeft);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
			this.MinimumSize = new System.Drawing.Size(420, 300);
			this.Name = "ConditionEditor";
			this.ShowInTaskbar = false;
			this.Text = "ICondition Property Editor";
			this.pnlLeft.ResumeLayout(false);
			this.pnlLeft.PerformLayout();
			this.panel1.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion InitializeComponent
	}

	/// <summary>
	/// A type converter for converting a DefaultableInteger to and from:
	/// 1) DefaultableInteger
	/// 2) string
	/// 3) int
	/// 4) Indicating whether or not it can be converted
	/// 5) Including the ability to set a DefaultableInteger to is default/reset value.
	/// </summary>
	[ComVisible(false)]
	public class DefaultableIntegerTypeConverter : TypeConverter
	{
		/// <summary>
		/// Converts the specified value to a the dest type
		/// </summary>
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if (destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor) )
				return true;

			if (destinationType == typeof(string) )
				return true;

			if (destinationType == typeof(int) )
				return true;

			return base.CanConvertTo(context, destinationType);
		}

		/// <summary>
		/// Performs the conversion on the specified source value when we convert
		/// FROM a DefaultableInteger
		/// </summary>
		/// <returns></returns>
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, 
			Type destinationType)
		{
			if (destinationType == null)
				throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_173"));

			if (destinationType == typeof(string) && value is DefaultableInteger)
				return ((DefaultableInteger)value).ToString(culture);

			if ( destinationType == typeof( int ) && value is DefaultableInteger )
				return ((DefaultableInteger)value).Value;

			if (destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor) 
				&& value is DefaultableInteger )
			{
				ConstructorInfo info;

				// A default value is written as a call to the parameterless constructor, and any
				// other value as the int constructor, so the generated code rebuilds the same
				// default state.
				if ( ((DefaultableInteger)value).IsDefault )
				{
					info = typeof(DefaultableInteger).GetConstructor(new Type[]{});

					if (info != null)
						return new System.ComponentModel.Design.Serialization.InstanceDescriptor(info, new object[]{}, true);
				}
				else
				{
					info = typeof(DefaultableInteger).GetConstructor(new Type[]{typeof(int)});

					if (info != null)
						return new System.ComponentModel.Design.Serialization.InstanceDescriptor(info, new object[]{((DefaultableInteger)value).Value}, true);
				}
			}

			// If we haven't already taken care of this request, let the base class
			// handle it.
			return base.ConvertTo(context, culture, value, destinationType);
		}

		/// <summary>
		/// Indicates whether or not the specified type can be converted 
		/// to a DefaultableInteger instance
		/// </summary>
		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
		{
			if (sourceType == typeof(string) )
				return true;

			if ( sourceType == typeof( int ) )
				return true;

			return base.CanConvertFrom(context, sourceType);
		}


		/// <summary>
		/// Performs the conversion from the specified type to a DefaulatbleInteger
		/// </summary>
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string)
				return DefaultableInteger.Parse((string)value, culture);

			if ( value is int )
				return new DefaultableInteger( (int)value );

			// When converting from null, return a default instance
			//
			if ( value == null )
				return new DefaultableInteger();

			// If we didn't already convert, just let the base class handle it.
			return base.ConvertFrom(context, culture, value);
		}
	}

	/// <summary>
	/// Type editor for editing multi-line text in a drop down
	/// </summary>
	[ComVisible(false)]
	public class MultiLineTextEditor : System.Drawing.Design.UITypeEditor
	{
		// Base class's overridden methods.
		/// <summary>
		/// Returns the edit style of this editor
		/// </summary>
		/// <param name="context"></param>
		/// <returns></returns>
		public override System.Drawing.Design.UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			// The editor is created here as its type is Drop Down
			return System.Drawing.Design.UITypeEditorEditStyle.DropDown;
		}

		/// <summary>
		/// EditValue
		/// </summary>
		/// <param name="context"></param>
		/// <param name="provider"></param>
		/// <param name="value"></param>
		/// <returns></returns>
		public override Object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			if (provider == null)
			{
				return value;
			}

			IWindowsFormsEditorService edSvc = (provider.GetService(typeof(IWindowsFormsEditorService)) as IWindowsFormsEditorService);

			if (edSvc == null)
			{
				return value;
			}

			MultilineTextBox textBox = new MultilineTextBox();
			textBox.BorderStyle = System.Windows.Forms.BorderStyle.None;
			textBox.Size		= new System.Drawing.Size(150, 80);

			textBox.Text		= value == null ? string.Empty : value.ToString();

			// Create an instance of the UI editor and send the value to be edited
			edSvc.DropDownControl(textBox);
			
			// If the user cancelled, don't change the text.
			if (!textBox.Cancelled)
				value = textBox.Text;

			textBox.Dispose();

			return value;
		}

		/// <summary>
		/// Indicates whether the editor paints a representation of the value
		/// </summary>
		/// <param name="context"></param>
		/// <returns></returns>
		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return false;
		}

		private class MultilineTextBox : System.Windows.Forms.TextBox
		{
			#region Constructor

			internal MultilineTextBox()
			{
				this.Multiline = true;
			}
			#endregion // Constructor

			#region Base class overrides

			/// <summary>
			/// Processes a dialog key. Specifically, process the Escape, because we
			/// need to tell the calling method that the user cancelled the entry.
			/// </summary>
			/// <param name="keyData"></param>
			/// <returns></returns>
			protected override bool ProcessDialogKey(Keys keyData)
			{
				// Escape is recorded before the base class handles it, because the drop-down is
				// closed either way and EditValue must know not to take the text.
				if (keyData == Keys.Escape)
					this.cancelled = true;
				return base.ProcessDialogKey (keyData);
			}
			#endregion // Base class overrides

			#region Cancelled Property

			/// <summary>
			/// This tells the method that it should not copy the value over.
			/// </summary>
			internal bool Cancelled
			{
				get { return this.cancelled; }
			}
			#endregion // Cancelled Property

			#region Data
			private bool cancelled = false;
			#endregion // Data
		}

		/// <summary>
		/// Paints the value
		/// </summary>
		/// <param name="e"></param>
		public override void PaintValue(PaintValueEventArgs e)
		{
			string  textValue = e.Value == null ? string.Empty : e.Value.ToString();
			bool	multiline = (textValue.IndexOf(Environment.NewLine) != -1);

			// Get the stream to be read for the image
			Type t = typeof(Infragistics.Win.UltraControlBase);
			Assembly UtlAssemb		= t.Module.Assembly;

			// Picks the icon by whether the text holds Environment.NewLine; a lone "\n" does not
			// count as multi-line.
			string resourceName		= multiline ? "Infragistics.Win.Design.MultiLineText.bmp" : "Infragistics.Win.Design.SingleLineText.bmp";
			System.IO.Stream stream = UtlAssemb.GetManifestResourceStream(resourceName);
			Image img				= System.Drawing.Image.FromStream(stream) as System.Drawing.Bitmap;

			if ( img != null)
			{
				// This will change the transparent color to the system color
				// values for windows and control text
				System.Drawing.Imaging.ImageAttributes attr = new System.Drawing.Imaging.ImageAttributes();
				System.Drawing.Imaging.ColorMap whiteColormap = new System.Drawing.Imaging.ColorMap();
				System.Drawing.Imaging.ColorMap blackColormap = new System.Drawing.Imaging.ColorMap();

				whiteColormap.OldColor		= Color.White;
				whiteColormap.NewColor		= SystemColors.Window;
				blackColormap.OldColor		= Color.Black;
				blackColormap.NewColor		= SystemColors.WindowText;

				// Remaps the bitmap's white and black to the system window and text colours so the
				// icon follows the current colour scheme.
				attr.SetRemapTable( new System.Drawing.Imaging.ColorMap[]{whiteColormap, blackColormap});

				e.Graphics.DrawImage( img, e.Bounds, 
					0, 0, 
					img.Width, img.Height, 
					GraphicsUnit.Pixel, 
				attr);

				img.Dispose();
				attr.Dispose();
			}
            // Need to check to make sure the stream isn't null before calling Close on it
            if (stream != null)
                stream.Close();
		}
	}

	/// <summary>
	/// Editor that allows the user to specify a value using a track bar.
	/// </summary>
	[ComVisible(false)]
	public class TrackBarEditor : UITypeEditor
	{
		private TrackBarEditorControl	editorControl;
		private ITypeDescriptorContext	editContext;
		private IServiceProvider		serviceProvider;

		/// <summary>
		/// Returns the edit style of this editor
		/// </summary>
		/// <param name="context">The current context</param>
		/// <returns>The edit style for this editor.</returns>
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			// The editor is created here as its type is Drop Down
			return UITypeEditorEditStyle.DropDown;
		}

		/// <summary>
		/// Method used to edit the value
		/// </summary>
		/// <param name="context">The context of the editing session.</param>
		/// <param name="provider">A service provider object through which editing services may be obtained.</param>
		/// <param name="value">The object to be modified.</param>
		/// <returns>The modified value</returns>
		public override Object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			if (provider == null)
			{
				return value;
			}

			IWindowsFormsEditorService edSvc = (provider.GetService(typeof(IWindowsFormsEditorService)) as IWindowsFormsEditorService);

			if (edSvc == null)
			{
				return value;
			}

			// These fields are set only during an edit session, so Context, ServiceProvider and
			// CurrentValue report meaningful values only while the drop-down is open; they are
			// cleared again before EditValue returns.
			serviceProvider		= provider;
			editContext			= context;
			this.editorControl	= new TrackBarEditorControl( this.PaintPreviewSupported );

			EventHandler		editCancelled	= new EventHandler( this.OnEditCancelled );
			EventHandler		valueChanged	= new EventHandler( this.OnValueChanged );
			PaintEventHandler   paintPreview    = new PaintEventHandler( this.OnPaintPreview );

			// hook up the events
			editorControl.EditCancelled += editCancelled;
			editorControl.ValueChanged  += valueChanged;
			editorControl.PaintPreview		+= paintPreview;

			this.InitializeTrackBar(editorControl.TrackBar);

			// Convert.ToInt32 throws for values it cannot convert; null gives 0.
			int v = System.Convert.ToInt32(value);

			// The value is clamped to the range set by InitializeTrackBar, because TrackBar.Value
			// throws outside Minimum..Maximum. With the default 0..100 range, 150 becomes 100 and
			// -5 becomes 0.
			this.editorControl.Value = Math.Max(Math.Min(editorControl.TrackBar.Maximum, v), editorControl.TrackBar.Minimum);

			// Create an instance of the UI editor and send the value to be edited
			edSvc.DropDownControl(this.editorControl);

			// unhook events
			editorControl.EditCancelled -= editCancelled;
			editorControl.ValueChanged  -= valueChanged;
			editorControl.PaintPreview  -= paintPreview; 

			if (!this.editorControl.Cancelled)
			{
				value = this.editorControl.Value;
			}

			this.editorControl.Dispose();
			this.editorControl = null; 
			this.serviceProvider = null;
			this.editContext = null;

			return value;
		}

		/// <summary>
		/// Returns the current value (updated as the user drags the track bar)
		/// </summary>
		protected int CurrentValue
		{
			get
			{
				// -1 marks that no edit is in progress.
				if ( this.editorControl == null )
					return -1;

				return this.editorControl.Value;
			}
		}

		/// <summary>
		/// Returns the Context that was passed to the EditValue method.
		/// 
		/// </summary>
		protected ITypeDescriptorContext Context
		{
			get { return this.editContext; }
		}

		/// <summary>
		/// Returns the IServiceProvider that was passed to the EditValue method.
		/// </summary>
		protected IServiceProvider ServiceProvider
		{
			get { return this.serviceProvider; }
		}

		/// <summary>
		/// Allows derived implementations to specify whether the PaintPreview event is to be fired
		/// </summary>
		protected virtual bool PaintPreviewSupported
		{
			get 
			{
				return true;
			}
		}

		/// <summary>
		/// Allows derived implementations to initialize the TrackBar control before it is shown to the user
		/// to acquire their input.
		/// </summary>
		/// <param name="trackBar"></param>
		protected virtual void InitializeTrackBar( TrackBar trackBar )
		{
		}

		private void OnEditCancelled(object sender, EventArgs e)
		{
			this.OnEditCancelled();
		}

		/// <summary>
		/// Invoked when the user cancels the edit operation
		/// </summary>
		protected virtual void OnEditCancelled()
		{ 
		}

		private void OnValueChanged(object sender, EventArgs e)
		{
			this.OnValueChanged();
		}

		/// <summary>
		/// Invoked when the value of the track bar changes
		/// </summary>
		protected virtual void OnValueChanged()
		{
		}

		private void OnPaintPreview(object sender, System.Windows.Forms.PaintEventArgs e)
		{
			this.OnPaintPreview(e);
		}

		/// <summary>
		/// Invoked to paint the preview of the current value
		/// </summary>
		/// <param name="e"></param>
		protected virtual void OnPaintPreview(PaintEventArgs e)
		{
		}
	}

	internal sealed class TrackBarEditorControl : System.Windows.Forms.UserControl
	{
		private System.Windows.Forms.TrackBar		trackBarMain;
		private System.Windows.Forms.Label			labelValue;
		private System.Windows.Forms.Label			labelValueTitle;
		private System.Windows.Forms.Label			labelPaintValue;

		private	bool	cancelled	= false;

		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		internal TrackBarEditorControl()
		{
			InitializeComponent();

			this.BackColor = SystemColors.Control;

			this.labelValueTitle.Text = SR.GetString("TrackBarUITypeEditor_ValueLabel");
		}

		internal TrackBarEditorControl( bool paintPreviewSupported )
			: this()
		{
			if ( false == paintPreviewSupported )
			{
				this.labelPaintValue.Visible  = false;

				// With no preview, the other controls shift left by the gap between the preview
				// label and the title label, and the control shrinks by the same amount so there
				// is no empty margin.
				int deltaPos = this.labelValueTitle.Left - this.labelPaintValue.Left; 
				this.labelValueTitle.Left -= deltaPos;
				this.labelValue.Left -= deltaPos;
				this.trackBarMain.Left -= deltaPos;
				this.Width -= deltaPos;
			}

		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Component Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.trackBarMain = new System.Windows.Forms.TrackBar();
			this.labelPaintValue = new System.Windows.Forms.Label();
			this.labelValue = new System.Windows.Forms.Label();
			this.labelValueTitle = new System.Windows.Forms.Label();
			((System.ComponentModel.ISupportInitialize)(this.trackBarMain)).BeginInit();
			this.SuspendLayout();
			// 
			// trackBarMain
			// 
			this.trackBarMain.AutoSize = false;
			this.trackBarMain.LargeChange = 10;
			this.trackBarMain.Location = new System.Drawing.Point(120, 8);
			this.trackBarMain.Maximum = 100;
			this.trackBarMain.Name = "trackBarMain";
			this.trackBarMain.Size = new System.Drawing.Size(188, 45);
			this.trackBarMain.TabIndex = 0;
			this.trackBarMain.TickFrequency = 10;
			this.trackBarMain.TickStyle = System.Windows.Forms.TickStyle.Both;
			this.trackBarMain.ValueChanged += new System.EventHandler(this.OnTrackBarValueChanged);
			this.trackBarMain.Scroll += new System.EventHandler(this.OnTrackBarScroll);
			// 
			// labelPaintValue
			// 
			this.labelPaintValue.BackColor = System.Drawing.SystemColors.AppWorkspace;
			this.labelPaintValue.Location = new System.Drawing.Point(4, 4);
			this.labelPaintValue.Name = "labelPaintValue";
			this.labelPaintValue.Size = new System.Drawing.Size(48, 48);
			this.labelPaintValue.TabIndex = 1;
			this.labelPaintValue.Paint += new System.Windows.Forms.PaintEventHandler(this.OnPaintPreview);
			// 
			// labelValue
			// 
			this.labelValue.Location = new System.Drawing.Point(60, 32);
			this.labelValue.Name = "labelValue";
			this.labelValue.Size = new System.Drawing.Size(56, 16);
			this.labelValue.TabIndex = 2;
			this.labelValue.Text = "0";
			this.labelValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// labelValueTitle
			// 
			this.labelValueTitle.Location = new System.Drawing.Point(60, 12);
			this.labelValueTitle.Name = "labelValueTitle";
			this.labelValueTitle.Size = new System.Drawing.Size(56, 16);
			this.labelValueTitle.TabIndex = 3;
			this.labelValueTitle.Text = "Value:";
			this.labelValueTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// TrackBarEditorControl
			// 
			this.Controls.Add(this.labelValueTitle);
			this.Controls.Add(this.labelValue);
			this.Controls.Add(this.trackBarMain);
			this.Controls.Add(this.labelPaintValue);
			this.Name = "TrackBarEditorControl";
			this.Size = new System.Drawing.Size(312, 56);
			((System.ComponentModel.ISupportInitialize)(this.trackBarMain)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Scroll and ValueChanged both refresh the label and preview, so a drag reports each step
		/// even if a change raises both events.
		/// </summary>
		private void OnTrackBarScroll(object sender, EventArgs e)
		{
			this.OnValueChanged( EventArgs.Empty );
		}

		private void OnTrackBarValueChanged(object sender, EventArgs e)
		{
			this.OnValueChanged( EventArgs.Empty );
		}

		private void OnPaintPreview(object sender, System.Windows.Forms.PaintEventArgs e)
		{
			if ( null != this.PaintPreview )
				this.PaintPreview( this, e );
		}

		internal System.Windows.Forms.TrackBar TrackBar
		{
			get { return this.trackBarMain; }
		}

		internal bool Cancelled
		{
			get { return this.cancelled; }
		}

		private void OnEditCancelled(EventArgs e)
		{
			this.cancelled = true;

			if (this.EditCancelled != null)
			{
				this.EditCancelled(this, e);
			}
		}

		private void OnValueChanged(EventArgs e)
		{
			this.labelValue.Text = this.trackBarMain.Value.ToString();

			// The preview is repainted only when it is shown; a hidden label would not paint
			// anyway.
			if ( this.labelPaintValue.Visible )
				this.labelPaintValue.Refresh();

			if (this.ValueChanged != null)
			{
				this.ValueChanged(this, e);
			}
		}

		internal int Value
		{
			get { return this.TrackBar.Value; }
			set { this.TrackBar.Value = value; }
		}

		internal event EventHandler	ValueChanged;
		internal event EventHandler	EditCancelled;
		internal event PaintEventHandler  PaintPreview;

		/// <summary>
		/// Process the keyboard input for this control
		/// </summary>
		/// <param name="keyData"></param>
		/// <returns></returns>
		protected override bool ProcessDialogKey(Keys keyData)
		{
			if (keyData == Keys.Escape)
			{
				// Marks the edit as cancelled before the base class closes the drop-down, so
				// EditValue keeps the original value.
				this.OnEditCancelled( EventArgs.Empty );
			}

			return base.ProcessDialogKey (keyData);
		}

	}

	/// <summary>
	/// Type editor for regexes
	/// </summary>
	public class RegexUITypeEditor : UITypeEditor
	{
		/// <summary>
		/// Invoked to get a particular editor type.
		/// </summary>
		/// <param name="context">The context of the editing session.</param>
		/// <returns></returns>
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context) 
		{ 
			return UITypeEditorEditStyle.Modal;
		}

		/// <summary>
		/// Invoked to show a special ui editor for regex
		/// </summary>
		/// <param name="context">The context of the editing session.</param>
		/// <param name="provider">A service provider object through which editing services may be obtained.</param>
		/// <param name="value">An instance of the value being edited.</param>
		/// <returns>The new value of the object.</returns>
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			if (provider != null)
			{
				IWindowsFormsEditorService svc = provider.GetService(typeof(IWindowsFormsEditorService)) as IWindowsFormsEditorService;

				if (svc != null) 
				{
					RegexUITypeEditorForm editorForm = new RegexUITypeEditorForm(value as string);

					// The value is replaced only on OK; any other result keeps the original
					// string.
					if(svc.ShowDialog(editorForm) == DialogResult.OK)
						value = editorForm.Regex;

					editorForm.Dispose();
				}
			}
			return value;
		}
	}
}
