using System;
using System.IO;
using System.Drawing;

using Infragistics.Documents.Common;
using Infragistics.Documents.Core;
using Infragistics.Documents.Word.Internal;

namespace Infragistics.Documents.Word
{
	#region Document

	/// <summary>
	/// Represents a WordProcessingML document.
	/// </summary>
	public class Document : IUnitOfMeasurementProvider, IContentBlocksCollectionOwner
	{
		#region Constants
		/// <summary>
		/// Default extension of a document.
		/// </summary>
		public const string DefaultFileExtension = "docx";

		/// <summary>
		/// Default unit of measurement of a document.
		/// </summary>
		public const UnitOfMeasurement DefaultUnitOfMeasurement = UnitOfMeasurement.Centimeter;
		#endregion // Constants

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="Document"/> class.
		/// </summary>
		public Document()
		{
		}

		#endregion // Constructor

		#region Properties

		#region BulletProperties

		/// <summary>
		/// Gets the <see cref="BulletPropertiesCollection"/> containing the <see cref="BulletProperties"/>, that define glyphs used for bulleting.
		/// </summary>
		public BulletPropertiesCollection BulletProperties
		{
			// Every collection and property object below is created on first access; the Has
			// properties check the fields so that reading them creates nothing.
			get
			{
				if (this.bulletProperties == null)
					this.bulletProperties = new BulletPropertiesCollection(this);

				return this.bulletProperties;
			}
		}

		internal bool HasBulletProperties
		{
			get
			{
				return this.bulletProperties != null && this.bulletProperties.Count > 0;
			}
		}
		#endregion // BulletProperties

		#region ContentBlocks

		/// <summary>
		/// Gets a <see cref="ContentBlocksCollection"/> of content blocks of the document.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note:</b> Use this collection to access and to manage all <see cref="ContentBlock"/> items of the document.</para>
		/// </remarks>
		public ContentBlocksCollection ContentBlocks
		{
			get
			{
				if (this.contentBlocks == null)
					this.contentBlocks = new ContentBlocksCollection(this, this);

				return this.contentBlocks;
			}
		}

		internal bool HasContent
		{
			get
			{
				return this.contentBlocks != null && this.contentBlocks.Count > 0;
			}
		}

		#region OnContentBlockRemoved

		private void OnContentBlockRemoved(ContentBlock item)
		{
			// Removing a block from the document also drops it from the sections, passing false to
			// RemoveHelper.
			if (this.sections != null &&
				this.sections.Contains(item))
				this.sections.RemoveHelper(item, false);
		}

		#endregion // OnContentBlockRemoved

		#endregion // ContentBlocks

		#region DocumentProperties

		/// <summary>
		/// Gets the document's properties.
		/// </summary>
		/// <seealso cref="OfficeDocumentProperties" />
		public WordDocumentProperties DocumentProperties
		{
			get
			{
				if (this.documentProperties == null)
					this.documentProperties = new WordDocumentProperties();

				return this.documentProperties;
			}
		}

		/// <summary>
		/// Gets a value indicating whether the document has non-default properties that should be persisted.
		/// </summary>
		public bool HasDocumentProperties
		{
			get
			{
				// True only when the properties exist and have something to save.
				return this.documentProperties != null && this.documentProperties.ShouldSerialize();
			}
		}

		#endregion // DocumentProperties

		#region DefaultFont

		/// <summary>
		/// Gets the default <see cref="Font"/> object, which is used for the <see cref="TextRun"/> whose <see cref="TextRun.Font"/> property is null.
		/// </summary>
		/// <seealso cref="DefaultParagraphProperties"/>
		/// <seealso cref="DefaultTableProperties"/>
		/// <seealso cref="TextRun.Font"/>
		public Font DefaultFont
		{
			get
			{
				if (this.defaultFont == null)
					this.defaultFont = new Font(this);

				return this.defaultFont;
			}
		}

		internal bool HasDefaultFont
		{
			get
			{
				return this.defaultFont != null && this.defaultFont.ShouldSerialize();
			}
		}

		#endregion // DefaultFont

		#region DefaultParagraphProperties

		/// <summary>
		/// Gets the default <see cref="ParagraphProperties" /> object, which is used for the <see cref="Paragraph" />
		/// whose <see cref="Paragraph.ParagraphProperties"/> property is null or partially undefined.
		/// </summary>
		/// <seealso cref="DefaultFont"/>
		/// <seealso cref="DefaultTableProperties"/>
		/// <seealso cref="ParagraphProperties" />
		public ParagraphProperties DefaultParagraphProperties
		{
			get
			{
				if (this.defaultParagraphProperties == null)
					this.defaultParagraphProperties = new ParagraphProperties(this);

				return this.defaultParagraphProperties;
			}
		}

		/// <summary>
		/// Gets a value indicating whether the document has non-default properties that should be persisted.
		/// </summary>
		public bool HasDefaultParagraphProperties
		{
			get
			{
				return this.defaultParagraphProperties != null && this.defaultParagraphProperties.ShouldSerialize();
			}
		}

		#endregion // DefaultParagraphProperties

		#region DefaultTableProperties

		/// <summary>
		/// Gets the default <see cref="DefaultTableProperties" /> object, which is used for the <see cref="Table" />
		/// whose <see cref="Table.TableProperties"/> property is null or partially undefined.
		/// </summary>
		/// <seealso cref="DefaultFont"/>
		/// <seealso cref="DefaultParagraphProperties"/>
		/// <seealso cref="DefaultTableProperties" />
		public DefaultTableProperties DefaultTableProperties
		{
			get
			{
				if (this.defaultTableProperties == null)
					this.defaultTableProperties = new DefaultTableProperties(this);

				return this.defaultTableProperties;
			}
		}

		/// <summary>
		/// Gets a value indicating whether the document has non-default properties that should be persisted.
		/// </summary>
		public bool HasDefaultTableProperties
		{
			get
			{
				return this.defaultTableProperties != null && this.defaultTableProperties.ShouldSerialize();
			}
		}

		#endregion // DefaultTableProperties

		#region FinalSection

		/// <summary>
		/// Gets the <see cref="DocumentFinalSection" />, that describes the overall layout of the <see cref="Document" />.
		/// </summary>
		public DocumentFinalSection FinalSection
		{
			get
			{
				if (this.finalSection == null)
					this.finalSection = new DocumentFinalSection(this);

				return this.finalSection;
			}
		}

		internal bool HasFinalSection
		{
			get
			{
				return this.finalSection != null && this.finalSection.ShouldSerialize();
			}
		}

		#endregion // FinalSection

		#region NewLineType

		/// <summary>
		/// Gets or sets a new line type of the document, used for new lines created by <see cref="ContentRunsCollection.AddNewLine()"/> or <see cref="ContentRunsCollection.InsertTextRun(int, string)"/>.
		/// </summary>
		/// <seealso cref="TextRun.Text"/>
		/// <seealso cref="TextRun.NewLineType"/>
		/// <seealso cref="ContentRunsCollection.AddNewLine()"/>
		/// <seealso cref="ContentRunsCollection.AddNewLine(NewLineType)"/>
		public NewLineType NewLineType
		{
			get { return this.newLineType; }
			set { this.newLineType = value; }
		}

		#endregion // NewLineType

		#region Sections

		/// <summary>
		/// Gets a <see cref="SectionsCollection"/> of <see cref="Section">Sections</see> of the document.
		/// </summary>
		/// <seealso cref="Section"/>
		public SectionsCollection Sections
		{
			get
			{
				if (this.sections == null)
					this.sections = new SectionsCollection(this);

				return this.sections;
			}
		}

		internal bool HasSections
		{
			get
			{
				return this.sections != null && this.sections.Count > 0;
			}
		}

		#endregion // Sections

		#region Unit

		/// <summary>
		/// Gets or sets the unit of measurement for initializing dimension properties of the document.
		/// </summary>
		public UnitOfMeasurement Unit
		{
			get { return this.unit; }
			set { this.unit = value; }
		}

		#endregion // Unit

		#endregion // Properties

		#region Methods

		#region Fluent API

		/// <summary>
		/// Creates and prepares a <see cref="Font"/> object associated with the <see cref="Document"/>.
		/// </summary>
		/// <returns>The prepared <see cref="Font"/> object.</returns>
		/// <seealso cref="CreateTextRun"/>
		/// <seealso cref="CreateHyperlink"/>
		/// <seealso cref="CreateInlinePicture"/>
		/// <seealso cref="CreateInlineShape(ShapeType)"/>
		/// <seealso cref="CreateInlineShape(VmlShape)"/>
		/// <seealso cref="CreateAnchoredPicture"/>
		/// <seealso cref="CreateAnchoredShape(ShapeType)"/>
		/// <seealso cref="CreateAnchoredShape(VmlShape)"/>
		/// <seealso cref="CreateVmlShape"/>
		public Font CreateFont()
		{
			return new Font(this);
		}

		/// <summary>
		/// Creates a <see cref="TextRun"/> object associated with the <see cref="Document"/>.
		/// </summary>
		/// <param name="text">Text of the <see cref="TextRun"/>.</param>
		/// <returns>The created <see cref="TextRun"/> object.</returns>
		/// <seealso cref="CreateFont"/>
		/// <seealso cref="CreateHyperlink"/>
		/// <seealso cref="CreateInlinePicture"/>
		/// <seealso cref="CreateInlineShape(ShapeType)"/>
		/// <seealso cref="CreateInlineShape(VmlShape)"/>
		/// <seealso cref="CreateAnchoredPicture"/>
		/// <seealso cref="CreateAnchoredShape(ShapeType)"/>
		/// <seealso cref="CreateAnchoredShape(VmlShape)"/>
		/// <seealso cref="CreateVmlShape"/>
		public TextRun CreateTextRun(string text)
		{
			return new TextRun(this, text, null);
		}

		/// <summary>
		/// Creates a <see cref="TextHyperlink"/> object associated with the <see cref="Document"/>.
		/// </summary>
		/// <param name="address">Address part of the <see cref="TextHyperlink"/>.</param>
		/// <param name="text">Text part of the <see cref="TextHyperlink"/>.</param>
		/// <returns>The created <see cref="TextHyperlink"/> object.</returns>
		/// <seealso cref="CreateFont"/>
		/// <seealso cref="CreateTextRun"/>
		/// <seealso cref="CreateInlinePicture"/>
		/// <seealso cref="CreateInlineShape(ShapeType)"/>
		/// <seealso cref="CreateInlineShape(VmlShape)"/>
		/// <seealso cref="CreateAnchoredPicture"/>
		/// <seealso cref="CreateAnchoredShape(ShapeType)"/>
		/// <seealso cref="CreateAnchoredShape(VmlShape)"/>
		/// <seealso cref="CreateVmlShape"/>
		public TextHyperlink CreateHyperlink(string address, string text)
		{
			return new TextHyperlink(this, address, text);
		}

		/// <summary>
		/// Creates an <see cref="InlinePicture"/> object associated with the <see cref="Document"/>.
		/// </summary>
		/// <param name="image"><see cref="Image"/> from which to create <see cref="InlinePicture"/>.</param>
		/// <returns>The created <see cref="InlinePicture"/> object.</returns>
		/// <seealso cref="CreateFont"/>
		/// <seealso cref="CreateTextRun"/>
		/// <seealso cref="CreateHyperlink"/>
		/// <seealso cref="CreateInlineShape(ShapeType)"/>
		/// <seealso cref="CreateInlineShape(VmlShape)"/>
		/// <seealso cref="CreateAnchoredPicture"/>
		/// <seealso cref="CreateAnchoredShape(ShapeType)"/>
		/// <seealso cref="CreateAnchoredShape(VmlShape)"/>
		/// <seealso cref="CreateVmlShape"/>
		public InlinePicture CreateInlinePicture(Image image)
		{
			if (image == null)
				throw new ArgumentNullException("image");

			return new InlinePicture(this, image);
		}

		/// <summary>
		/// Creates an <see cref="AnchoredPicture"/> object associated with the <see cref="Document"/>.
		/// </summary>
		/// <param name="image"><see cref="Image"/> from which to create <see cref="InlinePicture"/>.</param>
		/// <returns>The created <see cref="AnchoredPicture"/> object.</returns>
		/// <seealso cref="CreateFont"/>
		/// <seealso cref="CreateTextRun"/>
		/// <seealso cref="CreateHyperlink"/>
		/// <seealso cref="CreateInlinePicture"/>
		/// <seealso cref="CreateInlineShape(ShapeType)"/>
		/// <seealso cref="CreateInlineShape(VmlShape)"/>
		/// <seealso cref="CreateAnchoredShape(ShapeType)"/>
		/// <seealso cref="CreateAnchoredShape(VmlShape)"/>
		/// <seealso cref="CreateVmlShape"/>
		/// <seealso cref="AnchoredPicture"/>
		public AnchoredPicture CreateAnchoredPicture(Image image)
		{
			if (image == null)
				throw new ArgumentNullException("image");

			return new AnchoredPicture(this, image);
		}

		/// <summary>
		/// Creates an <see cref="InlineShape"/> object associated with the <see cref="Document"/>.
		/// </summary>
		/// <param name="shapeType">The <see cref="ShapeType"/> of the <see cref="VmlShape"/> for the <see cref="InlineShape"/>.</param>
		/// <returns>The created <see cref="InlineShape"/> object.</returns>
		/// <seealso cref="CreateFont"/>
		/// <seealso cref="CreateTextRun"/>
		/// <seealso cref="CreateHyperlink"/>
		/// <seealso cref="CreateInlinePicture"/>
		/// <seealso cref="CreateInlineShape(VmlShape)"/>
		/// <seealso cref="CreateAnchoredPicture"/>
		/// <seealso cref="CreateAnchoredShape(ShapeType)"/>
		/// <seealso cref="CreateAnchoredShape(VmlShape)"/>
		/// <seealso cref="CreateVmlShape"/>
		/// <seealso cref="InlineShape"/>
		public InlineShape CreateInlineShape(ShapeType shapeType)
		{
			return new InlineShape(this, shapeType);
		}

		/// <summary>
		/// Creates an <see cref="InlineShape"/> from an existing <see cref="VmlShape"/> object associated with the <see cref="Document"/>.
		/// </summary>
		/// <param name="shape">The <see cref="VmlShape"/> from which to create the <see cref="InlineShape" />.</param>
		/// <returns>The created <see cref="InlineShape"/> object.</returns>
		/// <seealso cref="CreateFont"/>
		/// <seealso cref="CreateTextRun"/>
		/// <seealso cref="CreateHyperlink"/>
		/// <seealso cref="CreateInlinePicture"/>
		/// <seealso cref="CreateInlineShape(ShapeType)"/>
		/// <seealso cref="CreateAnchoredPicture"/>
		/// <seealso cref="CreateAnchoredShape(ShapeType)"/>
		/// <seealso cref="CreateAnchoredShape(VmlShape)"/>
		/// <seealso cref="CreateVmlShape"/>
		/// <seealso cref="InlineShape"/>
		public InlineShape CreateInlineShape(VmlShape shape)
		{
			return new InlineShape(this, (Shape)shape);
		}

		/// <summary>
		/// Creates a new <see cref="AnchoredShape" /> object that is associated with the <see cref="Document" />.
		/// </summary>
		/// <param name="shapeType">The <see cref="ShapeType"/> of the <see cref="VmlShape"/> for the <see cref="InlineShape"/>.</param>
		/// <returns>The new <see cref="AnchoredShape" /> object.</returns>
		/// <seealso cref="CreateFont"/>
		/// <seealso cref="CreateTextRun"/>
		/// <seealso cref="CreateHyperlink"/>
		/// <seealso cref="CreateInlinePicture"/>
		/// <seealso cref="CreateInlineShape(ShapeType)"/>
		/// <seealso cref="CreateInlineShape(VmlShape)"/>
		/// <seealso cref="CreateAnchoredPicture"/>
		/// <seealso cref="CreateAnchoredShape(VmlShape)"/>
		/// <seealso cref="CreateVmlShape"/>
		/// <seealso cref="AnchoredShape"/>
		public AnchoredShape CreateAnchoredShape(ShapeType shapeType)
		{
			return new AnchoredShape(shapeType, this);
		}

		/// <summary>
		/// Creates a new <see cref="AnchoredShape" /> object that is associated with the <see cref="Document" /> from an existing <see cref="VmlShape"/>.
		/// </summary>
		/// <param name="shape">The <see cref="VmlShape"/> from which to create an <see cref="AnchoredShape"/>.</param>
		/// <returns>The new <see cref="AnchoredShape" /> object.</returns>
		/// <seealso cref="CreateFont"/>
		/// <seealso cref="CreateTextRun"/>
		/// <seealso cref="CreateHyperlink"/>
		/// <seealso cref="CreateInlinePicture"/>
		/// <seealso cref="CreateInlineShape(ShapeType)"/>
		/// <seealso cref="CreateInlineShape(VmlShape)"/>
		/// <seealso cref="CreateAnchoredPicture"/>
		/// <seealso cref="CreateAnchoredShape(ShapeType)"/>
		/// <seealso cref="CreateVmlShape"/>
		/// <seealso cref="AnchoredShape"/>
		public AnchoredShape CreateAnchoredShape(VmlShape shape)
		{
			return new AnchoredShape((Shape)shape, this);
		}

		/// <summary>
		/// Creates a new <see cref="VmlShape"/> object that is related to the current <see cref="Document"/>.
		/// </summary>
		/// <param name="shapeType">The type of the shape.</param>
		/// <returns>The new <see cref="VmlShape"/> object.</returns>
		/// <seealso cref="CreateFont"/>
		/// <seealso cref="CreateTextRun"/>
		/// <seealso cref="CreateHyperlink"/>
		/// <seealso cref="CreateInlinePicture"/>
		/// <seealso cref="CreateInlineShape(ShapeType)"/>
		/// <seealso cref="CreateInlineShape(VmlShape)"/>
		/// <seealso cref="CreateAnchoredPicture"/>
		/// <seealso cref="CreateAnchoredShape(ShapeType)"/>
		/// <seealso cref="CreateAnchoredShape(VmlShape)"/>
		/// <seealso cref="VmlShape"/>
		public VmlShape CreateVmlShape(ShapeType shapeType)
		{
			return VmlShape.Create(this, shapeType);
		}

		#endregion // Fluent API

		#region Save

		/// <summary>
		/// Saves the document to a file.
		/// </summary>
		/// <param name="filename">The name of the file.</param>
		/// <seealso cref="Save(Stream)" />
		public void Save(string filename)
		{
			// Empty pieces are dropped, so "report." or ".docx" count as having no extension and
			// get ".docx" added. A dot anywhere, even in a folder name, counts as an extension.
			string[] split = filename.Split(".".ToCharArray(), StringSplitOptions.RemoveEmptyEntries);

			// Files without an extension get DefaultFileExtension.
			if (split == null || split.Length < 2)
				filename = string.Format("{0}.{1}", filename, DefaultFileExtension);

			// FileMode.Create replaces an existing file.
			using (Stream stream = new FileStream(filename, FileMode.Create, FileAccess.ReadWrite))
			{
				this.Save(stream);
			}
		}

		/// <summary>
		/// Saves the document to a stream.
		/// </summary>
		/// <param name="stream">The stream object.</param>
		/// <remarks>
		/// <para class="note"><b>Note: </b>Before you call this method, make sure to set a proper position of the stream to point to the location where the document data should be written out.</para>
		/// </remarks>
		/// <seealso cref="Save(String)" />
		public void Save(Stream stream)
		{
			this.SaveHelper(stream);
		}

		private void SaveHelper(Stream stream)
		{
			if (stream == null)
				throw new ArgumentNullException("stream");

			// Checked before the writer is created, so an unwritable stream fails with nothing
			// written.
			if (!stream.CanWrite)
				throw new Exception(SR.GetString("ExceptionDocument_Save_CannotWriteToStream"));

			// Disposing the writer finishes the package; the stream itself stays with the caller.
			using (WordDocumentWriter writer = WordDocumentWriter.Create(stream))
			{
				ExportManager.Export(this, writer);
			}
		}

		#endregion // Save

		#region Reset

		/// <summary>
		/// Resets the to it's default state.
		/// </summary>
		public void Reset()
		{
			if (this.documentProperties != null)
			{
				this.documentProperties.Reset();
			}

			if (this.defaultFont != null)
			{
				this.defaultFont.Reset();
			}

			if (this.defaultParagraphProperties != null)
			{
				this.defaultParagraphProperties.Reset();
			}

			if (this.defaultTableProperties != null)
			{
				this.defaultTableProperties.Reset();
			}

			if (this.finalSection != null)
			{
				this.finalSection.Reset();
			}

			// The enum fields are reset to defaults; the collections and property objects are kept
			// and cleared.
			this.newLineType = NewLineType.DocumentDefault;
			this.unit = DefaultUnitOfMeasurement;

			if (this.contentBlocks != null)
			{
				// ClearHelper removes blocks one at a time, so each removal also updates the
				// sections before they are cleared.
				this.contentBlocks.ClearHelper();
			}

			if (this.sections != null)
			{
				this.sections.Clear();
			}
		}

		#endregion // Reset

		#region ToString

		/// <summary>
		/// Overridden. Returns the Title property of the document properties, if the it is not empty string or null; otherwise, returns the default string representation for the document object.
		/// </summary>
		/// <returns>The Title property of the document properties, if the it is not empty string or null; otherwise, the default string representation for the <see cref="Document"/> object.</returns>
		public override string ToString()
		{
			if (this.documentProperties != null &&
				!string.IsNullOrEmpty(this.documentProperties.Title))
				return this.documentProperties.Title;

			return base.ToString();
		}

		#endregion // ToString

		#endregion // Methods

		#region IContentBlocksCollectionOwner Members

		UnitOfMeasurement IUnitOfMeasurementProvider.Unit
		{
			get { return this.Unit; }
		}
		ContentBlocksCollection.OwnerType IContentBlocksCollectionOwner.OwnerType
		{
			get { return ContentBlocksCollection.OwnerType.Document; }
		}

		/// <summary>
		/// Any block at document level may carry a section.
		/// </summary>
		bool IContentBlocksCollectionOwner.SupportsSection(ContentBlock contentBlock)
		{
			return true;
		}

		ContentBlocksCollection.ItemRemovingDelegate IContentBlocksCollectionOwner.ItemRemovingDelegate
		{
			get
			{
				// Cached so the owner always hands back the same delegate instance.
				if (this.itemRemovingDelegate == null)
					this.itemRemovingDelegate = this.OnContentBlockRemoved;

				return this.itemRemovingDelegate;
			}
		}

		/// <summary>
		/// The document is the top container, so it has no parent collection.
		/// </summary>
		ContentBlocksCollection IContentBlocksCollectionOwner.Parent
		{
			get { return null; }
		}

		bool IContentBlocksCollectionOwner.IsHeaderOrFooter
		{
			get { return false; }
		}

		#endregion // IContentBlocksCollectionOwner Members

		#region Fields

		private WordDocumentProperties documentProperties;
		private Font defaultFont;
		private UnitOfMeasurement unit;
		private ContentBlocksCollection contentBlocks;
		private ParagraphProperties defaultParagraphProperties;
		private DefaultTableProperties defaultTableProperties;
		private DocumentFinalSection finalSection;
		private SectionsCollection sections;
		private NewLineType newLineType;
		private ContentBlocksCollection.ItemRemovingDelegate itemRemovingDelegate;
		private BulletPropertiesCollection bulletProperties;

		#endregion // Fields
	}
	#endregion // Document
}
