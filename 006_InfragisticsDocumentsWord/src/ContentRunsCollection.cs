using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// Represents a collection of contents of a <see cref="Paragraph"/>.
	/// </summary>
	/// <remarks>
	/// <para class="note"><b>Note:</b> Use this class to add, remove or reorder a text run, hyperlink, field, run layout or other contents of a <see cref="Paragraph"/>.</para>
	/// </remarks>
	/// <seealso cref="TextRun"/>
	/// <seealso cref="TextHyperlink"/>
	/// <seealso cref="InlinePicture"/>
	/// <seealso cref="InlineShape"/>
	/// <seealso cref="PageNumberField"/>
	public class ContentRunsCollection : CollectionBase<ParagraphContent>
	{
		#region Constructor

		/// <summary>
		/// Keeps the paragraph so page number fields can check whether it sits in a header or
		/// footer.
		/// </summary>
		internal ContentRunsCollection(Paragraph paragraph)
			: base(paragraph.Document)
		{
			this.paragraph = paragraph;
		}

		#endregion // Constructor

		#region Methods

		#region AddNewLine

		/// <summary>
		/// Adds a new line to the collection with new line type from document.
		/// </summary>
		/// <seealso cref="AddNewLine(NewLineType)"/>
		public void AddNewLine()
		{
			Document document = this.Document;
			// Without a document the run uses NewLineType.DocumentDefault.
			NewLineType newLineType = document != null ? document.NewLineType : NewLineType.DocumentDefault;

			this.AddNewLine(newLineType);
		}

		/// <summary>
		/// Adds the specified new line to the collection. 
		/// </summary>
		/// <param name="newLineType">New line type.</param>
		/// <seealso cref="AddNewLine()"/>
		/// <seealso cref="Document.NewLineType"/>
		public void AddNewLine(NewLineType newLineType)
		{
			// The text is the platform's line break, and NewLineType then says how it is written
			// out.
			TextRun newLine = new TextRun(System.Environment.NewLine, null);
			newLine.NewLineType = newLineType;

			// Uses AddTextRun's public overload, which throws on null.
			this.AddTextRun(newLine);
		}

		#endregion // AddNewLine

		#region AddTextRun

		/// <summary>
		/// Adds a <see cref="TextRun"/> to the end of the collection.
		/// </summary>
		/// <param name="text">Text of the <see cref="TextRun"/>.</param>
		/// <returns>The added <see cref="TextRun"/> object.</returns>
		/// <seealso cref="AddTextRun(string, Font)"/>
		/// <seealso cref="AddTextRun(string, Font, Nullable<bool>)"/>
		/// <seealso cref="AddTextRun(TextRun)"/>
		/// <seealso cref="InsertTextRun(int, string)"/>
		public TextRun AddTextRun(string text)
		{
			// A null font means the run takes its parent's font.
			return this.AddTextRun(text, null);
		}

		/// <summary>
		/// Adds a <see cref="TextRun"/> to the end of the collection.
		/// </summary>
		/// <param name="text">Text of the <see cref="TextRun"/>.</param>
		/// <param name="font">Custom <see cref="Font"/> of the <see cref="TextRun"/> or null, if the <see cref="TextRun"/> should take the direct parent's font.</param>
		/// <returns>The added <see cref="TextRun"/> object.</returns>
		/// <seealso cref="AddTextRun(string)"/>
		/// <seealso cref="AddTextRun(string, Font, Nullable<bool>)"/>
    /// <seealso cref="AddTextRun(TextRun)"/>
    /// <seealso cref="InsertTextRun(int, string)"/>
		/// <seealso cref="TextRun.CheckSpellingAndGrammar"/>
		public TextRun AddTextRun(string text, Font font)
		{
			// A null spelling setting means the paragraph's setting is used.
			return this.AddTextRun(text, font, null);
		}

		/// <summary>
		/// Adds a <see cref="TextRun"/> to the end of the collection.
		/// </summary>
		/// <param name="text">Text of the <see cref="TextRun"/>.</param>
		/// <param name="font">Custom <see cref="Font"/> of the <see cref="TextRun"/> or null, if the <see cref="TextRun"/> should take the direct parent's font.</param>
		/// <param name="checkSpellingAndGrammar">True, if the <see cref="TextRun"/> should be checked for words and grammar problems; otherwise, False. A Null value indicates that the value from <see cref="Paragraph"/> should be used.</param>
		/// <returns>The added <see cref="TextRun"/> object.</returns>
		/// <seealso cref="AddTextRun(string)"/>
		/// <seealso cref="AddTextRun(string, Font)"/>
		/// <seealso cref="AddTextRun(TextRun)"/>
		/// <seealso cref="InsertTextRun(int, string)"/>
		/// <seealso cref="TextRun.CheckSpellingAndGrammar" />
		public TextRun AddTextRun(string text, Font font, bool? checkSpellingAndGrammar)
		{
			// The run gets the collection's unit provider now; OnItemAdded sets it again after
			// insertion.
			TextRun textRun = new TextRun(this.UnitOfMeasurementProvider, text, font);
			textRun.CheckSpellingAndGrammar = checkSpellingAndGrammar;

			this.Add(textRun);

			return textRun;
		}

		/// <summary>
		/// Adds an existing <see cref="TextRun"/> to the end of the collection.
		/// </summary>
		/// <param name="textRun"><see cref="TextRun"/> to be added to the collection.</param>
		/// <seealso cref="AddTextRun(string)"/>
		/// <seealso cref="AddTextRun(string, Font)"/>
		/// <seealso cref="AddTextRun(string, Font, Nullable<bool>)"/>
		/// <seealso cref="InsertTextRun(int, string)"/>
		public void AddTextRun(TextRun textRun)
		{
			// The base collection would also reject null, but this gives the parameter name in the
			// exception.
			if (textRun == null)
				throw new System.ArgumentNullException("textRun");

			this.Add(textRun);
		}

		#endregion // AddTextRun

		#region AddHyperlink
		/// <summary>
		/// Adds a <see cref="TextHyperlink"/> with a default <see cref="TextHyperlink.TextRuns"/>, <see cref="Hyperlink.ToolTipText"/> and <see cref="Hyperlink.ToolTipText"/> to the end of the collection.
		/// </summary>
		/// <param name="address">The text which is used for the <see cref="TextRun.Text"/> of the <see cref="TextRun"/> that is added to the <see cref="TextHyperlink.TextRuns"/> collection and which is also used for the <see cref="Hyperlink.Address"/> and <see cref="Hyperlink.ToolTipText"/> properties of the <see cref="TextHyperlink"/> object</param>
		/// <returns>The added <see cref="TextHyperlink"/> object.</returns>
		/// <seealso cref="AddHyperlink(string, string, Font, string)"/>
		/// <seealso cref="AddHyperlink(string, IList{TextRun}, string)"/>
		/// <seealso cref="AddHyperlink(TextHyperlink)"/>
		/// <seealso cref="InsertHyperlink(int, string)"/>
		/// <seealso cref="InsertHyperlink(int, string, string)"/>
		/// <seealso cref="InsertHyperlink(int, TextHyperlink)"/>
		public TextHyperlink AddHyperlink(string address, string text)
		{
			return this.AddHyperlink(address, text, null, null);
		}

		/// <summary>
		/// Adds a <see cref="TextHyperlink"/> with a default <see cref="TextHyperlink.TextRuns"/> to the end of the collection.
		/// </summary>
		/// <param name="address">The text which is used for the <see cref="TextRun.Text"/> of the <see cref="TextRun"/> that is added to the <see cref="TextHyperlink.TextRuns"/> collection and which is also used for the <see cref="Hyperlink.Address"/> property of the <see cref="TextHyperlink"/> object</param>
		/// <param name="text">The text which is used for the <see cref="TextRun.Text"/> of the <see cref="TextRun"/> that is added to the <see cref="TextHyperlink.TextRuns"/> collection of the <see cref="TextHyperlink"/> object</param>
		/// <param name="toolTipText">The text of the <see cref="TextRun"/>, that is added to the <see cref="TextHyperlink.TextRuns"/> collection of the <see cref="TextHyperlink"/> object</param>
		/// <returns>The added <see cref="TextHyperlink"/> object.</returns>
		/// <seealso cref="AddHyperlink(string, string)"/>
		/// <seealso cref="AddHyperlink(string, string, Font, string)"/>
		/// <seealso cref="AddHyperlink(string, IList{TextRun}, string)"/>
		/// <seealso cref="AddHyperlink(TextHyperlink)"/>
		/// <seealso cref="InsertHyperlink(int, string)"/>
		/// <seealso cref="InsertHyperlink(int, string, string)"/>
		/// <seealso cref="InsertHyperlink(int, TextHyperlink)"/>
		public TextHyperlink AddHyperlink(string address, string text, string toolTipText)
		{
			return this.AddHyperlink(address, text, null, toolTipText);
		}

		/// <summary>
		/// Adds a <see cref="TextHyperlink"/> with a default <see cref="Hyperlink.ToolTipText"/> to the end of the collection.
		/// </summary>
		/// <param name="address">The text which is used for the <see cref="TextRun.Text"/> of the <see cref="TextRun"/> that is added to the <see cref="TextHyperlink.TextRuns"/> collection of the <see cref="TextHyperlink"/> object and which is also used for the <see cref="Hyperlink.Address"/> and <see cref="Hyperlink.ToolTipText"/> properties of the <see cref="TextHyperlink"/> object</param>
		/// <param name="text">The text which is used for the <see cref="TextRun.Text"/> of the <see cref="TextRun"/> that is added to the <see cref="TextHyperlink.TextRuns"/> collection of the <see cref="TextHyperlink"/> object</param>
		/// <param name="font">Custom <see cref="Font"/> of the <see cref="TextRun"/>, that is added to the <see cref="TextHyperlink.TextRuns"/> collection of the <see cref="TextHyperlink"/> object or null, if the <see cref="TextRun"/> should take the direct parent's font.</param>
		/// <returns>The added <see cref="TextHyperlink"/> object.</returns>
		/// <seealso cref="AddHyperlink(string, string)"/>
		/// <seealso cref="AddHyperlink(string, string, string)"/>
		/// <seealso cref="AddHyperlink(string, string, Font, string)"/>
		/// <seealso cref="AddHyperlink(string, IList{TextRun}, string)"/>
		/// <seealso cref="AddHyperlink(TextHyperlink)"/>
		/// <seealso cref="InsertHyperlink(int, string)"/>
		/// <seealso cref="InsertHyperlink(int, string, string)"/>
		/// <seealso cref="InsertHyperlink(int, TextHyperlink)"/>
		public TextHyperlink AddHyperlink(string address, string text, Font font)
		{
			return this.AddHyperlink(address, text, font, null);
		}

		/// <summary>
		/// Adds a <see cref="TextHyperlink"/> to the end of the collection.
		/// </summary>
		/// <param name="address">The text which is used for the <see cref="TextRun.Text"/> of the <see cref="TextRun"/> that is added to the <see cref="TextHyperlink.TextRuns"/> collection of the <see cref="TextHyperlink"/> object and which is also used for the <see cref="Hyperlink.Address"/> property of the <see cref="TextHyperlink"/> object</param>
		/// <param name="text">The text which is used for the <see cref="TextRun.Text"/> of the <see cref="TextRun"/> that is added to the <see cref="TextHyperlink.TextRuns"/> collection of the <see cref="TextHyperlink"/> object</param>
		/// <param name="font">Custom <see cref="Font"/> of the <see cref="TextRun"/>, that is added to the <see cref="TextHyperlink.TextRuns"/> collection of the <see cref="TextHyperlink"/> object or null, if the <see cref="TextRun"/> should take the direct parent's font.</param>
		/// <param name="toolTipText">The text of the <see cref="TextRun"/>, that is added to the <see cref="TextHyperlink.TextRuns"/> collection of the <see cref="TextHyperlink"/> object</param>
		/// <returns>The added <see cref="TextHyperlink"/> object.</returns>
		/// <seealso cref="AddHyperlink(string, string)"/>
		/// <seealso cref="AddHyperlink(string, string, string)"/>
		/// <seealso cref="AddHyperlink(string, string, Font)"/>
		/// <seealso cref="AddHyperlink(string, IList{TextRun}, string)"/>
		/// <seealso cref="AddHyperlink(TextHyperlink)"/>
		/// <seealso cref="InsertHyperlink(int, string)"/>
		/// <seealso cref="InsertHyperlink(int, string, string)"/>
		/// <seealso cref="InsertHyperlink(int, TextHyperlink)"/>
		public TextHyperlink AddHyperlink(string address, string text, Font font, string toolTipText)
		{
			// This run is built without a unit provider; it joins the hyperlink's runs rather than
			// this collection.
			TextRun textRun = new TextRun(text, font);

			List<TextRun> textRuns = new List<TextRun>();
			textRuns.Add(textRun);

			return this.AddHyperlink(address, textRuns, toolTipText);
		}

		/// <summary>
		/// Adds a <see cref="TextHyperlink"/> to the end of the collection.
		/// </summary>
		/// <param name="address">The text which is used for the <see cref="TextRun.Text"/> of the <see cref="TextRun"/> that is added to the <see cref="TextHyperlink.TextRuns"/> collection of the <see cref="TextHyperlink"/> object and which is also used for the <see cref="Hyperlink.Address"/> property of the <see cref="TextHyperlink"/> object</param>
		/// <param name="textRuns">TextRuns of the <see cref="TextHyperlink.TextRuns"/>  of the <see cref="TextHyperlink"/>.</param>
		/// <param name="toolTipText">The text of the <see cref="TextRun"/>, that is added to the <see cref="TextHyperlink.TextRuns"/> collection of the <see cref="TextHyperlink"/> object</param>
		/// <returns>The added <see cref="TextHyperlink"/> object.</returns>
		/// <seealso cref="AddHyperlink(string, string)"/>
		/// <seealso cref="AddHyperlink(string, string, string)"/>
		/// <seealso cref="AddHyperlink(string, string, Font)"/>
		/// <seealso cref="AddHyperlink(string, string, Font, string)"/>
		/// <seealso cref="AddHyperlink(TextHyperlink)"/>
		/// <seealso cref="InsertHyperlink(int, string)"/>
		/// <seealso cref="InsertHyperlink(int, string, string)"/>
		/// <seealso cref="InsertHyperlink(int, TextHyperlink)"/>
		public TextHyperlink AddHyperlink(string address, IList<TextRun> textRuns, string toolTipText)
		{
			// Passed by ref, so the address may be changed before it is stored.
			Hyperlink.VerifyAddress(ref address, false);

			TextHyperlink hyperlink = new TextHyperlink(this.UnitOfMeasurementProvider, address);
			// Runs and tooltip are set before the hyperlink joins the collection, so its hooks see
			// the finished link.
			hyperlink.TextRuns = textRuns;
			hyperlink.ToolTipText = toolTipText;

			this.AddHyperlink(hyperlink);

			return hyperlink;
		}

		/// <summary>
		/// Adds an existing <see cref="TextHyperlink"/> to the end of the collection.
		/// </summary>
		/// <param name="hyperlink">Text hyperlink that will be added.</param>
		/// <seealso cref="AddHyperlink(string, string)"/>
		/// <seealso cref="AddHyperlink(string, string, string)"/>
		/// <seealso cref="AddHyperlink(string, string, Font)"/>
		/// <seealso cref="AddHyperlink(string, string, Font, string)"/>
		/// <seealso cref="AddHyperlink(string, IList{TextRun}, string)"/>
		/// <seealso cref="InsertHyperlink(int, string)"/>
		/// <seealso cref="InsertHyperlink(int, string, string)"/>
		/// <seealso cref="InsertHyperlink(int, TextHyperlink)"/>
		public void AddHyperlink(TextHyperlink hyperlink)
		{
			// No check here; a null hyperlink gets an ArgumentNullException with no name from the
			// base collection.
			this.Add(hyperlink);
		}

		#endregion // AddHyperlink

		#region AddInlinePicture

		/// <summary>
		/// Adds a new <see cref="InlinePicture"/> to the end of the collection.
		/// </summary>
		/// <param name="image"><see cref="Image"/> from which to create <see cref="InlinePicture"/>.</param>
		/// <returns>The added <see cref="InlinePicture"/> object.</returns>
		/// <seealso cref="AddInlinePicture(Image, SizeF?)"/>
		/// <seealso cref="AddInlinePicture(InlinePicture)"/>
		/// <seealso cref="InsertInlinePicture(int, Image)"/>
		public InlinePicture AddInlinePicture(Image image)
		{
			return this.AddInlinePicture(image, null);
		}

		/// <summary>
		/// Adds a new <see cref="InlinePicture"/> with specified range to the end of the collection.
		/// </summary>
		/// <param name="image"><see cref="Image"/> from which to create <see cref="InlinePicture"/>.</param>
		/// <param name="size">Size of the added <see cref="InlinePicture"/>.</param>
		/// <returns>The added <see cref="InlinePicture"/> object.</returns>
		/// <seealso cref="AddInlinePicture(Image)"/>
		/// <seealso cref="AddInlinePicture(InlinePicture)"/>
		/// <seealso cref="InsertInlinePicture(int, Image)"/>
		public InlinePicture AddInlinePicture(Image image, SizeF? size)
		{
			InlinePicture inlinePicture = new InlinePicture(this.UnitOfMeasurementProvider, image);
			// A null size leaves the picture size unset.
			inlinePicture.Size = size;

			this.AddInlinePicture(inlinePicture);

			return inlinePicture;
		}

		/// <summary>
		/// Adds an existing <see cref="InlinePicture"/> to the end of the collection.
		/// </summary>
		/// <param name="inlinePicture">Inline picture that will be added.</param>
		/// <seealso cref="AddInlinePicture(Image)"/>
		/// <seealso cref="AddInlinePicture(Image, SizeF?)"/>
		/// <seealso cref="InsertInlinePicture(int, Image)"/>
		public void AddInlinePicture(InlinePicture inlinePicture)
		{
			this.Add(inlinePicture);
		}

		#endregion // AddInlinePicture

		#region AddInlineShape

		/// <summary>
		/// Adds a new <see cref="InlineShape"/> to the end of the collection.
		/// </summary>
		/// <param name="shapeType">The <see cref="ShapeType"/> of the <see cref="VmlShape"/> for the <see cref="InlineShape"/>.</param>
		/// <returns>The added <see cref="InlineShape"/> object.</returns>
		/// <seealso cref="AddInlineShape(ShapeType, SizeF?)"/>
		/// <seealso cref="InsertInlineShape(int, ShapeType)"/>
		public InlineShape AddInlineShape(ShapeType shapeType)
		{
			return this.AddInlineShape(shapeType, null);
		}

		/// <summary>
		/// Adds a new <see cref="InlineShape"/> with specified range to the end of the collection.
		/// </summary>
		/// <param name="shapeType">The <see cref="ShapeType"/> of the <see cref="VmlShape"/> for the <see cref="InlineShape"/>.</param>
		/// <param name="size">Size of the added <see cref="InlineShape"/>.</param>
		/// <returns>The added <see cref="InlineShape"/> object.</returns>
		/// <seealso cref="AddInlineShape(ShapeType)"/>
		/// <seealso cref="InsertInlineShape(int, ShapeType)"/>
		public InlineShape AddInlineShape(ShapeType shapeType, SizeF? size)
		{
			InlineShape inlineShape = new InlineShape(this.UnitOfMeasurementProvider, shapeType);
			// A null size leaves the shape size unset.
			inlineShape.Size = size;

			this.AddInlineShape(inlineShape);

			return inlineShape;
		}

		/// <summary>
		/// Adds an existing <see cref="InlineShape"/> to the end of the collection.
		/// </summary>
		/// <param name="inlineShape">Inline shape that will be added.</param>
		/// <seealso cref="InsertInlineShape(int, InlineShape)"/>
		public void AddInlineShape(InlineShape inlineShape)
		{
			this.Add(inlineShape);
		}

		/// <summary>
		/// Adds an <see cref="InlineShape"/> from an existing <see cref="VmlShape"/> to the end of the collection.
		/// </summary>
		/// <param name="shape">The <see cref="VmlShape" /> from which to create an <see cref="InlineShape" />.</param>
		/// <returns>The added <see cref="InlineShape"/> object.</returns>
		/// <seealso cref="AddInlineShape(InlineShape)"/>
		/// <seealso cref="AddInlineShape(ShapeType)"/>
		/// <seealso cref="AddInlineShape(ShapeType, SizeF?)"/>
		public InlineShape AddInlineShape(VmlShape shape)
		{
			// There is no null check on the shape here, unlike the anchored-shape methods.
			InlineShape inlineShape = new InlineShape(this.UnitOfMeasurementProvider, shape);

			this.AddInlineShape(inlineShape);

			return inlineShape;
		}

		#endregion // AddInlineShape

		#region AddPageNumberField

		/// <summary>
		/// Adds a <see cref="PageNumberField"/> to the end of the collection.
		/// </summary>
		/// <param name="format"><see cref="PageNumberFieldFormat"/> of the page number.</param>
		/// <returns>The added <see cref="PageNumberField"/> object.</returns>
		/// <seealso cref="InsertPageNumberField(int, PageNumberFieldFormat)"/>
		/// <seealso cref="InsertPageNumberField(int, PageNumberField)"/>
		public PageNumberField AddPageNumberField(PageNumberFieldFormat format)
		{
			// Checked before the field is built, so a paragraph outside a header or footer gets an
			// exception and nothing is added.
			this.VerifyPageNumberField();

			PageNumberField pageNumberField = new PageNumberField(this.UnitOfMeasurementProvider, format);

			this.Add(pageNumberField);

			return pageNumberField;
		}

		#endregion // AddPageNumberField

		#region InsertTextRun

		/// <summary>
		/// Inserts a <see cref="TextRun"/> into the collection.
		/// </summary>
		/// <param name="index">Index of the new collection item.</param>
		/// <param name="text">Text of the inserted <see cref="TextRun"/>.</param>
		/// <returns>The inserted <see cref="TextRun"/> object.</returns>
		/// <seealso cref="InsertTextRun(int, TextRun)"/>
		/// <seealso cref="AddTextRun(string)"/>
		/// <seealso cref="AddTextRun(string, Font)"/>
		/// <seealso cref="AddTextRun(string, Font, Nullable<bool>)"/>
		/// <seealso cref="AddTextRun(TextRun)"/>
		public TextRun InsertTextRun(int index, string text)
		{
			// Unlike AddNewLine, this does not set NewLineType from the document.
			TextRun textRun = new TextRun(this.UnitOfMeasurementProvider, text, null);
			this.InsertTextRun(index, textRun);

			return textRun;
		}

		/// <summary>
		/// Inserts a <see cref="TextRun"/> into the collection.
		/// </summary>
		/// <param name="index">Index of the new collection item.</param>
		/// <param name="textRun"><see cref="TextRun"/> to be inserted.</param>
		/// <seealso cref="InsertTextRun(int, string)"/>
		/// <seealso cref="AddTextRun(string)"/>
		/// <seealso cref="AddTextRun(string, Font)"/>
		/// <seealso cref="AddTextRun(string, Font, Nullable<bool>)"/>
		/// <seealso cref="AddTextRun(TextRun)"/>
		public void InsertTextRun(int index, TextRun textRun)
		{
			this.Insert(index, textRun);
		}

		#endregion // InsertTextRun

		#region InsertHyperlink

		/// <summary>
		/// Inserts a <see cref="TextHyperlink"/> at the specified index in the collection.
		/// </summary>
		/// <param name="index">The index at which to insert the new item. If <b>index</b> is less than zero, it is set to zero. If <b>index</b> is greater than the <see cref="CollectionBase{T}.Count"/>, it is set to be equal to it.</param>
		/// <param name="address">The text that is used for the <see cref="Hyperlink.Address"/> property of the <see cref="TextHyperlink"/> object object which is being added.</param>
		/// <returns>The inserted <see cref="TextHyperlink"/> object</returns>
		/// <seealso cref="InsertHyperlink(int, string, string)"/>
		/// <seealso cref="InsertHyperlink(int, TextHyperlink)"/>
		/// <seealso cref="AddHyperlink(string, string)"/>
		/// <seealso cref="AddHyperlink(string, string, string)"/>
		/// <seealso cref="AddHyperlink(string, string, Font)"/>
		/// <seealso cref="AddHyperlink(string, string, Font, string)"/>
		/// <seealso cref="AddHyperlink(string, IList{TextRun}, string)"/>
		/// <seealso cref="AddHyperlink(TextHyperlink)"/>
		public TextHyperlink InsertHyperlink(int index, string address)
		{
			return this.InsertHyperlink(index, address, null);
		}

		/// <summary>
		/// Inserts a <see cref="TextHyperlink"/> at the specified index in the collection.
		/// </summary>
		/// <param name="index">The index at which to insert the new item. If <b>index</b> is less than zero, it is set to zero. If <b>index</b> is greater than the <see cref="CollectionBase{T}.Count"/>, it is set to be equal to it.</param>
		/// <param name="address">The text that is used for the <see cref="Hyperlink.Address"/> property of the <see cref="TextHyperlink"/> object.</param>
		/// <param name="text">The text that is used for the <b>Text</b> property of the <see cref="TextRun"/> that is added to the <see cref="TextHyperlink.TextRuns"/> collection of the <see cref="TextHyperlink"/> object which is being added.</param>
		/// <returns>The inserted <see cref="TextHyperlink"/> object.</returns>
		/// <seealso cref="InsertHyperlink(int, string)"/>
		/// <seealso cref="InsertHyperlink(int, TextHyperlink)"/>
		/// <seealso cref="AddHyperlink(string, string)"/>
		/// <seealso cref="AddHyperlink(string, string, string)"/>
		/// <seealso cref="AddHyperlink(string, string, Font)"/>
		/// <seealso cref="AddHyperlink(string, string, Font, string)"/>
		/// <seealso cref="AddHyperlink(string, IList{TextRun}, string)"/>
		/// <seealso cref="AddHyperlink(TextHyperlink)"/>
		public TextHyperlink InsertHyperlink(int index, string address, string text)
		{
			// The address is checked and may be changed before the hyperlink is created.
			Hyperlink.VerifyAddress(ref address, false);

			TextHyperlink hyperlink = new TextHyperlink(this.UnitOfMeasurementProvider, address, text);
			this.InsertHyperlink(index, hyperlink);

			return hyperlink;
		}

		/// <summary>
		/// Inserts a <see cref="TextHyperlink"/> at the specified index in the collection.
		/// </summary>
		/// <param name="index">The index at which to insert the new item. If <b>index</b> is less than zero, it is set to zero. If <b>index</b> is greater than the <see cref="CollectionBase{T}.Count"/>, it is set to be equal to it.</param>
		/// <param name="hyperlink"><see cref="TextHyperlink"/> to be inserted.</param>
		/// <seealso cref="InsertHyperlink(int, string)"/>
		/// <seealso cref="InsertHyperlink(int, string, string)"/>
		/// <seealso cref="AddHyperlink(string, string)"/>
		/// <seealso cref="AddHyperlink(string, string, string)"/>
		/// <seealso cref="AddHyperlink(string, string, Font)"/>
		/// <seealso cref="AddHyperlink(string, string, Font, string)"/>
		/// <seealso cref="AddHyperlink(string, IList{TextRun}, string)"/>
		/// <seealso cref="AddHyperlink(TextHyperlink)"/>
		public void InsertHyperlink(int index, TextHyperlink hyperlink)
		{
			this.Insert(index, hyperlink);
		}

		#endregion // InsertHyperlink

		#region InsertInlinePicture

		/// <summary>
		/// Inserts a new <see cref="InlinePicture"/> at the specified index in the collection.
		/// </summary>
		/// <param name="index">Index of the new collection item.</param>
		/// <param name="image"><see cref="Image"/> to be inserted.</param>
		/// <returns>The inserted <see cref="InlinePicture"/> object.</returns>
		/// <seealso cref="InsertInlinePicture(int, InlinePicture)"/>
		/// <seealso cref="AddInlinePicture(Image)"/>
		/// <seealso cref="AddInlinePicture(Image, SizeF?)"/>
		/// <seealso cref="AddInlinePicture(InlinePicture)"/>
		public InlinePicture InsertInlinePicture(int index, Image image)
		{
			// No null check here; the image goes straight to the picture constructor.
			InlinePicture inlinePicture = new InlinePicture(this.UnitOfMeasurementProvider, image);

			this.InsertInlinePicture(index, inlinePicture);

			return inlinePicture;
		}

		/// <summary>
		/// Inserts an existing <see cref="InlinePicture"/> at the specified position in the collection.
		/// </summary>
		/// <param name="index">Index of the new collection item.</param>
		/// <param name="inlinePicture"><see cref="InlinePicture"/> to be inserted.</param>
		/// <seealso cref="InsertInlinePicture(int, Image)"/>
		/// <seealso cref="AddInlinePicture(Image)"/>
		/// <seealso cref="AddInlinePicture(Image, SizeF?)"/>
		/// <seealso cref="AddInlinePicture(InlinePicture)"/>
		public void InsertInlinePicture(int index, InlinePicture inlinePicture)
		{
			this.Insert(index, inlinePicture);
		}

		#endregion // InsertInlinePicture

		#region InsertInlineShape

		/// <summary>
		/// Inserts a new <see cref="InlineShape"/> at the specified index in the collection.
		/// </summary>
		/// <param name="index">Index of the new collection item.</param>
		/// <param name="shapeType">The <see cref="ShapeType"/> of the <see cref="VmlShape"/> for the <see cref="InlineShape"/>.</param>
		/// <returns>The inserted <see cref="InlineShape"/> object.</returns>
		/// <seealso cref="AddInlineShape(ShapeType)"/>
		/// <seealso cref="AddInlineShape(ShapeType, SizeF?)"/>
		/// <seealso cref="InsertInlineShape(int, InlineShape)"/>
		public InlineShape InsertInlineShape(int index, ShapeType shapeType)
		{
			InlineShape inlineShape = new InlineShape(this.UnitOfMeasurementProvider, shapeType);

			this.InsertInlineShape(index, inlineShape);

			return inlineShape;
		}

		/// <summary>
		/// Inserts an existing <see cref="InlineShape"/> at the specified position in the collection.
		/// </summary>
		/// <param name="index">Index of the new collection item.</param>
		/// <param name="inlineShape"><see cref="InlineShape"/> to be inserted.</param>
		/// <seealso cref="AddInlineShape(InlineShape)"/>
		/// <seealso cref="InsertInlineShape(int, ShapeType)"/>
		public void InsertInlineShape(int index, InlineShape inlineShape)
		{
			this.Insert(index, inlineShape);
		}

		#endregion // InsertInlineShape

		#region InsertPageNumberField

		/// <summary>
		/// Inserts a new <see cref="PageNumberField"/> at the specified index in the collection.
		/// </summary>
		/// <param name="index">Index of the new collection item.</param>
		/// <param name="format"><see cref="PageNumberFieldFormat"/> of the page number.</param>
		/// <returns>The inserted <see cref="PageNumberField"/> object.</returns>
		/// <seealso cref="AddPageNumberField(PageNumberFieldFormat)"/>
		/// <seealso cref="InsertPageNumberField(int, PageNumberField)"/>
		public PageNumberField InsertPageNumberField(int index, PageNumberFieldFormat format)
		{
			PageNumberField pageNumberField = new PageNumberField(this.UnitOfMeasurementProvider, format);
			this.InsertPageNumberField(index, pageNumberField);

			return pageNumberField;
		}

		/// <summary>
		/// Inserts a <see cref="PageNumberField" /> at the specified index in the collection.
		/// </summary>
		/// <param name="index">Index of the new collection item.</param>
		/// <param name="pageNumberField"><see cref="PageNumberField"/> to be inserted.</param>
		/// <seealso cref="AddPageNumberField(PageNumberFieldFormat)"/>
		/// <seealso cref="InsertPageNumberField(int, PageNumberFieldFormat)"/>
		public void InsertPageNumberField(int index, PageNumberField pageNumberField)
		{
			// Checked before insertion, as in AddPageNumberField, so a failure changes nothing.
			this.VerifyPageNumberField();
			
			this.Insert(index, pageNumberField);
		}

		#endregion // InsertPageNumberField

		#region Private

		internal override void OnItemAdded(ParagraphContent item)
		{
			base.OnItemAdded(item);

			// Items take this collection's provider while they are members and lose it on removal.
			item.InitUnitOfMeasurementProvider(this.UnitOfMeasurementProvider);
		}

		internal override void OnItemRemoved(ParagraphContent item)
		{
			base.OnItemRemoved(item);

			// Cleared after the base hook so removal handlers still see the provider.
			item.InitUnitOfMeasurementProvider(null);
		}

		private void VerifyPageNumberField()
		{
			// Page number fields are only allowed in paragraphs whose owner is a header or footer.
			if (!this.paragraph.IsInHeaderOrFooter)
				throw new System.Exception(SR.GetString("Exception_ContentRunsCollection_PageNumberFieldNotSupported"));
		}

		#endregion Private

		#endregion // Methods

		#region Fields

		private Paragraph paragraph;

		#endregion // Fields
	}
}
