using System;
using System.Collections.Generic;

namespace Infragistics.Documents.Word.Internal
{
    /// <summary>
    /// A helper class for exporting Infragistics document models to the output format.
    /// </summary>
    internal class ExportManager
    {
        #region Methods

        #region Internal Methods

        #region Export

        /// <summary>
        /// Writes a document to the writer.
        /// </summary>
        /// <param name="document">The source document.</param>
        /// <param name="writer">The writer to write the document to.</param>
        internal static void Export(Document document, WordDocumentWriter writer)
        {
            // A null document or writer makes export a silent no-op, so no document is started and
            // nothing has to be ended.
            if (document == null || writer == null)
            {
                return;
            }

            // The unit is set before StartDocument so everything written afterwards, including the
            // default column widths, is measured in the document's unit.
            writer.Unit = document.Unit;
            // Every writer call below needs a started document; EndDocument at the end closes it.
            writer.StartDocument();

            // Check for document properties and pass them if exist.
            if (document.HasDocumentProperties)
            {
                // Document-wide defaults are copied into the writer before any content so they are
                // in place when the first paragraph or table is written.
                writer.DocumentProperties.InitializeFrom(document.DocumentProperties);
            }

            // Check for default font and pass it if exist.
            if (document.HasDefaultFont)
            {
                writer.DefaultFont.InitializeFrom(document.DefaultFont);
            }

            if (document.HasBulletProperties)
            {
                // The bullet cache is filled before content because paragraphs can refer to bullet
                // levels owned by these properties.
                writer.InitBulletPropertiesCache(document.BulletProperties);
            }

            // Check for default paragraph properties and pass them if exist.
            if (document.HasDefaultParagraphProperties)
            {
                writer.DefaultParagraphProperties.InitializeFrom(document.DefaultParagraphProperties);
            }

            // Check for default table properties and pass them if exist.
            if (document.HasDefaultTableProperties)
            {
                writer.DefaultTableProperties.InitializeFrom(document.DefaultTableProperties);
            }

            // Content blocks
            ContentBlocksCollection blocks = document.HasContent ? document.ContentBlocks : null;
            // A document with no content skips block export but still writes its final section and
            // ends the document.
            if (blocks != null)
            {
                // Sections are looked up by content block, so a document without sections exports
                // its blocks with no section breaks.
                SectionsCollection sections = document.HasSections ? document.Sections : null;
                ExportManager.ExportContentBlocks(blocks, writer, sections);
            }

            // Write the final section properties
            if (document.HasFinalSection)
            {
                // The final section is written after all content blocks because it describes the
                // last section of the document.
                ExportManager.ExportSection(document.FinalSection, writer, true);
            }

            // EndDocument is always reached once StartDocument has run, even when there is no
            // content or final section.
            writer.EndDocument(true);
        }
        #endregion //Export

        #region CopyBulletProperties

        /// <summary>
        /// Removes all of the unreferenced BulletProperties objects currently in the Document's collection of BulletProperties objects.
        /// </summary>
        /// <param name="doc">The source document.</param>
        /// <param name="writer">The writer to write the document to.</param>
        private void CopyBulletProperties(Document doc, WordDocumentWriter writer)
        {
            // Without bullet properties there is nothing to match and the writer's bullet cache is
            // left alone.
            if (!doc.HasBulletProperties) return;

            // Initialize a hashset for tracking the BulletProperties that are being referenced by the document's content blocks.
            // A hashset of all BulletProperties will be used becuase performance will be better with searching for items within a hashset.
            // The using of a hashset will improve performace when checking many paragraphs.
            // Initial hashset will make it O(1) for searching for a value.
            HashSet<BulletProperties> refBulPropHashset = new HashSet<BulletProperties>(doc.BulletProperties);

            // Loop to find paragraphs in the document to mark the actual BulletProperties object in the collection as being referenced.
            foreach (ContentBlock block in doc.ContentBlocks)
            {
                // Only top-level paragraphs are checked; paragraphs nested in table cells keep
                // their bullet levels.
                Paragraph paragraph = block as Paragraph;

                // Check to see if the paragraph has properties and a bullet level.
                if (paragraph != null
                    && paragraph.HasProperties
                    && paragraph.Properties.BulletLevel != null)
                {
                    // Gets the BulletProperties object the BulletLevelProperties is associated with.
                    BulletProperties bulletProperties = paragraph.Properties.BulletLevel.Owner;

                    // Check to see if the referenced bullet properties object is NOT within the reference bullet properties hashset.
                    if (!refBulPropHashset.Contains(bulletProperties))
                    {
                        // Remove the reference the paragraph has with the unused BulletLevelProperties object.
                        paragraph.Properties.BulletLevel = null;
                    }
                }
            }

            // Check to see if the document has default paragraph properties that have a bullet level.
            if (doc.HasDefaultParagraphProperties &&
                doc.DefaultParagraphProperties.BulletLevel != null &&
                !refBulPropHashset.Contains(doc.DefaultParagraphProperties.BulletLevel.Owner))
            {
                // Remove the reference the default paragraph properties has with the unused BulletLevelProperties object.
                doc.DefaultParagraphProperties.BulletLevel = null;
            }

            // Set the writer's bullet properties cache to only have the referenced collection of bullet properties.
            writer.InitBulletPropertiesCache(doc.BulletProperties);
        }
        #endregion //CopyBulletProperties

        #endregion //Internal Methods


        #region Private Methods

        #region ExportContentBlocks

        /// <summary>
        /// Exports content blocks to a writer.
        /// </summary>
        /// <param name="blocks">The collection of content blocks.</param>
        /// <param name="writer">The writer to write the content to.</param>
        /// <param name="sections">The section break information.</param>
        private static void ExportContentBlocks(ContentBlocksCollection blocks, IContentWriter writer, SectionsCollection sections)
        {
            // A null or empty collection writes nothing; header and footer parts can hand in
            // either.
            if (blocks == null || blocks.Count <= 0)
            {
                return;
            }

            // Write content blocks.
            for (int i = 0, count = blocks.Count; i < count; i++)
            {
                // Get the content block.
                ContentBlock block = blocks[i];

                // Handle paragraphs and tables.
                Paragraph paragraph = block as Paragraph;
                // Blocks that are neither a paragraph nor a table write no content, but a section
                // break mapped to them is still written.
                Table table = null;

                if (paragraph != null)
                {
                    ExportManager.ExportParagraph(paragraph, writer);
                }
                else
                {
                    table = block as Table;
                    if (table != null)
                    {
                        ExportManager.ExportTable(table, writer, sections);
                    }
                }

                // check sections
                if (sections != null && sections.Count > 0)
                {
                    Section section = null;
                    // The break is written after its block, so the block is the last one of the
                    // section it closes.
                    if (sections.TryGetSection(block, out section))
                    {
                        // Breaks are always written through the root document writer, even when
                        // the block came from a nested writer.
                        ExportManager.ExportSection(section, writer.DocumentWriter, false);
                    }
                }
            }
        }
        #endregion //ExportContentBlocks

        #region ExportParagraph

        /// <summary>
        /// Exports a paragraph to a writer.
        /// </summary>
        /// <param name="paragraph">The paragraph to export.</param>
        /// <param name="writer">The writer to write to.</param>
        private static void ExportParagraph(Paragraph paragraph, IContentWriter writer)
        {
            // A paragraph with no content is skipped whole, so neither StartParagraph nor
            // EndParagraph is called for it.
            if (paragraph == null || !paragraph.HasContent)
            {
                return;
            }

            // Pass paragraph properties if any.
            ParagraphProperties paragraphProperties = paragraph.HasProperties ? paragraph.Properties : null;
            writer.StartParagraph(paragraphProperties);

            int count = 0;

            // Pass anchored shapes and pictures if any.
            AnchorsCollection anchors = paragraph.HasAnchors ? paragraph.Anchors : null;
            // The same counter serves anchors and then runs; it is reset from each collection, or
            // to zero when that collection is missing.
            count = anchors != null ? anchors.Count : 0;
            for (int i = 0; i < count; i++)
            {
                Anchor item = anchors[i];
                AnchoredPicture pic = item as AnchoredPicture;
                // A picture is tested first, so an anchor that is both a picture and a shape is
                // written only as a picture.
                AnchoredShape shape = pic == null ? item as AnchoredShape : null;

                if (pic != null)
                {
                    // Anchors are written right after StartParagraph and before any run.
                    writer.AddAnchoredPicture(pic);
                }
                else if (shape != null)
                {
                    writer.AddAnchoredShape(shape);
                }
            }

            // Pass contents (runs) if any.
            ContentRunsCollection runsContent = paragraph.HasContentRuns ? paragraph.ContentRuns : null;
            count = runsContent != null ? runsContent.Count : 0;
            for (int i = 0; i < count; i++)
            {
                // Runs keep their order; a run of a type not handled below is dropped without
                // error.
                ParagraphContent content = runsContent[i];

                // Handle text and inline pictures.
                TextRun textRun = content as TextRun;
                TextHyperlink hyperlink = null;
                InlinePicture inlinePicture = null;
                InlineShape inlineShape = null;
                PageNumberField pageNumberField = null;

                if (textRun != null)
                {
                    writer.AddTextRun(textRun);
                }
                else
                {
                    hyperlink = content as TextHyperlink;
                    if (hyperlink != null)
                    {
                        writer.AddHyperlink(hyperlink);
                    }
                    else
                    {
                        inlinePicture = content as InlinePicture;
                        if (inlinePicture != null)
                        {
                            writer.AddInlinePicture(inlinePicture);
                        }
                        else
                        {
                            inlineShape = content as InlineShape;
                            if (inlineShape != null)
                            {
                                writer.AddInlineShape(inlineShape);
                            }
                            else
                            {
                                pageNumberField = content as PageNumberField;
                                if (pageNumberField != null)
                                {
                                    writer.AddPageNumberField(pageNumberField);
                                }
                            }
                        }
                    }
                }
            }

            // Every StartParagraph here is paired with EndParagraph, even when there are no
            // anchors or runs.
            writer.EndParagraph();
        }
        #endregion //ExportParagraph

        #region ExportTable

        /// <summary>
        /// Exports a table to a writer.
        /// </summary>
        /// <param name="table">The table to export.</param>
        /// <param name="writer">The writer to write to.</param>
        private static void ExportTable(Table table, IContentWriter writer, SectionsCollection sections)
        {
            // A table with no content writes nothing, not even an empty table.
            if (table == null || !table.HasContent)
            {
                return;
            }

            // Get the column collection
            IList<Single> columnWidths = ExportManager.GetColumnWidths(table, writer.Unit);
            // A table with no columns is skipped whole, rows included, since StartTable needs the
            // widths.
            if (columnWidths == null)
            {
                return;
            }

            // Pass table properties if any.
            TableProperties tableProperties = table.HasProperties ? table.Properties : null;

            // The writer gets every column width up front, before any row is written.
            writer.StartTable(columnWidths, tableProperties);

            foreach (TableRow tableRow in table.Rows)
            {
                // Get the row cells.
                TableCellsCollection rowCells = tableRow.HasCells ? tableRow.Cells : null;
                // Rows with no cells are left out of the output altogether, not written as empty
                // rows.
                if (rowCells == null || rowCells.Count == 0)
                {
                    continue;
                }

                // Pass row properties if any.
                TableRowProperties rowProperties = tableRow.HasProperties ? tableRow.Properties : null;

                writer.StartTableRow(rowProperties);

                foreach (TableCell cell in rowCells)
                {
                    // Pass cell properties if any.
                    TableCellProperties cellProperties = cell.HasProperties ? cell.Properties : null;

                    writer.StartTableCell(cellProperties);

                    // Cell content.
                    ContentBlocksCollection nestedContent = null;
                    String textContent = null;

                    // A cell with no content still gets Start and End calls, so it is written as
                    // an empty cell.
                    if (cell.HasContent(out nestedContent, out textContent))
                    {
                        // Nested blocks win over plain text; tables inside the cell recurse
                        // through ExportContentBlocks with the same sections.
                        if (nestedContent != null)
                        {
                            // Cell content is collection of other blocks.
                            ExportContentBlocks(nestedContent, writer, sections);
                        }
                        else
                        {
                            // Cell content is plain text.
                            // Plain text is exported as a paragraph.
                            writer.StartParagraph(null);
                            // The text is wrapped in a paragraph with default properties.
                            writer.AddTextRun(textContent);
                            writer.EndParagraph();
                        }
                    }

                    writer.EndTableCell();
                }

                writer.EndTableRow();
            }

            writer.EndTable();
        }
        #endregion //ExportTable

        #region ExportSection

        /// <summary>
        /// Exports the section data.
        /// </summary>
        /// <param name="section">The section.</param>
        /// <param name="writer">The writer.</param>
        /// <param name="isFinalSection">if set to <c>true</c> [is final section].</param>
        private static void ExportSection(SectionBase section, WordDocumentWriter writer, bool isFinalSection)
        {
            if (section == null)
            {
                return;
            }

            // copy the final section properties
            if (isFinalSection)
            {
                // Only the final section copies its properties into the writer's final section
                // properties; the rest pass theirs with a header or footer or define a section.
                writer.FinalSectionProperties.InitializeFrom(section.Properties);
            }

            SectionHeaderFooterParts parts = section.HeaderFooterParts;
            if (parts != SectionHeaderFooterParts.None)
            {
                // The final section sends null properties because they are already in
                // FinalSectionProperties.
                var properties = isFinalSection ? null : section.Properties;
                // The writer returns one sub-writer per header or footer part; each one is filled
                // and then closed.
                var containerSet = writer.AddSectionHeaderFooter(parts, properties);

                // Write the header content
                if (section.HeaderAllPages != null)
                {
                    ExportContentBlocks(section.HeaderAllPages.ContentBlocks, containerSet.HeaderWriterAllPages, null);
                    // A part is closed only when it exists in the section model, and closing
                    // happens even when its content is empty.
                    CloseHeaderFooterWriter(containerSet.HeaderWriterAllPages);
                }
                if (section.HeaderFirstPageOnly != null)
                {
                    ExportContentBlocks(section.HeaderFirstPageOnly.ContentBlocks, containerSet.HeaderWriterFirstPageOnly, null);
                    CloseHeaderFooterWriter(containerSet.HeaderWriterFirstPageOnly);
                }

                // Write the footer content
                if (section.FooterAllPages != null)
                {
                    ExportContentBlocks(section.FooterAllPages.ContentBlocks, containerSet.FooterWriterAllPages, null);
                    CloseHeaderFooterWriter(containerSet.FooterWriterAllPages);
                }
                if (section.FooterFirstPageOnly != null)
                {
                    ExportContentBlocks(section.FooterFirstPageOnly.ContentBlocks, containerSet.FooterWriterFirstPageOnly, null);
                    CloseHeaderFooterWriter(containerSet.FooterWriterFirstPageOnly);
                }
            }
            else if (section.HasProperties && !isFinalSection)
            {
                // A section with no headers or footers is still a break when it has properties;
                // for the final section this is already covered by FinalSectionProperties.
                writer.DefineSection(section.Properties);
            }
        }

        /// <summary>
        /// Closes the header footer writer.
        /// </summary>
        /// <param name="writer">The writer to close.</param>
        private static void CloseHeaderFooterWriter(WordHeaderFooterWriter writer)
        {
            if (writer == null)
            {
                return;
            }

            // A writer that was never opened, such as one for a part with no content, is opened
            // first so Close has a valid state to close from.
            if (!writer.StateVerification.CurrentState.DocumentOpened)
            {
                writer.Open();
            }

            writer.Close();
        }

        #endregion //ExportSection

        #region GetColumnWidths

        /// <summary>
        /// Gets a collection of widths for the columns in a table.
        /// </summary>
        /// <param name="table">The table.</param>
        /// <param name="unit">The measurement unit.</param>
        /// <returns>A collection of widths for the table columns.</returns>
        private static IList<Single> GetColumnWidths(Table table, UnitOfMeasurement unit)
        {
            // Returns null rather than an empty list when there are no columns; ExportTable treats
            // null as a reason to skip the table.
            if (!table.HasColumns)
            {
                return null;
            }

            List<Single> wl = new List<Single>();

            TableColumnsCollection columns = table.Columns;
            for (int i = 0, count = columns.Count; i < count; i++)
            {
                TableColumn column = columns[i];

                // Default column width is 1in.
                Single width = column.PreferredWidth.HasValue ? column.PreferredWidth.Value : WordUtilities.ConvertFromTwips(unit, 1440f);

                wl.Add(width);
            }

            return wl;
        }
        #endregion //GetColumnWidths

        #endregion //Private Methods
        #endregion //Methods
    }
}
