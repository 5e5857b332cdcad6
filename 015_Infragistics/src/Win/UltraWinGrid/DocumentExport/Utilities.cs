using System;
using System.Xml;
using System.Text;
using System.Drawing;
using Infragistics.Win;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using Infragistics.Win.UltraWinGrid;
using System.Windows.Forms;
using Infragistics.Documents.Reports.Report.Section;
using System.Globalization;
using Infragistics.Win.FormattedLinkLabel;
using System.Text.RegularExpressions;

// AS 10/26/05 BR07253
// Break out the non-ui dependent functionality to a core assembly.
//
namespace Infragistics.Win.UltraWinGrid.DocumentExport
{
    public static partial class Utilities
    { 
        #region Private Methods

        #region BuildFormattedTextHelper

        /// <summary>
        /// Walks the parsed node tree depth first and emits report markup for anchors, text,
        /// images, spans, paragraphs, line breaks and inlines; any other node type adds nothing.
        /// </summary>
        static private string BuildFormattedTextHelper( NodeBase node, ref ResolveAppearanceContext context, Size size, ref Infragistics.Documents.Reports.Report.TextAlignment alignment )
        {
            StringBuilder formattedText = new StringBuilder( );

            IEnumerator childNodes = node.ChildNodes.GetEnumerator( );

            while ( childNodes.MoveNext( ) )
            {
                if ( childNodes.Current is NodeAnchor )
                {                    
                    NodeAnchor hyperLink = (NodeAnchor)childNodes.Current;
                    string formattedHyperlink = GetFormattedHyperlink( ref hyperLink, ref context, size );
                    
                    formattedText.Append( formattedHyperlink );
                }
                else if ( childNodes.Current is NodeText )
                {
                    NodeText textNode = (NodeText)childNodes.Current;
                    string formattedTextNode = GetFormattedText( ref textNode, ref context );

                    formattedText.Append( formattedTextNode );
                }
                else if ( childNodes.Current is NodeImage )
                {
                    NodeImage imageNode = (NodeImage)childNodes.Current;
                    string formattedImage = GetFormattedImage( ref imageNode, ref context, size );

                    formattedText.Append( formattedImage );
                }
                else if ( childNodes.Current is NodeSpan )
                {
                    NodeSpan node2 = (NodeSpan)childNodes.Current;
                    formattedText.Append( BuildFormattedTextHelper( node2, ref context, size, ref alignment ) );
                }
                else if ( childNodes.Current is NodeParagraph )
                {
                    NodeParagraph node2 = (NodeParagraph)childNodes.Current;
                    // Alignment is read after the recursive call, so a nested paragraph is
                    // overridden by its enclosing paragraph.
                    formattedText.AppendFormat( "{0}{1}{2}", "<p>", BuildFormattedTextHelper( node2, ref context, size, ref alignment ), "</p>" );
                    // Each paragraph overwrites the alignment, so when several paragraphs sit in
                    // one block the last one decides the alignment of the whole text object.
                    switch ( node2.LineAlignmentResolved )
                    {
                        case LineAlignment.Left:
                            alignment = Infragistics.Documents.Reports.Report.TextAlignment.Left;
                            break;
                        case LineAlignment.Center:
                            alignment = Infragistics.Documents.Reports.Report.TextAlignment.Center;
                            break;
                        case LineAlignment.Right:
                            alignment = Infragistics.Documents.Reports.Report.TextAlignment.Right;
                            break;
                        case LineAlignment.Justify:
                            alignment = Infragistics.Documents.Reports.Report.TextAlignment.Justify;
                            break;
                    }
                }
                else if ( childNodes.Current is NodeBreakLine )
                {
					// A line break becomes a text node holding a literal "<br />" and escaping is
					// switched off so the tag reaches the report markup intact.
					NodeText node2 = new NodeText( "<br />" );
                    string formattedNewLine = GetFormattedText( ref node2, ref context, false );
                    formattedText.Append( formattedNewLine );
                }
                else if ( childNodes.Current is NodeInline )
                {
                    NodeInline nodeInline = (NodeInline)childNodes.Current;
                    formattedText.Append( BuildFormattedTextHelper( nodeInline, ref context, size, ref alignment ) );
                }
            }
            return formattedText.ToString( );
        }
        #endregion //BuildFormattedTextHelper

        #region BuildParentTags

        /// <summary>
        /// Builds up the parent tags, with attributes, that are found above the current node in the xml tree.
        /// </summary>
        /// <param name="parentNode">the parent xmlNode we are looking at right now</param>
        /// <param name="openParentTags">the actual string we are building up of the opening parent tags for all the parents</param>
        /// <param name="closeParentTags">the actual string we are builing up of the closing parent tags for all the parents</param>
        private static void BuildParentTags(XmlNode parentNode, ref string openParentTags, ref string closeParentTags)
        {
            // build up the attributes for the parentNode passed in
            StringBuilder attributes = new StringBuilder();
            for (int i = 0; i < parentNode.Attributes.Count; i++)
            {
                // OuterXml of each attribute carries its name, quotes and escaping, and each
                // attribute is followed by a space so two attributes stay apart in the open tag.
                attributes.Append(parentNode.Attributes[i].OuterXml).Append(' ');
            }

            // build up opening parent tag with attributes and closing parent tag with no attibutes.
            openParentTags = openParentTags + string.Format("<{0} {1}>", parentNode.Name, attributes.ToString());
            // Closing tags are prepended so they nest in reverse order of the opening tags; for a
            // and then b the result is "<a><b>" and "</b></a>".
            closeParentTags = string.Format("</{0}>", parentNode.Name) + closeParentTags;
        }
        #endregion//BuildParentTags

        #region FlushCurrentcontent
        /// <summary>
        /// Builds up the final string to be added to the List of strings. Also resets the stringbuilder back to its original
        /// content.
        /// </summary>
        /// <param name="sbCurrentContent">the string builder representing the current content string we are building up</param>
        /// <param name="closeTags">the string of closing tags that the current content must have appended to it</param>
        /// <param name="baseSBContent">the base string to reset to when emptying the current string builder</param>
        /// <param name="content">the content string list, of which we will be adding the current content (sbCurrentContent plus the closeTags) to,</param>
        /// <param name="resetCurrentContent">bool determining whether or not to reset the current content when finished</param>
        private static void FlushCurrentContent(ref List<string> content, ref StringBuilder sbCurrentContent, string baseSBContent, string closeTags, bool resetCurrentContent)
        {
            // The builder always starts with the inherited open tags, so content no longer than
            // them holds only tags and no text; such a block is dropped rather than emitted empty.
            if (sbCurrentContent.Length > baseSBContent.Length)
            {
                // only add the current content if it is more than just the baseString we are building up
                string currentContentWithCloseTags = string.Format("{0}{1}", sbCurrentContent.ToString(), closeTags);                
                content.Add(currentContentWithCloseTags);

                if (resetCurrentContent)
                {
                    // The builder is replaced, not cleared, and the ref parameter passes the new
                    // instance back so the next block starts again from the inherited open tags.
                    sbCurrentContent = new StringBuilder(baseSBContent);
                }
            }
        }
        #endregion//FlushCurrentContent


        #region GetFormattedImage
        private static string GetFormattedImage( ref NodeImage imageNode, ref ResolveAppearanceContext context, Size size )
        {
            StyleInfo style = imageNode.Style;

            // Percentage sizes are taken from the available size; for a 200 pixel width and 50%
            // the image gets 100. With Size.Empty, as MeasureFormattedText passes, a percentage
            // size resolves to 0.
            int width = style.Width.IsPercentage ? (int)( size.Width * style.Width.Value / 100 ) : (int)style.Width.Value;

            int height = style.Height.IsPercentage ? (int)( size.Height * style.Height.Value / 100 ) : (int)style.Height.Value;

            // note: the parser still returns a img even if the image is invalid
            // in this case the width and height will == 0 so just display no image
            //
            if ( width == 0 && height == 0 )
                return string.Empty;

            string formattedImage = string.Format( "<img src=\"{0}\" width=\"{1}\" height=\"{2}\" />", imageNode.ImageURI, width, height );

            return formattedImage;
        }
        #endregion //GetFormattedImage

        #region GetFormattedHyperLink
        static private string GetFormattedHyperlink( ref NodeAnchor anchorNode, ref ResolveAppearanceContext context, Size size )
        {
            // These flags are added to the shared context, which is passed by ref, so they stay
            // set for every later node that uses the same context.
            context.flags |= AppearancePropFlags.BackColor | AppearancePropFlags.FontData | AppearancePropFlags.ForeColor | AppearancePropFlags.ImageBackground;

            AppearanceData appData = new AppearanceData( );

            anchorNode.ResolveAppearance( ref appData, ref context );

            bool bold = appData.FontData.Bold == DefaultableBoolean.True;
            bool italic = appData.FontData.Italic == DefaultableBoolean.True;

            string fontName = appData.FontData.Name != null ? appData.FontData.Name : context.BaseFont.Name;
            float fontSize = appData.FontData.SizeInPoints > 0 ? appData.FontData.SizeInPoints : context.BaseFont.SizeInPoints;

            if ( appData.ForeColor == Color.Empty )
            {
                context.flags |= AppearancePropFlags.ForeColor;
                // Same fallback as in GetFormattedText, so a hyperlink without its own fore color
                // takes the owner's color.
                context.Owner.ResolveAppearance( ref appData, ref context );
            }

            string color = ColorTranslator.ToHtml( appData.ForeColor );

            string text = GetFormattedHyperlinkText( anchorNode, ref context, size );

            string formattedHyperLink = string.Format( "<a href=\"{0}\"><u>{1}{2}<font color=\"{3}\" size=\"{4}\" name=\"{5}\">{6}</font>{7}{8}</u></a>",
                anchorNode.HRef, bold ? "<b>" : string.Empty, italic ? "<i>" : string.Empty, ColorTranslator.ToHtml( appData.ForeColor ), fontSize.ToString( CultureInfo.InvariantCulture ), fontName, text, italic ? "</i>" : string.Empty, bold ? "</b>" : string.Empty );

            return formattedHyperLink;
        }
        #endregion //GetFormattedHyperLink

        #region GetFormattedText
        static private string GetFormattedText( ref NodeText textNode, ref ResolveAppearanceContext context )
        {
            return GetFormattedText(ref textNode, ref context, true);
        }
        static private string GetFormattedText(ref NodeText textNode, ref ResolveAppearanceContext context, bool escapeText)
        {
            context.flags |= AppearancePropFlags.BackColor | AppearancePropFlags.FontData | AppearancePropFlags.ForeColor | AppearancePropFlags.ImageBackground;

            AppearanceData appData = new AppearanceData( );

            textNode.ResolveAppearance( ref appData, ref context );

            bool bold = appData.FontData.Bold == DefaultableBoolean.True;
            bool italic = appData.FontData.Italic == DefaultableBoolean.True;
            bool underline = appData.FontData.Underline == DefaultableBoolean.True;

            string fontName = appData.FontData.Name != null ? appData.FontData.Name : context.BaseFont.Name;
            float fontSize = appData.FontData.SizeInPoints > 0 ? appData.FontData.SizeInPoints : context.BaseFont.SizeInPoints;

            if ( appData.ForeColor == Color.Empty )
            {
                context.flags |= AppearancePropFlags.ForeColor;
                // Falls back to the owner's appearance only when the node resolved no fore color,
                // so every run gets an explicit color.
                context.Owner.ResolveAppearance( ref appData, ref context );
            }

            string color;
            if ( appData.ForeColor.IsSystemColor )
            {
                // System colors are turned into a plain ARGB color first so the HTML color string
                // is a numeric value rather than a system color name.
                color = ColorTranslator.ToHtml( Color.FromArgb( appData.ForeColor.ToArgb( ) ) );
            }
            else
            {
                color =  ColorTranslator.ToHtml( appData.ForeColor );
            }

            string text = textNode.Text;

            // SJS 4/14/06 BR11432 
            // Check if we should escape the text we're writing out.
            // This flag will be disabled in cases where we've already appended other tags to the output (like <br/>)
            // and we don't want to escape those tags
            //
            if (escapeText)
            {
                // Only "<" is escaped; other characters such as "&" pass through as they are.
                text = text.Replace("<", "&lt;");
            }

            string formattedText = string.Format("{0}{1}{2}{3}{4}{5}{6}{7}{8}", 
                string.Format("<font color=\"{0}\" size=\"{1}\" name=\"{2}\">",color, fontSize.ToString(CultureInfo.InvariantCulture), fontName),
                bold ? "<b>" : string.Empty, italic ? "<i>" : string.Empty, underline ? "<u>" : string.Empty, text, 
                underline ? "</u>" : string.Empty, italic ? "</i>" : string.Empty, bold ? "</b>" : string.Empty, "</font>");

            return formattedText;
        }
        #endregion //GetFormattedText
       
        #region SplitContent
        // SM 5/24/07 BR22347
        /// <summary>
        /// This method splits the content into a list of XML string blocks such that tags that could cause an exception 
        /// are indactaed with the intention to weaken the import requirements in Reports.
        /// </summary>
        /// <remarks>
        /// <para>At this point in time the parser for the text generates invalid XML in regards to when multiple closing tags
        /// are not closed in the correct order.  For example if xml looked like:</para> 
        /// 
        /// <pre>
        /// &lt;font&gt;&lt;font&gt;&lt;b&gt;&lt;/font&gt;&lt;/font&gt;&lt;/b&gt;
        /// </pre>
        /// 
        /// <para>The to close the &lt;font&gt;&lt;font&gt; properly the &lt;b&gt; tag needs to be closed first then the &lt;font&gt;s
        /// but instead the opposite is being done.  I don't currently have a remedy for this but do know at one time at least one case of this arose (see BR10808)</para>
        /// 
        /// <para>To prevent the parser from breaking the XML parser here we call the SplitContent method that will try to split the formattedText into string blocks at paragraph tags.
        /// So for the following formatted text:</para>
        /// 
        /// <pre>
        /// normal&lt;p align=\&quot;left\&quot;&gt;left&lt;/p&gt;&lt;p&gt;normal&lt;/p&gt;
        /// </pre>
        /// 
        /// <para>this will generate a List of xml strings where the &lt;p&gt; is in its own group and the other tags are grouped together.</para>
        /// 
        /// <pre>
        /// normal
        /// &lt;p align="left"&gt;left&lt;/p&gt;
        /// &lt;p&gt;normal&lt;/p&gt;
        /// </pre>
        /// </remarks>
        /// <param name="formattedText">The formated text being parsed</param>
        /// <returns>List of indavidual XML blocks under 1 parent to be parsed seperately</returns>
        static private List<string> SplitContent( string formattedText )
        {
            // BR35411,BR34873 - It was ok to include spaces as is but when including &nbsp; or &edsp; it looses 
            // the leading/trailing spaces and breaks special lines. The code written to replace the '<' character before 
            // calling XmlDocument.Load will wipe out text like '< >'. To prevent this, sere we are going to replace the only 
            // occurrence with characters that will never exist except here. And test for this special case below while 
            // replacing back to '&nbsp'

            formattedText = Regex.Replace(formattedText, @"&nbsp;|&edsp;", SPACE_REPLACEMENT_CODE);

            // SJS 4/6/06 BR11432 
            // Add a fake root around the send formattedtext in order for this to be valid xml
            // when we try to create the document below.
            // 
            string xmlString = string.Format("<root xml:space=\"preserve\">{0}</root>", formattedText);         
            // The wrapper root gives the fragment a single document element so it parses as XML,
            // and xml:space="preserve" keeps leading and trailing whitespace in text nodes that
            // would otherwise be dropped.
            XmlTextReader reader = new XmlTextReader(xmlString, XmlNodeType.Document, null);
            XmlDocument doc = new XmlDocument( );
            doc.Load( reader );
           
            // The first child of the document is always the wrapper root, so splitting starts from
            // it with no inherited tags.
            return SplitContentHelper(doc.ChildNodes[0], string.Empty, string.Empty);
        }
        #endregion //SplitContent

        #region SplitContentHelper
        /// <summary>
        /// Recursive method that continues to build up a List of XML blocks for content that contains paragraph tags (where we would have
        /// invalid XML as explained above).
        /// </summary>
        /// <param name="node">the XmlNode we are currently looking at</param>
        /// <param name="openParentTags">a string containing all the opening tags found in this nodes parents</param>
        /// <param name="closeParentTags">a string containing all the closing tags found in this parent node's parents (they will be in reverse order from the opening tags)</param>
        /// <returns>a List of XML string blocks found in the XML being parsed (splitting it whenever the &lt;p&gt; tag is hit)</returns>
        static private List<string> SplitContentHelper(XmlNode node, string openParentTags, string closeParentTags)
        {
            // 1. If this node has no paragraph tags:
            //      a. If this node is a paragraph tag, 
            //          -add the string builder's current content (if any) WITHOUT its closing tags to the content list
            //          -Add this paragraph node XML as its own string in the string list
            //          -reset the current content in the string builder to get ready for the next block of content
            //      b. else add this tag's XML to the running stringbuilder for the current content
            // 2. If this node does have paragraph tags
            //      a. Recursively break up the nodes at their paragrahp tags
            //      b. Add the content returned from the recursive call to the content we have built up here
            List<string> content = new List<string>();


            // SJS 4/19/06 This is why understanding multiple recursive calls is important. We need to remmeber to pass in the 
            // openingTags throughout so that when we split a section up at its paragraph tags, we get
            // the tags that apply to the text blocks that were split-up off. (BR11432)
            //                                      
            StringBuilder currentContent = new StringBuilder(openParentTags);

            // SJS 4/20/06 This fixes problems where the replaced paragraph codes and not in the parsed 
            // formattedText. (BR10808)
            // According to MSDN, these expressions will be evaluated repeatedly in loops and should be cached
            // as this will be much faster.
            //
            Regex paragraphMatch = new Regex( @"<\s*p|<\s*hr" );

            // go thru all the nodes at this level
            for (int i = 0; i < node.ChildNodes.Count; i++)
            {
                XmlNode currNode = node.ChildNodes[i];

				// SM 06/11/07 BR23062
				// Fixup our replacement codes back to &nbsp;
				//
				FixupReplacementCodes(currNode);

                // InnerXml is tested rather than the node name, so any node that holds a paragraph
                // or rule anywhere below it is split recursively instead of being copied whole.
                if (paragraphMatch.IsMatch(currNode.InnerXml))
                {
                    // currNode has a paragraph tag in it somewhere
                    // Recursively break up the nodes at their paragrahp tags
                    //

                    // flush the content we currently have up
                    FlushCurrentContent(ref content, ref currentContent, openParentTags, closeParentTags, true);

                    // build up the opening and closing parent tags of this parent node.
                    // these will be passed in to its child nodes
                    string opentags = openParentTags;
                    string closetags = closeParentTags;
                    // The copies of the parent tags are extended with this node's own open and
                    // close tags, so each block split off below still carries the formatting of
                    // every ancestor.
                    BuildParentTags(currNode, ref opentags, ref closetags);

                    // recursively call this on its child nodes
                    content.AddRange(SplitContentHelper(currNode, opentags, closetags));
                }
                else
                {
                    // currNode has no paragraph tags

                    // if it is a paragraph tag add the old content and this paragraph tag as its own content
                    // if it is not, add it to the content we have built up so far
                    string childTagName = currNode.Name.ToLower();
                    if (childTagName == "hr")
                    {
                        FlushCurrentContent(ref content, ref currentContent, openParentTags, closeParentTags, true);
                        
                        // The rule is emitted as the bare string "<hr/>" with no parent tags,
                        // because the callers test for exactly that string to add a rule instead
                        // of text.
                        content.Add("<hr/>");
                    }
                    else if (childTagName == "p")
                    {
                        FlushCurrentContent(ref content, ref currentContent, openParentTags, closeParentTags, true);

                        // A paragraph block is wrapped in all ancestor tags so it parses on its
                        // own and keeps inherited formatting.
                        content.Add(string.Format("{0}{1}{2}", openParentTags, currNode.OuterXml, closeParentTags));
                    }
                    else
                    {
                        currentContent.Append(currNode.OuterXml);
                    }
                }
            }

            // flush the content one more time to catch anything that might have been left in the string builder
            FlushCurrentContent(ref content, ref currentContent, openParentTags, closeParentTags, false);
            return content;
        }
        #endregion//SplitContentHelper

		// SM 06/11/07 BR23062
		//
		#region FixupReplacementCodes

		private static void FixupReplacementCodes(XmlNode xmlNode)
		{
			switch (xmlNode.NodeType)
			{
				case XmlNodeType.Text:
					// Restores the non-breaking space markers that SplitContent substituted before
					// parsing, so they survive into the split blocks as "&nbsp;".
					xmlNode.InnerText = xmlNode.InnerText.Replace(SPACE_REPLACEMENT_CODE, "&nbsp;");
					break;

				case XmlNodeType.Element:
					foreach (XmlNode childNode in xmlNode.ChildNodes)
					{
						FixupReplacementCodes(childNode);
					}
					break;

				default:
					break;
			}
		}
		#endregion //FixupReplacementCodes


        #region AlignmentToStringAlignment
        internal static StringAlignment AlignmentToStringAlignment( Infragistics.Documents.Reports.Report.Alignment alignment )
        {
            switch ( alignment )
            {
                // Unlisted values share the Left, Justify and Top branch and map to Near.
                default:
                case Infragistics.Documents.Reports.Report.Alignment.Left:
                case Infragistics.Documents.Reports.Report.Alignment.Justify:
                case Infragistics.Documents.Reports.Report.Alignment.Top:
                    return StringAlignment.Near;

                case Infragistics.Documents.Reports.Report.Alignment.Center:
                case Infragistics.Documents.Reports.Report.Alignment.Middle:
                    return StringAlignment.Center;

                case Infragistics.Documents.Reports.Report.Alignment.Right:
                case Infragistics.Documents.Reports.Report.Alignment.Bottom:
                    return StringAlignment.Far;
            }

        }
        #endregion //AlignmentToStringAlignment

        #region GetAlignment

        /// <summary>
        /// This function returns the UltraGridDocumentExporter Report alignment associated with the 
        /// passed in grid cell alignment.
        /// </summary>
        /// <param name="hAlign">grid cell alignment</param>
        internal static Infragistics.Documents.Reports.Report.Alignment GetAlignment( HAlign hAlign )
        {
            switch ( hAlign )
            {
                // Default maps to Left; any unlisted value also ends as Left.
                case HAlign.Default:
                case HAlign.Left:
                    return Infragistics.Documents.Reports.Report.Alignment.Left;
                case HAlign.Center:
                    return Infragistics.Documents.Reports.Report.Alignment.Center;
                case HAlign.Right:
                    return Infragistics.Documents.Reports.Report.Alignment.Right;
            }

            return Infragistics.Documents.Reports.Report.Alignment.Left;
        }

        /// <summary>
        /// This function returns the UltraGridDocumentExporter Report alignment associated with the 
        /// passed in grid cell alignment.
        /// </summary>
        /// <param name="vAlign">grid cell alignment</param>
        internal static Infragistics.Documents.Reports.Report.Alignment GetAlignment( VAlign vAlign )
        {
            switch ( vAlign )
            {
                case VAlign.Middle:
                    return Infragistics.Documents.Reports.Report.Alignment.Middle;
                // Default maps to Top, but a value outside the switch returns Middle.
                case VAlign.Default:
                case VAlign.Top:
                    return Infragistics.Documents.Reports.Report.Alignment.Top;
                case VAlign.Bottom:
                    return Infragistics.Documents.Reports.Report.Alignment.Bottom;
            }

            return Infragistics.Documents.Reports.Report.Alignment.Middle;
        }

        /// <summary>
        /// This function returns the UltraGridDocumentExporter Report alignment associated with the 
        /// passed in contentAlignment.
        /// </summary>
        /// <param name="contentAlignment">content alignment</param>
        /// <param name="hAlign">OutPut horizontal Alignment</param>
        /// <param name="vAlign">OutPut vertical Alignment</param>
        internal static void GetAlignment( ContentAlignment contentAlignment, out Infragistics.Documents.Reports.Report.Alignment hAlign, out Infragistics.Documents.Reports.Report.Alignment vAlign )
        {
            switch ( contentAlignment )
            {
                case ContentAlignment.BottomCenter:
                    vAlign = Infragistics.Documents.Reports.Report.Alignment.Bottom;
                    hAlign = Infragistics.Documents.Reports.Report.Alignment.Center;
                    return;
                case ContentAlignment.BottomLeft:
                    vAlign = Infragistics.Documents.Reports.Report.Alignment.Bottom;
                    hAlign = Infragistics.Documents.Reports.Report.Alignment.Left;
                    return;
                case ContentAlignment.BottomRight:
                    vAlign = Infragistics.Documents.Reports.Report.Alignment.Bottom;
                    hAlign = Infragistics.Documents.Reports.Report.Alignment.Right;
                    return;
                case ContentAlignment.MiddleCenter:
                    vAlign = Infragistics.Documents.Reports.Report.Alignment.Middle;
                    hAlign = Infragistics.Documents.Reports.Report.Alignment.Center;
                    return;
                case ContentAlignment.MiddleLeft:
                    vAlign = Infragistics.Documents.Reports.Report.Alignment.Middle;
                    hAlign = Infragistics.Documents.Reports.Report.Alignment.Left;
                    return;
                case ContentAlignment.MiddleRight:
                    vAlign = Infragistics.Documents.Reports.Report.Alignment.Middle;
                    hAlign = Infragistics.Documents.Reports.Report.Alignment.Right;
                    return;
                case ContentAlignment.TopCenter:
                    vAlign = Infragistics.Documents.Reports.Report.Alignment.Top;
                    hAlign = Infragistics.Documents.Reports.Report.Alignment.Center;
                    return;
                case ContentAlignment.TopLeft:
                    vAlign = Infragistics.Documents.Reports.Report.Alignment.Top;
                    hAlign = Infragistics.Documents.Reports.Report.Alignment.Left;
                    return;
                case ContentAlignment.TopRight:
                    vAlign = Infragistics.Documents.Reports.Report.Alignment.Top;
                    hAlign = Infragistics.Documents.Reports.Report.Alignment.Right;
                    return;
            }

            // A content alignment outside the nine listed values centers both ways.
            vAlign = Infragistics.Documents.Reports.Report.Alignment.Middle;
            hAlign = Infragistics.Documents.Reports.Report.Alignment.Center;
        }
        #endregion //GetAlignment

        #region GetFileFormat
        internal static Infragistics.Documents.Reports.Report.FileFormat GetFileFormat( GridExportFileFormat fileFormat )
        {
            switch ( fileFormat )
            {
                // Any unlisted format exports as PDF.
                default:
                case GridExportFileFormat.PDF:
                    return Infragistics.Documents.Reports.Report.FileFormat.PDF;
                case GridExportFileFormat.XPS:
                    return Infragistics.Documents.Reports.Report.FileFormat.XPS;
            }
        }
        #endregion //GetFileFormat

        #region GetFontColor
        internal static SolidBrush GetFontColorBrush( ref AppearanceData appData, bool drawEnabled, Infragistics.Documents.Reports.Report.Text.Style style )
        {
            Infragistics.Documents.Reports.Graphics.SolidColorBrush solidBrush = style.Brush as Infragistics.Documents.Reports.Graphics.SolidColorBrush;
            Color color;
            if ( solidBrush != null )
                color = Color.FromArgb( solidBrush.Color.R, solidBrush.Color.G, solidBrush.Color.B );
            else
                color = appData.GetForeColor( drawEnabled );

            return new SolidBrush( color );
        }
        #endregion //GetFontColor

        #region GetImageCompressor
        internal static Infragistics.Documents.Reports.Graphics.ImageCompressor GetImageCompressor( ImageCompressorType imageCompressorType )
        {
            // MRS 4/21/2008 - BR27918
            switch (imageCompressorType)
            {
                case ImageCompressorType.Flate:
                    return Infragistics.Documents.Reports.Graphics.ImageCompressors.Flate;
                case ImageCompressorType.JPEG:
                    return Infragistics.Documents.Reports.Graphics.ImageCompressors.JPEG;
                default:
                    return Infragistics.Documents.Reports.Graphics.ImageCompressors.Flate;

            }
        }
        #endregion //GetImageCompressor

        #region GetOpaqueColor
        internal static Color GetOpaqueColor( Color color )
        {
            // Fully transparent, fully opaque and empty colors are kept; any partly transparent
            // color loses its alpha and becomes opaque with the same RGB.
            if ( color.A == 0 || color.A == 255 || color.IsEmpty )
                return color;

            return Color.FromArgb( color.R, color.G, color.B );
        }
        #endregion //GetOpaqueColor

        #region GetScaledImageSize
        static internal Size GetScaledImageSize( Size originalSize, Size maxSize )
        {
            return GetScaledImageSize( originalSize, maxSize, true, false );
        }

        static internal Size GetScaledImageSize( Size originalSize, Size maxSize, bool maintainAspectRatio, bool scaleUp )
        {
            // MRS 4/14/2008 - BR31179
            // Moved this check here. This ensures that even if we're not scaling the image, it does not
            // exceed the maximum size it can be.
            if (!scaleUp && originalSize.Width <= maxSize.Width && originalSize.Height <= maxSize.Height)
                return originalSize;

            Size newSize;
            if ( maintainAspectRatio == true )
            {
                // The smaller of the two ratios keeps both sides within the maximum; a 200x100
                // image in 100x100 gets ratio 0.5 and becomes 100x50.
                double ratio = System.Math.Min( (double)maxSize.Height / (double)originalSize.Height, (double)maxSize.Width / (double)originalSize.Width );

                // Truncating to int can round a side down by up to one pixel.
                newSize = new System.Drawing.Size( (int)( originalSize.Width * ratio ), (int)( originalSize.Height * ratio ) );
            }
            else
            {
                newSize = new System.Drawing.Size( maxSize.Width, maxSize.Height );
            }

            return newSize;
        }

        static internal Image GetScaledImage( Image originalImage, Size maxSize )
        {
            return GetScaledImage( originalImage, maxSize, true, false );
        }

        static internal Image GetScaledImage( Image originalImage, Size maxSize, bool maintainAspectRatio, bool scaleUp )
        {
            Size newSize = GetScaledImageSize( originalImage.Size, maxSize, maintainAspectRatio, scaleUp );

            // do not create a new bitmap (we will lose transparency).. just returned the original image
            if ( originalImage.Size == newSize )
                return originalImage;

            Image scaledImage = Infragistics.Win.DrawUtility.CopyImage( originalImage, null, newSize );
            return scaledImage;
        }
        #endregion //GetScaledImageSize

        #region MeasureFormattedText
        static internal void MeasureFormattedText( string formattedText, float width, Font baseFont, ref AppearanceData defaultAppearance, ISection section, out Infragistics.Documents.Reports.Graphics.Size textSize )
        {
            // The calc-size owner supplies the base font and default appearance that nodes fall
            // back on while their appearance is resolved.
            ParsedFormattedTextValue.CalcSizeOwner owner = new ParsedFormattedTextValue.CalcSizeOwner( baseFont, ref defaultAppearance, GdiDrawStringFlags.None, DefaultableBoolean.False, true );

            ResolveAppearanceContext context = new ResolveAppearanceContext( owner, baseFont );

            Infragistics.Documents.Reports.Report.FixedWidth fixedWidth = new Infragistics.Documents.Reports.Report.FixedWidth( width );

            textSize = new Infragistics.Documents.Reports.Graphics.Size( );

            Infragistics.Documents.Reports.Report.Text.IText textObj = null;

            // SJS 4/6/06 BR11432 
            // We need to break up the xml into valid xml strings before we can export it. This 
            // will be done by the SplitContent method and the results will be put into a list of 
            // strings.
            //
            List<string> splitStrings = SplitContent( formattedText );
            for (int i = 0; i < splitStrings.Count; i++)
            {
                // BR02227, 12575 Check for valid parsing of formatted tex
                ParsedFormattedTextValue parsedValue = new ParsedFormattedTextValue(splitStrings[i]);

                NodeRoot rootNode = parsedValue.RootNode;

                //Add the section.
                if (splitStrings[i] == "<hr/>")
                {
                    Infragistics.Documents.Reports.Report.IRule rule = section.AddRule();
                    //End line measuring, add the rule height.
                    textSize.Height += rule.Pen.Width;
                }
                else
                {
                    Infragistics.Documents.Reports.Report.Text.IText currentText;

                    // SJS 4/6/06 BR11432 If we have a paragraph in the text, we must add a section
                    // as opposed to just a text object.
                    //
                    if (splitStrings[i].Contains("<p"))
                    {
                        // The paragraph's own text object is measured once its content has been
                        // added below.
                        currentText = section.AddText();
                        if (textObj != null)
                            textSize.Height += textObj.Measure().Height;

                        textObj = null;
                    }
                    else
                    {

                        // Consecutive blocks without paragraphs share one text object, so their
                        // heights are measured together once.
                        if (textObj == null)
                            textObj = section.AddText();
                        currentText = textObj;
                    }
                    Infragistics.Documents.Reports.Report.TextAlignment alignment = Infragistics.Documents.Reports.Report.TextAlignment.Left;
                    string text = BuildFormattedTextHelper(rootNode, ref context, Size.Empty, ref alignment);

                    // SJS 4/5/06 BR11432 Set the alignment for this section
                    // 
                    currentText.Alignment = alignment;
                    
                    // MD 4/5/07 - BR20995
                    // Use AddRichContent so that the IText knows that the text we are adding is XML and it should treat it correctly.
                    currentText.AddRichContent( text );

                    if (currentText != textObj)
                        textSize.Height += currentText.Measure().Height;
                }
            }

            // Measures whatever shared text object is still open after the last block.
            if (textObj != null)
                textSize.Height += textObj.Measure().Height;
        }
        #endregion //MeasureFormattedText      

        #region PixelsToPoints
        static internal SizeF PixelsToPoints( SizeF sizeInPixels )
        {
            return new SizeF( DrawUtility.PixelsToPoints( sizeInPixels.Width, true ), DrawUtility.PixelsToPoints( sizeInPixels.Height, false ) );
        }
        #endregion //PixelsToPoints

        #region ShouldSummariesBeWrapped

        /// <summary>
        /// Determines whether the summaries after the row should be wrapped.
        /// </summary>
        /// <param name="row">The group by row.</param>
        /// <param name="summariesInsideGroupByRow">The summary row for the summaries in a group-by row.</param>
        internal static bool ShouldSummariesBeWrapped(UltraGridGroupByRow row, UltraGridSummaryRow summariesInsideGroupByRow)
        {
            bool wrapSummaries = true;

            UltraGridBand band = row.Band;

            if (summariesInsideGroupByRow != null &&
                GroupBySummaryDisplayStyle.SummaryCells == band.GroupBySummaryDisplayStyleResolved)
            {
                int leftOfLeftMostSummary = band.Summaries.GetLeftOfLeftMostSummary(summariesInsideGroupByRow);

                Size descriptionSize = row.GetDescriptionSize(true);

                // Summaries wrap when the leftmost summary cell would start before the end of the
                // group-by row's description, so they do not overlap it.
                wrapSummaries = leftOfLeftMostSummary < descriptionSize.Width;
            }

            // With a row layout that puts labels with the cell data, summaries always wrap.
            if (wrapSummaries == false &&
                band.RowLayoutStyle != RowLayoutStyle.None &&
                band.RowLayoutLabelStyle == RowLayoutLabelStyle.WithCellData)
            {
                wrapSummaries = true;
            }

            return wrapSummaries;
        }

        #endregion //ShouldSummariesBeWrapped

        #region ValidateEnum

        static bool IsEnumFlags( Type enumType )
        {
            // According to http://msdn2.microsoft.com/en-us/library/ms229070(VS.80).aspx these are the only 
            // acceptable ways to determine if an enum is flags
            //
            object[] attrs = enumType.GetCustomAttributes( typeof( FlagsAttribute ), true );
            // Only the presence of FlagsAttribute matters, including one inherited from a base
            // type.
            return attrs != null && attrs.Length > 0;
        }

        internal static void ValidateEnum( Type enumType, object enumVal )
        {
            // Flags enums are never rejected, since combined values are not defined names; the
            // cast to int needs an enum whose underlying type is int.
            if ( !Enum.IsDefined( enumType, enumVal ) && !IsEnumFlags( enumType ) )
                throw new InvalidEnumArgumentException( enumType.Name, (int)enumVal, enumType );
        }

        internal static void ValidateEnum( string argumentName, Type enumType, object enumVal )
        {
            if ( !Enum.IsDefined( enumType, enumVal ) && !IsEnumFlags( enumType ) )
                throw new InvalidEnumArgumentException( argumentName, (int)enumVal, enumType );
        }


        internal static bool IsFormattedTextValid(string cellValue)
        {
            bool isValid;
            try
            {
                // Only parsing is tested; any exception from it counts as invalid text.
                new ParsedFormattedTextValue( cellValue );
                isValid = true;
            }
            catch
            {
                isValid = false;
            }

            return isValid;

        }
        #endregion //ValidateEnum

        // MD 8/12/11 - 11.2 FieldLayout
        #region GetCellEditor
        internal static EmbeddableEditorBase GetCellEditor(UltraGridRow gridRow, UltraGridColumn gridColumn)
        {
            // Without a row the column header's editor is used; a summary row or a missing column
            // gives null.
            if (gridRow == null && gridColumn != null)
                return gridColumn.Header.EditorResolved;

            EmbeddableEditorBase editor = gridRow != null &&
                gridColumn != null &&
                gridRow.IsSummaryRow == false ? gridRow.GetEditorResolved(gridColumn) : null;
            return editor;
        }
        #endregion //GetCellEditor

        // MD 1/25/12 - TFS99662
        #region GetHeaderSize

        internal static Size GetHeaderSize(HeaderBase header)
        {
            // A column header takes the column's cell size, a group header the group width and
            // header height, and otherwise the band's row cell area extent and header height.
            if (header.Column != null)
            {
                var column = header.Column;
                return new Size(column.CellSizeResolved.Width, column.CellSizeResolved.Height);
            }

            if (header.Group != null)
            {
                var group = header.Group;
                return new Size(group.Width, group.Header.Height);
            }

            var band = header.Band;
            return new Size(band.GetExtent(BandOrigin.RowCellArea), band.Header.Height);
        } 
        #endregion //GetHeaderSize

        #endregion //Private Methods

        // SM 5/24/07 BR22347
        // Changed from internal to Private.
        //
        private static string SPACE_REPLACEMENT_CODE = " " + new string((char)128, 5);


        #region Public Static Methods


        #region BuildformattedText
        /// <summary>
        /// Builds the formatted text content from the specified formattedText
        /// </summary>
        /// <returns></returns>
        /// <param name="formattedText"></param>
        /// <param name="sizeInPixels"></param>
        /// <param name="baseFont"></param>
        /// <param name="defaultAppearance"></param>
        public static string BuildFormattedText( string formattedText, Size sizeInPixels, Font baseFont, ref AppearanceData defaultAppearance )
        {           
            // BR02227, 12575 Check for valid parsing of formatted tex
            ParsedFormattedTextValue parsedValue = new ParsedFormattedTextValue( formattedText );

            Infragistics.Win.FormattedLinkLabel.ParsedFormattedTextValue.CalcSizeOwner owner = new ParsedFormattedTextValue.CalcSizeOwner( baseFont, ref defaultAppearance, GdiDrawStringFlags.None, DefaultableBoolean.False, true );
            Infragistics.Win.FormattedLinkLabel.ResolveAppearanceContext context = new ResolveAppearanceContext( owner, baseFont );

            NodeRoot rootNode = parsedValue.RootNode;
            Infragistics.Documents.Reports.Report.TextAlignment alignment = Infragistics.Documents.Reports.Report.TextAlignment.Left;
            // This overload returns one markup string and ignores the alignment collected from
            // paragraphs.
            return BuildFormattedTextHelper( rootNode, ref context, sizeInPixels, ref alignment );
        }
        #endregion //BuildformattedText 

        #region BuildformattedText
        /// <summary>
        /// Builds the formattedtext into the specified grid cell
        /// </summary>
        /// <param name="formattedText">formattedText</param>
        /// <param name="sizeInPixels"></param>
        /// <param name="baseFont"></param>
        /// <param name="defaultAppearance"></param>
        /// <param name="cell"></param>
        public static void BuildFormattedText( string formattedText, Size sizeInPixels, Font baseFont, ref AppearanceData defaultAppearance, ref Infragistics.Documents.Reports.Report.Grid.IGridCell cell )
        {
            CellWrapper grid = new GridCellWrapper( cell );
            BuildFormattedText( formattedText, sizeInPixels, baseFont, ref defaultAppearance, ref grid );
        }
        #endregion //BuildformattedText 

        #region BuildformattedText
        /// <summary>
        /// Builds the formattedtext into the specified table cell
        /// </summary>
        /// <param name="formattedText">formattedText</param>
        /// <param name="sizeInPixels"></param>
        /// <param name="baseFont"></param>
        /// <param name="defaultAppearance"></param>
        /// <param name="cell"></param>
        public static void BuildFormattedText( string formattedText, Size sizeInPixels, Font baseFont, ref AppearanceData defaultAppearance, ref Infragistics.Documents.Reports.Report.Table.ITableCell cell )
        {
            CellWrapper table = new TableCellWrapper( cell );
            BuildFormattedText( formattedText, sizeInPixels, baseFont, ref defaultAppearance, ref table );
        }
        #endregion//BuildformattedText 

        #region BuildformattedText

        /// <summary>
        /// Splits the text at paragraphs and rules, then adds each block to the wrapped grid or
        /// table cell so both cell kinds share one path.
        /// </summary>
        static private void BuildFormattedText( string formattedText, Size sizeInPixels, Font baseFont, ref AppearanceData defaultAppearance, ref CellWrapper cellWrapper )
        {
            ParsedFormattedTextValue.CalcSizeOwner owner = new ParsedFormattedTextValue.CalcSizeOwner( baseFont, ref defaultAppearance, GdiDrawStringFlags.None, DefaultableBoolean.False, true );
            ResolveAppearanceContext context = new ResolveAppearanceContext( owner, baseFont );

            Infragistics.Documents.Reports.Report.Text.IText textObj = null;

            // SJS 4/6/06 BR11432 
            // We need to break up the xml into valid xml strings before we can export it. This 
            // will be done by the SplitContent method and the results will be put into a list of 
            // strings.
            //
            List<string> splitStrings = SplitContent( formattedText );
            for (int i = 0; i < splitStrings.Count; i++)
            {
                // BR02227, 12575 Check for valid parsing of formatted tex
                ParsedFormattedTextValue parsedValue = new ParsedFormattedTextValue(splitStrings[i]);

                NodeRoot rootNode = parsedValue.RootNode;

                //Add the section.
                if (splitStrings[i] == "<hr/>")
                {
                    // A rule block only adds a rule; its parsed root node is not used.
                    cellWrapper.AddRule( );
                }
                else
                {
                    Infragistics.Documents.Reports.Report.Text.IText currentText;

                    // SJS 4/5/06 BR11432 If we have a paragraph in the text, we must add a section
                    // as opposed to just a text object.
                    //
                    if (splitStrings[i].Contains( "<p" ))
                    {
                        currentText = cellWrapper.AddText( );
                        // Same grouping as MeasureFormattedText: a paragraph block gets its own
                        // text object and ends the run shared by plain blocks.
                        textObj = null;
                    }
                    else
                    {

                        if (textObj == null)
                            textObj = cellWrapper.AddText( );
                        currentText = textObj;
                    }

                    Infragistics.Documents.Reports.Report.TextAlignment alignment = Infragistics.Documents.Reports.Report.TextAlignment.Left;

                    string text = BuildFormattedTextHelper(rootNode, ref context, sizeInPixels, ref alignment);

                    // SJS 4/5/06 BR11432 Set the alignment for this section
                    // 
                    currentText.Alignment = alignment;

                    currentText.AddRichContent(text);
                }
            }
        }
        #endregion //BuildformattedText 

        #endregion //Public Static Methods

        #region DrawCheckBox
        public static void DrawCheckbox( Infragistics.Documents.Reports.Report.ICanvas canvas, CheckState checkState )
        {
            // A 13 pixel box converted to points with the horizontal resolution is used for both
            // sides, so the box is square.
            float width = PixelsToPoints( 13, true );
            Infragistics.Documents.Reports.Graphics.Rectangle checkArea = new Infragistics.Documents.Reports.Graphics.Rectangle( 0, 0, width, width );

            if ( checkState == CheckState.Indeterminate )
            {
                canvas.Pen = Infragistics.Documents.Reports.Graphics.Pens.Black;
                canvas.Brush = Infragistics.Documents.Reports.Graphics.Brushes.LightGray;
                canvas.StartShape( Infragistics.Documents.Reports.Graphics.PaintMode.Fill );
                canvas.DrawRectangle( checkArea.X, checkArea.Y, checkArea.Width, checkArea.Height );
                canvas.EndShape( );

                // In the indeterminate state the gray pen and light gray fill mark a check that
                // cannot be set.
                canvas.Pen = Infragistics.Documents.Reports.Graphics.Pens.Gray;
            }
            else
            {
                //We always draw the bounding rectangle.
                canvas.Pen = Infragistics.Documents.Reports.Graphics.Pens.Gray;
                canvas.StartShape( Infragistics.Documents.Reports.Graphics.PaintMode.StrokePath );
                canvas.DrawRectangle( checkArea.X, checkArea.Y, checkArea.Width, checkArea.Height );
                canvas.EndShape( );

                canvas.Pen = Infragistics.Documents.Reports.Graphics.Pens.Black;
            }
            //If the checked is the indeterminate mode, we draw the check inside the rectangle.
            if ( checkState == CheckState.Checked || checkState == CheckState.Indeterminate )
            {
                // The check mark points are built from pixel offsets in the 13 pixel box; the
                // middle point appears twice so the curve has a sharp corner there.
                Infragistics.Documents.Reports.Graphics.Point[] points = new Infragistics.Documents.Reports.Graphics.Point[]
                        {
                            new Infragistics.Documents.Reports.Graphics.Point( PixelsToPoints( (int)checkArea.X + 2 , true), PixelsToPoints((int)checkArea.Y + 6 , false)),
                            new Infragistics.Documents.Reports.Graphics.Point( PixelsToPoints( (int)checkArea.X + 6 , true), PixelsToPoints((int)checkArea.Y + 11 , false)),
                            new Infragistics.Documents.Reports.Graphics.Point( PixelsToPoints( (int)checkArea.X + 6 , true), PixelsToPoints((int)checkArea.Y + 11 , false)),
                            new Infragistics.Documents.Reports.Graphics.Point( PixelsToPoints( (int)checkArea.X + 11, true), PixelsToPoints((int)checkArea.Y + 2 , false))
                        };

                canvas.StartShape( Infragistics.Documents.Reports.Graphics.PaintMode.StrokePath );
                canvas.DrawCurve( points, 0 );
                canvas.EndShape( );
            }
        }
        #endregion //DrawCheckBox

        #region DrawRadioButton
        public static void DrawRadioButton( Infragistics.Documents.Reports.Report.ICanvas canvas, CheckState checkState )
        {
            float width = PixelsToPoints( 13, true );

            Infragistics.Documents.Reports.Graphics.Rectangle checkArea = new Infragistics.Documents.Reports.Graphics.Rectangle( 0, 0, width, width );

            if ( checkState == CheckState.Indeterminate )
            {
                canvas.Pen = Infragistics.Documents.Reports.Graphics.Pens.Black;
                canvas.Brush = Infragistics.Documents.Reports.Graphics.Brushes.LightGray;
                canvas.StartShape( Infragistics.Documents.Reports.Graphics.PaintMode.Fill );
                canvas.DrawEllipse( checkArea.X, checkArea.Y, checkArea.Width, checkArea.Height );
                canvas.EndShape( );

                canvas.Pen = Infragistics.Documents.Reports.Graphics.Pens.Gray;
                canvas.Brush = Infragistics.Documents.Reports.Graphics.Brushes.Gray;
            }
            else
            {
                canvas.Pen = Infragistics.Documents.Reports.Graphics.Pens.Gray;
                canvas.StartShape( Infragistics.Documents.Reports.Graphics.PaintMode.StrokePath );
                canvas.DrawEllipse( checkArea.X, checkArea.Y, checkArea.Width, checkArea.Height );
                canvas.EndShape( );

                canvas.Pen = Infragistics.Documents.Reports.Graphics.Pens.Black;
                canvas.Brush = Infragistics.Documents.Reports.Graphics.Brushes.Black;

            }

            if ( checkState == CheckState.Checked || checkState == CheckState.Indeterminate )
            {
                // The dot is inset by 2 on each side, so its size is the box size less 4; the
                // height uses the width because the box is square.
                Infragistics.Documents.Reports.Graphics.Rectangle radioButtonDot =
                    new Infragistics.Documents.Reports.Graphics.Rectangle( checkArea.X + 2, checkArea.Y + 2, checkArea.Width - 4, checkArea.Width - 4 );

                canvas.StartShape( Infragistics.Documents.Reports.Graphics.PaintMode.Default );
                canvas.FillEllipse( radioButtonDot.X, radioButtonDot.Y, radioButtonDot.Width, radioButtonDot.Height );
                canvas.EndShape( );
            }
        }
        #endregion //DrawRadioButton

        #region PixelsToPoints
        static public float PixelsToPoints( int pixels, bool horizontal )
        {
            return DrawUtility.PixelsToPoints( pixels, horizontal );
        }
        #endregion //PixelsToPoints

        #region PointsToPixels

        /// <summary>
        /// Converts the specified points from points to pixels.
        /// </summary>
        /// <param name="points">The number of points to convert.</param>
        /// <param name="horizontal">if set to <c>true</c> if the points specified is a horizontal distance, 
        /// otherwise the points are a vertical distance.</param>
        /// <returns>The number of pixels</returns>
        internal static float PointsToPixels(float points, bool horizontal)
        {
            return DrawUtility.PointsToPixels(points, horizontal);
        }
 
        #endregion //PointsToPixels

        // MD 7/23/07 - 7.3 Performance
        // SizeF.Round is very slow, so we should not use it. Use these helper methods instead and call Math.Ceiling on them.
        #region PointsToPixels

        /// <summary>
        /// Converts the specified points from points to pixels.
        /// </summary>
        /// <param name="sizeInPoints">The size to convert.</param>
        /// <returns>The number of pixels</returns>
        internal static Size PointsToPixels( SizeF sizeInPoints )
        {
            // Ceiling rounds each side up, so a 10.2 by 5.1 pixel result becomes 11 by 6.
            return new Size( (int)Math.Ceiling( PointsToPixels( sizeInPoints.Width, true ) ), (int)Math.Ceiling( PointsToPixels( sizeInPoints.Height, false ) ) );
        }

        #endregion //PointsToPixels

        #region InchesToPoints

        /// <summary>
        /// Converts the specified inches to points
        /// </summary>
        /// <param name="inches">the number of inches to convert</param>
        /// <returns>The number of points</returns>
        public static float InchesToPoints( float inches )
        {
            // There are 72 points per inch, so 2 inches give 144 points.
            return inches * 72;
        }
        #endregion //InchesToPoints

        #region PointsToInches
        /// <summary>
        /// Converts the specified points to inches
        /// </summary>
        /// <param name="points">number of points to convert</param>
        /// <returns>The number of inches</returns>
        public static float PointsToInches( float points )
        {
            // There are 72 points per inch, so 36 points give 0.5 inches.
            return points / 72;
        }
        #endregion//PointsToInches
    }
}
