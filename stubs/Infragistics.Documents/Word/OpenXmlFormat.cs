// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.OpenXmlFormat, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using DocumentFormat.OpenXml;
using Infragistics.Documents.Common;
using W = DocumentFormat.OpenXml.Wordprocessing;

namespace Infragistics.Documents.Word
{
    /// <summary>Turns the property sets into Open XML properties; null where nothing is set.</summary>
    internal static class OpenXmlFormat
    {
        internal static string Hex(Color c) { return c.R.ToString("X2") + c.G.ToString("X2") + c.B.ToString("X2"); }

        private static string Twips(float? value, UnitOfMeasurement unit)
        {
            return ((int)Math.Round(UnitConverter.Convert(value.Value, unit, UnitOfMeasurement.Twip))).ToString(CultureInfo.InvariantCulture);
        }

        internal static W.RunProperties Run(Font font, IUnitOfMeasurementProvider writer)
        {
            if (font == null || !font.ShouldSerialize()) return null;
            W.RunProperties rp = new W.RunProperties();
            if (font.Name != null) rp.Append(new W.RunFonts { Ascii = font.Name, HighAnsi = font.Name, ComplexScript = font.Name });
            if (font.Bold.HasValue) rp.Append(new W.Bold { Val = font.Bold.Value });
            if (font.Italic.HasValue) rp.Append(new W.Italic { Val = font.Italic.Value });
            if (font.Effects.StrikeThrough == StrikeThrough.Single) rp.Append(new W.Strike());
            if (font.Effects.StrikeThrough == StrikeThrough.Double) rp.Append(new W.DoubleStrike());
            if (font.ForeColor.HasValue && !font.ForeColor.Value.IsEmpty) rp.Append(new W.Color { Val = Hex(font.ForeColor.Value) });
            if (font.Size.HasValue)
            {
                int halfPoints = (int)Math.Round(UnitConverter.Convert(font.Size.Value, writer.Unit, UnitOfMeasurement.Point) * 2);
                rp.Append(new W.FontSize { Val = halfPoints.ToString(CultureInfo.InvariantCulture) });
            }
            if (font.BackColor.HasValue && !font.BackColor.Value.IsEmpty && font.BackColor.Value.A > 0)
                rp.Append(new W.Shading { Val = W.ShadingPatternValues.Clear, Fill = Hex(font.BackColor.Value) });
            if (font.Underline.HasValue && font.Underline.Value != Underline.None)
            {
                W.UnderlineValues u = font.Underline.Value == Underline.Double ? W.UnderlineValues.Double
                    : font.Underline.Value == Underline.Dotted ? W.UnderlineValues.Dotted
                    : font.Underline.Value == Underline.DottedHeavy ? W.UnderlineValues.DottedHeavy
                    : font.Underline.Value == Underline.Wave ? W.UnderlineValues.Wave : W.UnderlineValues.Single;
                rp.Append(new W.Underline { Val = u });
            }
            if (font.Effects.VerticalAlignment == FontVerticalAlignment.SuperScript) rp.Append(new W.VerticalTextAlignment { Val = W.VerticalPositionValues.Superscript });
            if (font.Effects.VerticalAlignment == FontVerticalAlignment.SubScript) rp.Append(new W.VerticalTextAlignment { Val = W.VerticalPositionValues.Subscript });
            return rp;
        }

        internal static W.ParagraphProperties Paragraph(ParagraphProperties p, IUnitOfMeasurementProvider writer)
        {
            if (p == null || !p.ShouldSerialize()) return null;
            W.ParagraphProperties pp = new W.ParagraphProperties();
            if (p.PageBreakBefore == true) pp.Append(new W.PageBreakBefore());
            if (p.BackColor.HasValue) pp.Append(new W.Shading { Val = W.ShadingPatternValues.Clear, Fill = Hex(p.BackColor.Value) });
            if (p.SpacingBefore.HasValue || p.SpacingAfter.HasValue)
            {
                W.SpacingBetweenLines s = new W.SpacingBetweenLines();
                if (p.SpacingBefore.HasValue) s.Before = Twips(p.SpacingBefore, p.Unit);
                if (p.SpacingAfter.HasValue) s.After = Twips(p.SpacingAfter, p.Unit);
                pp.Append(s);
            }
            if (p.LeftIndent.HasValue || p.RightIndent.HasValue)
            {
                W.Indentation i = new W.Indentation();
                if (p.LeftIndent.HasValue) i.Left = Twips(p.LeftIndent, p.Unit);
                if (p.RightIndent.HasValue) i.Right = Twips(p.RightIndent, p.Unit);
                pp.Append(i);
            }
            if (p.Alignment.HasValue)
            {
                W.JustificationValues j = p.Alignment.Value == ParagraphAlignment.Center ? W.JustificationValues.Center
                    : p.Alignment.Value == ParagraphAlignment.Right ? W.JustificationValues.Right
                    : p.Alignment.Value == ParagraphAlignment.Justified ? W.JustificationValues.Both : W.JustificationValues.Left;
                pp.Append(new W.Justification { Val = j });
            }
            return pp;
        }

        private static W.BorderValues Border(TableBorderStyle? style)
        {
            switch (style ?? TableBorderStyle.Single)
            {
                case TableBorderStyle.None: return W.BorderValues.None;
                case TableBorderStyle.Double: return W.BorderValues.Double;
                case TableBorderStyle.Dotted: return W.BorderValues.Dotted;
                case TableBorderStyle.Dashed: return W.BorderValues.Dashed;
                case TableBorderStyle.Thick: return W.BorderValues.Thick;
                default: return W.BorderValues.Single;
            }
        }

        /// <summary>The border lines for the sides that are set, in the order Open XML wants them.</summary>
        private static IEnumerable<OpenXmlElement> Borders(TableBorderProperties b, bool inside)
        {
            TableBorderSides sides = b.Sides ?? TableBorderSides.All;
            W.BorderValues v = Border(b.Style);
            string color = b.Color.HasValue ? Hex(b.Color.Value) : "000000";
            uint size = (uint)Math.Max(2, Math.Round(UnitConverter.Convert(b.Width ?? UnitConverter.Convert(0.5f, UnitOfMeasurement.Point, b.Unit), b.Unit, UnitOfMeasurement.Point) * 8));
            Func<TableBorderSides, W.BorderValues> val = side => (sides & side) != 0 ? v : W.BorderValues.None;
            yield return new W.TopBorder { Val = val(TableBorderSides.Top), Color = color, Size = size };
            yield return new W.LeftBorder { Val = val(TableBorderSides.Left), Color = color, Size = size };
            yield return new W.BottomBorder { Val = val(TableBorderSides.Bottom), Color = color, Size = size };
            yield return new W.RightBorder { Val = val(TableBorderSides.Right), Color = color, Size = size };
            if (inside)
            {
                yield return new W.InsideHorizontalBorder { Val = val(TableBorderSides.InsideHorizontal), Color = color, Size = size };
                yield return new W.InsideVerticalBorder { Val = val(TableBorderSides.InsideVertical), Color = color, Size = size };
            }
        }

        internal static W.TableProperties Table(TableProperties p, int gridWidth, IUnitOfMeasurementProvider writer)
        {
            W.TableProperties tp = new W.TableProperties();
            if (p != null && p.PreferredWidthAsPercentage.HasValue)
                tp.Append(new W.TableWidth { Type = W.TableWidthUnitValues.Pct, Width = ((int)(p.PreferredWidthAsPercentage.Value * 50)).ToString(CultureInfo.InvariantCulture) });
            else if (p != null && p.PreferredWidth.HasValue)
                tp.Append(new W.TableWidth { Type = W.TableWidthUnitValues.Dxa, Width = Twips(p.PreferredWidth, p.Unit) });
            else tp.Append(new W.TableWidth { Type = W.TableWidthUnitValues.Dxa, Width = gridWidth.ToString(CultureInfo.InvariantCulture) });
            if (p != null && p.Alignment.HasValue)
                tp.Append(new W.TableJustification { Val = p.Alignment == ParagraphAlignment.Center ? W.TableRowAlignmentValues.Center : p.Alignment == ParagraphAlignment.Right ? W.TableRowAlignmentValues.Right : W.TableRowAlignmentValues.Left });
            TableBorderProperties b = p == null ? null : p.BorderProperties;
            tp.Append(b != null && b.ShouldSerialize() ? new W.TableBorders(Borders(b, true)) : new W.TableBorders(Borders(new TableBorderProperties(writer), true)));
            if (p != null && p.BackColor.HasValue) tp.Append(new W.Shading { Val = W.ShadingPatternValues.Clear, Fill = Hex(p.BackColor.Value) });
            if (p != null && p.Layout.HasValue) tp.Append(new W.TableLayout { Type = p.Layout == TableLayout.Fixed ? W.TableLayoutValues.Fixed : W.TableLayoutValues.Autofit });
            return tp;
        }

        internal static W.TableRowProperties Row(TableRowProperties p, IUnitOfMeasurementProvider writer)
        {
            if (p == null || !p.ShouldSerialize()) return null;
            W.TableRowProperties rp = new W.TableRowProperties();
            if (p.AllowPageBreak == false) rp.Append(new W.CantSplit());
            if (p.Height.HasValue) rp.Append(new W.TableRowHeight { Val = (uint)Math.Round(UnitConverter.Convert(p.Height.Value, p.Unit, UnitOfMeasurement.Twip)) });
            if (p.IsHeaderRow == true) rp.Append(new W.TableHeader());
            return rp;
        }

        internal static W.TableCellProperties Cell(TableCellProperties p, int width, IUnitOfMeasurementProvider writer)
        {
            W.TableCellProperties cp = new W.TableCellProperties();
            int w = p != null && p.PreferredWidth.HasValue ? (int)Math.Round(UnitConverter.Convert(p.PreferredWidth.Value, p.Unit, UnitOfMeasurement.Twip)) : width;
            cp.Append(new W.TableCellWidth { Type = W.TableWidthUnitValues.Dxa, Width = w.ToString(CultureInfo.InvariantCulture) });
            if (p == null) return cp;
            if (p.ColumnSpan > 1) cp.Append(new W.GridSpan { Val = p.ColumnSpan });
            if (p.VerticalMerge == TableCellVerticalMerge.Start) cp.Append(new W.VerticalMerge { Val = W.MergedCellValues.Restart });
            if (p.VerticalMerge == TableCellVerticalMerge.Continue) cp.Append(new W.VerticalMerge { Val = W.MergedCellValues.Continue });
            if (p.BorderProperties.ShouldSerialize()) cp.Append(new W.TableCellBorders(Borders(p.BorderProperties, false)));
            if (!p.BackColor.IsEmpty) cp.Append(new W.Shading { Val = W.ShadingPatternValues.Clear, Fill = Hex(p.BackColor) });
            if (p.Margins.HasValue)
            {
                Padding m = p.Margins.Value;
                cp.Append(new W.TableCellMargin(new W.TopMargin { Width = Twips(m.Top, p.Unit), Type = W.TableWidthUnitValues.Dxa }, new W.LeftMargin { Width = Twips(m.Left, p.Unit), Type = W.TableWidthUnitValues.Dxa },
                    new W.BottomMargin { Width = Twips(m.Bottom, p.Unit), Type = W.TableWidthUnitValues.Dxa }, new W.RightMargin { Width = Twips(m.Right, p.Unit), Type = W.TableWidthUnitValues.Dxa }));
            }
            cp.Append(new W.TableCellVerticalAlignment { Val = p.VerticalAlignment == TableCellVerticalAlignment.Center ? W.TableVerticalAlignmentValues.Center : p.VerticalAlignment == TableCellVerticalAlignment.Bottom ? W.TableVerticalAlignmentValues.Bottom : W.TableVerticalAlignmentValues.Top });
            return cp;
        }

        /// <summary>Page size and margins; A4 portrait with 2.5 cm margins where nothing is set.</summary>
        internal static W.SectionProperties Section(SectionProperties p, IUnitOfMeasurementProvider writer)
        {
            UnitOfMeasurement unit = p.Unit;
            SizeF size = p.PageSize ?? new SizeF(UnitConverter.Convert(11906, UnitOfMeasurement.Twip, unit), UnitConverter.Convert(16838, UnitOfMeasurement.Twip, unit));
            bool landscape = p.PageOrientation == PageOrientation.Landscape;
            float w = landscape ? Math.Max(size.Width, size.Height) : size.Width, h = landscape ? Math.Min(size.Width, size.Height) : size.Height;
            Padding m = p.PageMargins ?? new Padding(UnitConverter.Convert(1418, UnitOfMeasurement.Twip, unit), UnitConverter.Convert(1418, UnitOfMeasurement.Twip, unit), UnitConverter.Convert(1418, UnitOfMeasurement.Twip, unit), UnitConverter.Convert(1134, UnitOfMeasurement.Twip, unit));
            W.SectionProperties sp = new W.SectionProperties(
                new W.PageSize { Width = (uint)Math.Round(UnitConverter.Convert(w, unit, UnitOfMeasurement.Twip)), Height = (uint)Math.Round(UnitConverter.Convert(h, unit, UnitOfMeasurement.Twip)), Orient = landscape ? W.PageOrientationValues.Landscape : W.PageOrientationValues.Portrait },
                new W.PageMargin { Top = (int)Math.Round(UnitConverter.Convert(m.Top, unit, UnitOfMeasurement.Twip)), Bottom = (int)Math.Round(UnitConverter.Convert(m.Bottom, unit, UnitOfMeasurement.Twip)), Left = (uint)Math.Round(UnitConverter.Convert(m.Left, unit, UnitOfMeasurement.Twip)), Right = (uint)Math.Round(UnitConverter.Convert(m.Right, unit, UnitOfMeasurement.Twip)), Header = 708, Footer = 708, Gutter = 0 });
            if (p.StartingPageNumber.HasValue) sp.Append(new W.PageNumberType { Start = p.StartingPageNumber.Value });
            return sp;
        }
    }
}
