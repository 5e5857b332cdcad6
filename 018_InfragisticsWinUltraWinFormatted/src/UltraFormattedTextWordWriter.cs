using System;
using System.IO;
using System.Drawing;
using System.ComponentModel;
using System.Collections.Generic;

using Infragistics.Shared;
using Infragistics.Documents.Word;
using Infragistics.Win.FormattedLinkLabel;

namespace Infragistics.Win.UltraWinFormattedText.WordWriter
{
	/// <summary>
	/// Parses the markup into a node tree and walks it, opening and closing paragraphs as the nodes
	/// require. Floating images are held back and written as anchored pictures when their paragraph
	/// closes. Export state lives in fields, so one instance should run one export at a time.
	/// </summary>
	[ToolboxItemFilter( "System.Windows.Forms", ToolboxItemFilterType.Allow ),
	DefaultEvent( "ExportStarted" ),
    LicenseProvider( typeof( UltraLicenseProvider ) ),
	UltraLicense( "UltraFormattedTextWordWriter" ),
	Designer( "Infragistics.Shared.UltraComponentDesigner, " + AssemblyRef.Design ),
	LocalizedDescription( "LD_UltraFormattedTextWordWriter" ) 
	]
    [ToolboxBitmap(typeof(UltraFormattedTextWordWriter), "ToolboxBitmaps.CLR3." + "UltraFormattedTextWordWriter" + "30.png")]
	public class UltraFormattedTextWordWriter : UltraComponentBase, IUltraLicensedComponent
	{
		private UltraLicense license = null;

		#region export events

			#region ExportStarted

        /// <summary>
        /// <para class="body">Event is invoked when an the object is about to start exporting.</para>
        /// </summary>
        [LocalizedDescription("LDR_UltraFormattedTextWordWriter_E_ExportStarted")]
        public event EventHandler<ExportStartedEventArgs> ExportStarted;

        /// <summary>
        /// Invokes any code associated with the <see cref="ExportStarted"/> event.
        /// </summary>
        protected virtual void OnExportStarted(ExportStartedEventArgs e)
        {
            // Handlers run synchronously on the exporting thread. With no handler, the default
            // values stand.
            if (this.ExportStarted != null)
            {
                this.ExportStarted(this, e);
            }
        }

			#endregion ExportStarted

			#region ExportEnding

		/// <summary>
		/// <para class="body">Event is invoked when the object is about to finish exporting.</para>
		/// </summary>
		[LocalizedDescription("LDR_UltraFormattedTextWordWriter_E_ExportEnding")]
		public event EventHandler<ExportEndingEventArgs> ExportEnding;

		/// <summary>
		/// Invokes any code associated with the <see cref="ExportEnding"/> event.
		/// </summary>
		protected virtual void OnExportEnding( ExportEndingEventArgs e )
		{
			if ( this.ExportEnding != null )
			{
				this.ExportEnding( this, e );
			}
		}

		#endregion ExportEnding

			#region ExportEnded

		/// <summary>
		/// <para class="body">Event is invoked when an the object has ended exporting.</para>
		/// </summary>
		[LocalizedDescription("LDR_UltraFormattedTextWordWriter_E_ExportEnded")]
			public event EventHandler<ExportEndedEventArgs> ExportEnded;

			/// <summary>
			/// Invokes any code associated with the <see cref="ExportEnded"/> event.
			/// </summary>
		protected virtual void OnExportEnded( ExportEndedEventArgs e )
			{
				if ( this.ExportEnded != null )
				{
					this.ExportEnded( this, e );
				}
			}

			#endregion ExportEnded

			#region HyperlinkExporting

		/// <summary>
		/// <para class="body">Event is invoked when a hyperlink is about to be exported.</para>
		/// </summary>
		[LocalizedDescription("LDR_UltraFormattedTextWordWriter_E_HyperlinkExporting")]
		public event EventHandler<HyperlinkExportingEventArgs> HyperlinkExporting;

		/// <summary>
		/// Invokes any code associated with the <see cref="HyperlinkExporting"/> event.
		/// </summary>
		protected virtual void OnHyperlinkExporting(HyperlinkExportingEventArgs e)
		{
			if (this.HyperlinkExporting != null)
			{
                this.HyperlinkExporting(this, e);
			}
		}

			#endregion HyperlinkExporting

			#region TextExporting

		/// <summary>
		/// <para class="body">Event is invoked when text is about to be exported.</para>
		/// </summary>
		[LocalizedDescription("LDR_UltraFormattedTextWordWriter_E_TextExporting")]
		public event EventHandler<TextExportingEventArgs> TextExporting;

			/// <summary>
			/// Invokes any code associated with the <see cref="TextExporting"/> event.
			/// </summary>
		protected virtual void OnTextExporting( TextExportingEventArgs e )
			{
				if ( this.TextExporting != null )
				{
					this.TextExporting( this, e );
				}
			}

			#endregion TextExporting

			#region ImageExporting

		/// <summary>
		/// <para class="body">Event is invoked when an image is about to be exported.</para>
		/// </summary>
		[LocalizedDescription("LDR_UltraFormattedTextWordWriter_E_ImageExporting")]
		public event EventHandler<ImageExportingEventArgs> ImageExporting;

			/// <summary>
			/// Invokes any code associated with the <see cref="ImageExporting"/> event.
			/// </summary>
		protected virtual void OnImageExporting( ImageExportingEventArgs e )
			{
				if ( this.ImageExporting != null )
				{
					this.ImageExporting( this, e );
				}
			}

			#endregion ImageExporting

			#region HyperlinkExported

        /// <summary>
        /// <para class="body">Event is invoked when the hyperlink has been exported.</para>
        /// </summary>
        [LocalizedDescription("LDR_UltraFormattedTextWordWriter_E_HyperlinkExported")]
        public event EventHandler<HyperlinkExportedEventArgs> HyperlinkExported;

        /// <summary>
        /// Invokes any code associated with the <see cref="HyperlinkExported"/> event.
        /// </summary>
        protected virtual void OnHyperlinkExported(HyperlinkExportedEventArgs e)
        {
            if (this.HyperlinkExported != null)
            {
                this.HyperlinkExported(this, e);
            }
        }

			#endregion HyperlinkExported

			#region ImageExported

		/// <summary>
		/// <para class="body">Event is invoked when the image has been exported.</para>
		/// </summary>
		[LocalizedDescription("LDR_UltraFormattedTextWordWriter_E_ImageExported")]
		public event EventHandler<ImageExportedEventArgs> ImageExported;

		/// <summary>
		/// Invokes any code associated with the <see cref="ImageExported"/> event.
		/// </summary>
		protected virtual void OnImageExported( ImageExportedEventArgs e )
		{
			if ( this.ImageExported != null )
			{
				this.ImageExported( this, e );
			}
		}
			#endregion ImageExported

			#region TextExported

		/// <summary>
		/// <para class="body">Event is invoked when the text has been exported.</para>
		/// </summary>
		[LocalizedDescription("LDR_UltraFormattedTextWordWriter_E_TextExported")]
		public event EventHandler<TextExportedEventArgs> TextExported;

		/// <summary>
		/// Invokes any code associated with the <see cref="TextExported"/> event.
		/// </summary>
		protected virtual void OnTextExported( TextExportedEventArgs e )
		{
			if ( this.TextExported != null )
			{
				this.TextExported( this, e );
			}
		}

			#endregion TextExported

		#endregion export events

        private UltraFormattedTextEditorBase formattedText;
		/// <summary>
		/// Running widths of the left- and right-floating pictures already placed in the current
		/// paragraph, in writer units. Reset by ClearAnchoredPictureList.
		/// </summary>
		private float horizontalOffsetLeft = 0;
		private float horizontalOffsetRight = 0;
        /// <summary>
        /// Floating image nodes waiting for their paragraph to close. anchoredPictureUrl holds the
        /// matching link address, or null, at the same index, so the two lists must grow and clear
        /// together.
        /// </summary>
        List<NodeBase> anchoredPictures = new List<NodeBase>();
        List<string> anchoredPictureUrl = new List<string>();
        /// <summary>
        /// Set per export. Its flags are overwritten before each node's appearance is resolved.
        /// </summary>
        private ResolveAppearanceContext resolvecont;
        /// <summary>
        /// Properties of the current paragraph, reused whenever a paragraph is reopened to flush
        /// floating pictures. Null until the first paragraph node is seen.
        /// </summary>
        private ParagraphProperties paragraphProps = null;
		/// <summary>
		/// Set when the export opened the first paragraph itself, so that Export closes it at the
		/// end.
		/// </summary>
		bool shouldEndParagraph = false;

		#region Construction

		public UltraFormattedTextWordWriter() : base()
		{
			try
			{
				// A missing license file is swallowed, leaving license null. Any other validation
				// failure propagates out of the constructor.
				license = LicenseManager.Validate( typeof( UltraFormattedTextWordWriter ), this ) as UltraLicense;
			}
			catch ( FileNotFoundException )
			{
			}
		}

		/// <summary>
		/// Initializes a new <see cref="UltraFormattedTextWordWriter"/> with the specified container.
		/// </summary>
		/// <param name="container">The container to which to add this object.</param>
    	public UltraFormattedTextWordWriter( System.ComponentModel.IContainer container ) : this()
		{
			if ( null != container )
				container.Add( this );
		}
		#endregion // Construction

		#region Dispose

		/// <summary>
		/// Releases the resources used by the component.
		/// </summary>
		/// <param name="disposing"></param>
    	protected override void Dispose( bool disposing )
    	{
			base.Dispose( disposing );	
		}
		#endregion //Dispose

		#region About

		/// <summary>
		/// Displays the About dialog at design time.
		/// </summary>
		[DesignOnly( true )]
		[LocalizedDescription( "LD_MenuItemInfo_P_About" )]
		[LocalizedCategory( "LC_Design" )]
		[EditorBrowsable( EditorBrowsableState.Never )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[ParenthesizePropertyName( true )]
		[Editor( typeof( AboutDialogEditor ), typeof( System.Drawing.Design.UITypeEditor ) )]
		[MergableProperty( false )]
		public object About
		{
			get
			{
				return null;
			}
		}

		#endregion //About

		#region License

		UltraLicense IUltraLicensedComponent.License
		{
			get
			{
				return this.license;
			}
		}

		#endregion //License

		#region ProcessNode

        /// <summary>
        /// Process the nodes of the Formatted Text.
        /// </summary>
        /// <param name="node">current node being processed.</param>
        /// <param name="writer">writer object used to write to the document being created.</param>
        internal void ProcessNode(NodeBase node, WordDocumentWriter writer, bool firstCall)
        {
            // Only the outermost call decides whether this export owns the closing EndParagraph.
            if (firstCall && writer.WriterState.HasFlag(WriterState.OpenParagraph) == false)
                shouldEndParagraph = true;

            if (node is NodeParagraph)
            {
                // Built before the previous paragraph closes, but applied only when the new
                // paragraph starts.
                ParagraphProperties parProps = ParagraphProperties.Create(writer);

                // Pending floating pictures go into a reopened paragraph with the previous
                // paragraph's properties, which are still in paragraphProps. This keeps them
                // beside the text they came from rather than in the new paragraph.
                if (writer.WriterState.HasFlag(WriterState.OpenParagraph))
                {
                    if (anchoredPictures.Count > 0)
                    {
                        writer.EndParagraph();
                        writer.StartParagraph(paragraphProps);
                        for (int i = 0; i < anchoredPictures.Count; i++)
                        {
                            AddAnchoredPicture(writer, anchoredPictures[i], anchoredPictureUrl[i]);
                        }

                        this.ClearAnchoredPictureList();
                    }

                    writer.EndParagraph();
                }


                switch (node.LineAlignmentResolved)
                {
                    case LineAlignment.Center:
                        parProps.Alignment = ParagraphAlignment.Center;
                        break;
                    case LineAlignment.Justify:
                        parProps.Alignment = ParagraphAlignment.Justified;
                        break;
                    case LineAlignment.Near:
                    case LineAlignment.Default:
                        parProps.Alignment = ParagraphAlignment.Left;
                        break;
                    case LineAlignment.Far:
                        parProps.Alignment = ParagraphAlignment.Right;
                        break;
                }

                // Stored so that later reopenings reuse this paragraph's properties: line breaks,
                // picture flushes and the final flush in Export.
                this.paragraphProps = parProps;
                writer.StartParagraph(this.paragraphProps);
            }
            else
            {
                // Text, images and rules need an open paragraph. Before any paragraph node, it
                // opens with null properties.
                if (writer.WriterState.HasFlag(WriterState.OpenParagraph) == false)
                    writer.StartParagraph(this.paragraphProps);

                // A null node ends the walk. The paragraph opened above stays open for Export to
                // flush pictures into and close.
                if (node == null)
                    return;

                // When floating pictures are pending, the break is used to flush them into a
                // reopened paragraph instead.
                if (node is NodeBreakLine)
                {
                    if (anchoredPictures.Count > 0)
                    {
                        writer.EndParagraph();
                        writer.StartParagraph(this.paragraphProps);
                        for (int i = 0; i < anchoredPictures.Count; i++)
                        {
                            AddAnchoredPicture(writer, anchoredPictures[i], anchoredPictureUrl[i]);
                        }

                        this.ClearAnchoredPictureList();
                    }
                    else
                    {
                        writer.AddNewLine(NewLineType.New);
                    }

                }
                else if (node is NodeHR)
                {
                    writer.AddNewLine(NewLineType.New);
                    //Set the size of the line to be the length of the line in the document..
                    VmlShape line = VmlShape.Create(writer, ShapeType.Line);
                    line.Size = new SizeF(467, 0);

                    writer.AddInlineShape(line);
                }
                else if (node is NodeText || node is NodeAnchor)
                {
                    writer.NewLineType = NewLineType.New;
                    //find the appearanceData for this node
                    AppearanceData apData = new AppearanceData();

                    // Reset on every node, because the same context is shared across nodes and
                    // passed by reference.
                    this.resolvecont.flags = AppearancePropFlags.AllRenderAndCursor;
                    
                    node.ResolveAppearance(ref apData, ref resolvecont);
                    
                    FontData fontdata = apData.FontData;

                    //write fonts of .NET 
                    //to word
                    Infragistics.Documents.Word.Font wordfont = writer.CreateFont();
                    // Font styles left at Default are written as off.
                    wordfont.Italic = Utilities.DefaultableBooleanToBool(fontdata.Italic);
                    wordfont.Bold = Utilities.DefaultableBooleanToBool( fontdata.Bold);

                    if (Utilities.DefaultableBooleanToBool(fontdata.Underline) == true)
                    {
                        wordfont.Underline = Underline.Single;
                    }
                    wordfont.Name = fontdata.Name;
                    wordfont.BackColor = apData.BackColor;
                    wordfont.ForeColor = apData.ForeColor;

                    // A size of 0 means none was resolved, so the writer font's own size is kept.
                    if (apData.FontData.SizeInPoints != 0)
                    {
                        wordfont.Size = apData.FontData.SizeInPoints;
                    }

                    //change the position of the font based on the node being processed.
                    switch (node.VerticalAlignmentResolved)
                    {
                        case VerticalAlignment.Top:
                            wordfont.Effects.VerticalAlignment = FontVerticalAlignment.SuperScript;
                            break;

                        case VerticalAlignment.Baseline:
                            wordfont.Effects.VerticalAlignment = FontVerticalAlignment.Baseline;
                            break;

                        default:
                            //Nothing to change for the other VerticalAlignment Settings
                            break;
                    }//end switch(node.VerticalAlignmentResolved)
                    
                    if (node is NodeText)
                    {
                        String text = node.GetText(true);

                        TextExportingEventArgs args = new TextExportingEventArgs(text);
                        this.OnTextExporting(args);

                        // Handlers may replace the text. TextExported receives the replaced text,
                        // not the original.
                        text = args.Text;
                        if (args.Cancel == false)
                        {
                            writer.AddTextRun(text, wordfont, false);
                            TextExportedEventArgs args2 = new TextExportedEventArgs(text);
                            this.OnTextExported(args2);
                        }
                    }
                  
                    else
                    {
                        // Only the first child is inspected. An image child becomes a linked
                        // picture; anything else is taken as the link text.
                        String url = ((NodeAnchor)node).HRef;
                        // Precondition: the anchor has a child node.
                        if (node.FirstChildNode.GetType() == typeof(NodeImage))
                        {

                            NodeBase tempNode = node.FirstChildNode;
                            // Both Width and Height must have values here.
                            Size oldsize = new Size(tempNode.Style.Width.Value, tempNode.Style.Height.Value);
                            SizeF convertedSize = Utilities.PixelsToWordUnits(oldsize, writer);
                            //Cleanup the memory..
                            Image newImage = null;
                            Image imgTemp = null;
                            //Is the Node Referenced by ImageUrl or Image Property.
                            if (((NodeImage)tempNode).ImageEmbedded == true)
                            {
                                //Referenced by Image property..
                                newImage = ((NodeImage)tempNode).Image;
                            }
                            else
                            {

                                // imgTemp tracks only images loaded here, which this method
                                // disposes. Embedded images belong to the node and are not
                                // disposed.
                                newImage = Image.FromFile(((NodeImage)tempNode).ImageURI);
                                imgTemp = newImage;
                            }
                            // For a floating picture, the image loaded above is disposed below
                            // unused. AddAnchoredPicture loads it again when the paragraph is
                            // flushed.
                            if (tempNode.Style.FloatType == FloatType.Left || tempNode.Style.FloatType == FloatType.Right)
                            {
                                anchoredPictures.Add(tempNode);
                                anchoredPictureUrl.Add(url);
                            }
                            else
                            {

                                ImageExportingEventArgs imagearg = new ImageExportingEventArgs(newImage);
                                this.OnImageExporting(imagearg);

                                // If a handler swaps the image, only the originally loaded one is
                                // disposed below.
                                newImage = imagearg.Image;
                                if (imagearg.Cancel == false)
                                {
                                    InlinePicture inlinePic = InlinePicture.Create(writer, newImage);
                                    inlinePic.Size = convertedSize;
                                    // The inline picture carries the anchor's address as its
                                    // hyperlink.
                                    inlinePic.Hyperlink.Address = url;
                                    writer.AddInlinePicture(inlinePic);
                                    ImageExportedEventArgs args2 = new ImageExportedEventArgs(newImage);
                                    this.OnImageExported(args2);
                                }
                                
                            }

                            if (imgTemp != null)
                            {
                                imgTemp.Dispose();
                            }

                        }
                        else
                        {
                            //Text is template for the hyperlink to be displayed.
                            String text = node.FirstChildNode.GetText(true);
                            String tooltip = node.TitleResolved;
                            //hyperlinks when exporting are <a href = target=> tags.
                            HyperlinkExportingEventArgs imagearg = new HyperlinkExportingEventArgs(url, text, tooltip);
                            this.OnHyperlinkExporting(imagearg);

                            //Store the text to be displayed in case the user changes it
                            text = imagearg.HyperlinkDisplayText;
                            url = imagearg.Url;
                            String tooltip2 = imagearg.Tooltip;
                            if (imagearg.Cancel == false)
                            {
                                writer.AddHyperlink(url, text, wordfont, tooltip2);
                                // The event receives the possibly changed display text, not the
                                // address.
                                HyperlinkExportedEventArgs args = new HyperlinkExportedEventArgs(text);
                                this.OnHyperlinkExported(args);
                            }
                        }
                        //Move to the next sibling, as this was not a single text or image
                        node = node.GetSuccessor();
                    }

                }
                else if (node is NodeImage)
                {
                    // Both Width and Height must have values here.
                    Size oldsize = new Size(node.Style.Width.Value, node.Style.Height.Value);
                    //convert to word units so a picture is not to big, or hard to see..
                    SizeF convertedSize = Utilities.PixelsToWordUnits(oldsize, writer);
                    //Cleanup the memory..
                    Image newImage = null;
                    Image imgTemp = null;
                    //Is the Node Referenced by ImageUrl or Image Property.
                    if (((NodeImage)node).ImageEmbedded == true)
                    {
                        //Referenced by Image property..
                        newImage = ((NodeImage)node).Image;
                    }
                    else
                    {
                        newImage = Image.FromFile(((NodeImage)node).ImageURI);
                        imgTemp = newImage;
                    }

                    // A null address keeps both lists the same length for plain floating images.
                    if (node.Style.FloatType == FloatType.Left || node.Style.FloatType == FloatType.Right)
                    {
                        anchoredPictures.Add(node);
                        anchoredPictureUrl.Add(null);
                    }
                    else
                    {
                        ImageExportingEventArgs arg = new ImageExportingEventArgs(newImage);
                        this.OnImageExporting(arg);

                        newImage = arg.Image;
                        if (arg.Cancel == false)
                        {
                            // Unlike images inside an anchor, no hyperlink is attached here.
                            writer.AddInlinePicture(newImage, convertedSize);
                            ImageExportedEventArgs args2 = new ImageExportedEventArgs(newImage);
                            this.OnImageExported(args2);                            
                        }
                    }


                    if (imgTemp != null)
                    {
                        imgTemp.Dispose();
                    }
                }
            }
            NodeBase tNode = node.GetSuccessor();

            //start the process with the sibling.
            ProcessNode(tNode, writer, false);


        }

        /// <summary>
        /// Add the images from the formatted text to the word document before or after the current paragraph they were found in.
        /// </summary>
        /// <param name="writer">the word WordDocumentWriter that is processing the Formatted Text.</param>
        /// <param name="node">the image node.</param>
        /// <param name="imageurl">the url if the image is referenced as a file..</param>
        private void AddAnchoredPicture(WordDocumentWriter writer, NodeBase node, string imageurl)
        {
            //Extract the image to store from the Node.
            Image newImage = null;
            Image imgTemp = null;
            // Loads the file again, because any copy loaded during the walk was already disposed.
            if (((NodeImage)node).ImageEmbedded == true)
            {
                //Referenced by Image property..
                newImage = ((NodeImage)node).Image;
            }
            else
            {

                newImage = Image.FromFile(((NodeImage)node).ImageURI);
                imgTemp = newImage;
            }

            ImageExportingEventArgs arg = new ImageExportingEventArgs(newImage);
            this.OnImageExporting(arg);

            newImage = arg.Image;
            // A cancelled picture leaves the running offsets unchanged, so the next picture on
            // that side takes its place.
            if (arg.Cancel)
            {
                if (imgTemp != null)
                    imgTemp.Dispose();

                return;
            }
            
            // The size always comes from the node's style, even when a handler supplied a
            // different image.
            Size oldsize = new Size(node.Style.Width.Value, node.Style.Height.Value);
            //convert to word units so a picture is not to big, or hard to see..
            SizeF convertedSize = Utilities.PixelsToWordUnits(oldsize, writer);

            AnchoredPicture AnchoredPic = writer.CreateAnchoredPicture(newImage);
            AnchoredPic.Size = convertedSize;
            AnchoredPic.Hyperlink.Address = imageurl;
            NodeImage nextNode = node.GetPredecessor() as NodeImage;

            AnchoredPic.VerticalOffset = .1F;
            if (node.Style.FloatType == FloatType.Right)
            {
                // Right-floating pictures stack leftward from the right margin. The offset grows
                // first, so widths 1.0 then 0.5 give offsets -1.0 then -1.5.
                horizontalOffsetRight = horizontalOffsetRight + AnchoredPic.Size.Value.Width;
                AnchoredPic.HorizontalOffset = horizontalOffsetRight * -1;
                AnchoredPic.RelativeHorizontalPosition = AnchorRelativeHorizontalPosition.RightMargin;
                

            }
            else
            {
                // Left-floating pictures stack rightward. The offset is read first, so widths 1.0
                // then 0.5 give offsets 0 then 1.0.
                AnchoredPic.HorizontalOffset = horizontalOffsetLeft;
                horizontalOffsetLeft = horizontalOffsetLeft + AnchoredPic.Size.Value.Width;
            }
           
            writer.AddAnchoredPicture(AnchoredPic);

            ImageExportedEventArgs args = new ImageExportedEventArgs(newImage);
            this.OnImageExported(args);
            

            if (imgTemp != null)
            {
                imgTemp.Dispose();
            }            
        }

        #endregion //ProcessNode

        #region EndFormattedTextExport
        /// <summary>
        /// Ends the export and closes the file
        /// </summary>
        /// <param name="writer">writer object used to write to the document being created.</param>
        private void EndFormattedTextExport(WordDocumentWriter writer)
        {
            // The document must be ended before the writer is closed and disposed. ExportEnded
            // fires only after that. Used only for writers this class created.
            writer.EndDocument();
            writer.Close();
            writer.Dispose();
            ExportEndedEventArgs args = new ExportEndedEventArgs();
            this.OnExportEnded(args);
        }
        #endregion //EndFormattedTextExport

        #region ClearAnchoredPictureList

        /// <summary>
        /// Clears the anchored picture list.
        /// </summary>
        private void ClearAnchoredPictureList()
        {
            // Offsets return to 0 so the next paragraph's floating pictures start again at the
            // margins.
            this.anchoredPictures.Clear();
            this.anchoredPictureUrl.Clear();
            this.horizontalOffsetRight = 0;
            this.horizontalOffsetLeft = 0;
            
        }

        #endregion //ClearAnchoredPictureList

        #region Export Functions

			#region Export

        /// <summary>
        /// Writes the formatted text to a document and saves it to the specific
        /// file name
        /// </summary>
        /// <param name="formattedText">Text to be processed</param>
        /// <param name="fileName">File to be created</param>
        public void Export( UltraFormattedTextEditorBase formattedText, string fileName )
        {
            if ( formattedText == null )
                throw new ArgumentNullException("formattedText");
            
            if( fileName == null )
                throw new ArgumentNullException( "fileName" );

            // This overload owns the writer: it starts the document here and ends and disposes it
            // afterwards.
            WordDocumentWriter writer = WordDocumentWriter.Create( fileName );

            try
            {
                writer.StartDocument();
                Export( formattedText, writer );
                this.EndFormattedTextExport( writer );
            }
            finally
            {
                writer.Dispose();
            }
        }

        /// <summary>
        /// Writes the formatted text to a document and saves it to the specific
        /// stream.
        /// </summary>
        /// <param name="formattedText">Text to be processed</param>
        /// <param name="stream">Stream to save the file to.</param>
        public void Export(UltraFormattedTextEditorBase formattedText, System.IO.Stream stream)
        {
            if (formattedText == null)
                throw new ArgumentNullException("formattedText");

            if (stream == null)
                throw new ArgumentNullException("stream");

            WordDocumentWriter writer = WordDocumentWriter.Create(stream);

            writer.StartDocument();
            Export(formattedText, writer);
			this.EndFormattedTextExport( writer );
        }

        /// <summary>
        /// Writes the formatted text to a document and saves it using the provided
        /// writer.
        /// </summary>
        /// <param name="formattedText">Text to be processed</param>
        /// <param name="writer">Writer to save the file with.</param>
        public void Export(UltraFormattedTextEditorBase formattedText, WordDocumentWriter writer)
        {
            if (formattedText == null)
                throw new ArgumentNullException("formattedText");

            if (writer == null)
                throw new ArgumentNullException("writer");

            this.formattedText = formattedText;

            // Uses the editor's formatted-text element when present, so resolved fonts and colours
            // match the editor. Otherwise it falls back to the placeholder owner.
            UIElement element = ((IUltraControlElement)this.formattedText).MainUIElement;
            FormattedTextUIElement ftElement = element.GetDescendant(typeof(FormattedTextUIElement)) as FormattedTextUIElement;
            if (ftElement != null)
            {
                this.resolvecont = new ResolveAppearanceContext(ftElement);
            }
            else
            {
                this.resolvecont = new ResolveAppearanceContext(new FormattedLinkLabelOwner());
            }

            // The editor's value is exported through its string form.
            Export(this.formattedText.Value.ToString(), writer);
        }
			#endregion Export

			#region Export - Public

		/// <summary>
		/// Writes the formatted text to a document and saves it to the specific
		/// file name
		/// </summary>
		/// <param name="formattedText">Text to be processed</param>
		/// <param name="fileName">File to be created</param>
		public void Export( string formattedText, string fileName )
		{
			if ( formattedText == null )
				throw new ArgumentNullException("formattedText");
			
			if( fileName == null )
				throw new ArgumentNullException( "fileName" );

			// This overload owns the writer: it starts the document here and ends and disposes it
			// afterwards.
			WordDocumentWriter writer = WordDocumentWriter.Create( fileName );

			try
			{
				writer.StartDocument();
				Export( formattedText, writer );
				this.EndFormattedTextExport(writer);
			}
			finally
			{
				writer.Dispose();
			}
		}

		/// <summary>
		/// Writes the formatted text to a document and saves it to the specific
		/// stream.
		/// </summary>
		/// <param name="formattedText">Text to be processed</param>
		/// <param name="stream">Stream to save the file to.</param>
		public void Export(string formattedText, System.IO.Stream stream)
		{
			if (formattedText == null)
				throw new ArgumentNullException("formattedText");

			if (stream == null)
				throw new ArgumentNullException("stream");

			WordDocumentWriter writer = WordDocumentWriter.Create(stream);

			writer.StartDocument();
			Export(formattedText, writer);
            this.EndFormattedTextExport(writer);
        }

			#endregion Export - Public

       

        #endregion Export Functions

        #region Export

        /// <summary>
        /// Writes the formatted text to a document and saves it using the provided
        /// writer.
        /// </summary>
        /// <param name="formattedText">Text to be processed</param>
        /// <param name="writer">Writer to save the file with.</param>
        public void Export(string formattedText, WordDocumentWriter writer)
        {
            ParsedFormattedTextValue value = null;

            // Keeps any context set by an earlier editor export. Only a context with no owner is
            // replaced with the placeholder owner.
            if ( this.resolvecont.Owner == null )
                this.resolvecont = new ResolveAppearanceContext(new FormattedLinkLabelOwner());

            if (formattedText == null)
                throw new ArgumentNullException("formattedText");

            if (writer == null)
                throw new ArgumentNullException("writer");

            // Raised before parsing, so a handler's replacement markup is what gets parsed.
            ExportStartedEventArgs args = new ExportStartedEventArgs(formattedText);
            this.OnExportStarted(args);

            formattedText = args.FormattedText;
            this.shouldEndParagraph = false;

            try
            {
                // A parse failure leaves value null, and the markup is then written as one plain
                // text run.
                value = new ParsedFormattedTextValue(formattedText);
            }
#pragma warning disable 58002
            catch
            {}
#pragma warning restore 58002


            if (value == null)
            {
                if (writer.WriterState.HasFlag(WriterState.OpenParagraph) == false)
                {
                    // Plain text needs a paragraph. The flag makes sure it is closed below.
                    writer.StartParagraph();
                    this.shouldEndParagraph = true;
                }

                writer.AddTextRun(formattedText);
            }
            else
            {
                NodeBase rootNode = value.RootNode;
                //Nobody visits the NodeParagraph so start with the next node
                if (rootNode.FirstChildNode != null)
                {
                    // Cleared so that nodes before the first paragraph node open a paragraph with
                    // default properties.
                    this.paragraphProps = null;
                    ProcessNode(rootNode.FirstChildNode, writer, true);
                }
                else
                {
                    // An empty tree writes nothing and skips the closing EndParagraph, but
                    // ExportEnding still fires.
                    ExportEndingEventArgs endArgs = new ExportEndingEventArgs();
                    this.OnExportEnding( endArgs );
                    return;
                }

                //If we have Images out here, make sure to process these as well..
                if (this.anchoredPictures.Count > 0)
                {
                    // Pictures still pending after the last node go into a reopened paragraph with
                    // the last paragraph's properties.
                    writer.EndParagraph();
                    writer.StartParagraph(this.paragraphProps);

                    for (int i = 0; i < this.anchoredPictures.Count; i++)
                    {
                        this.AddAnchoredPicture(writer, this.anchoredPictures[i], this.anchoredPictureUrl[i]);
                    }

                    this.ClearAnchoredPictureList();
                }
            }

            if (this.shouldEndParagraph)
            {
                writer.EndParagraph();
            }

            ExportEndingEventArgs ee = new ExportEndingEventArgs();
            this.OnExportEnding( ee );
        }
        
        #endregion //Export

    }
}
