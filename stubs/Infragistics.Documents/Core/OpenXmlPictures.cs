// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Core.OpenXmlPictures, written from its callers in this tree.
using System;
using System.Drawing;
using System.IO;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using A = DocumentFormat.OpenXml.Drawing;
using DW = DocumentFormat.OpenXml.Drawing.Wordprocessing;
using PIC = DocumentFormat.OpenXml.Drawing.Pictures;
using W = DocumentFormat.OpenXml.Wordprocessing;

namespace Infragistics.Documents.Core
{
    /// <summary>Stores a picture as a PNG part of the package and gives the drawing that shows it in a run.</summary>
    internal static class OpenXmlPictures
    {
        /// <summary>
        /// Adds the image as a PNG part of the main document, header or footer part and returns an
        /// inline drawing sized at 12700 EMU per point, so a width of 72 points becomes 914400 EMU.
        /// </summary>
        internal static OpenXmlElement Inline(OpenXmlPartContainer part, Image image, SizeF points, uint id)
        {
            ImagePart imagePart;
            if (part is MainDocumentPart) imagePart = ((MainDocumentPart)part).AddImagePart(ImagePartType.Png);
            else if (part is HeaderPart) imagePart = ((HeaderPart)part).AddImagePart(ImagePartType.Png);
            else imagePart = ((FooterPart)part).AddImagePart(ImagePartType.Png);
            using (MemoryStream png = new MemoryStream())
            {
                image.Save(png, System.Drawing.Imaging.ImageFormat.Png);
                png.Position = 0;
                imagePart.FeedData(png);
            }
            string rid = part.GetIdOfPart(imagePart);
            long cx = (long)(points.Width * 12700), cy = (long)(points.Height * 12700);
            string name = "Picture " + id;
            return new W.Drawing(new DW.Inline(
                new DW.Extent { Cx = cx, Cy = cy },
                new DW.DocProperties { Id = id, Name = name },
                new DW.NonVisualGraphicFrameDrawingProperties(new A.GraphicFrameLocks { NoChangeAspect = true }),
                new A.Graphic(new A.GraphicData(
                    new PIC.Picture(
                        new PIC.NonVisualPictureProperties(new PIC.NonVisualDrawingProperties { Id = id, Name = name }, new PIC.NonVisualPictureDrawingProperties()),
                        new PIC.BlipFill(new A.Blip { Embed = rid }, new A.Stretch(new A.FillRectangle())),
                        new PIC.ShapeProperties(new A.Transform2D(new A.Offset { X = 0, Y = 0 }, new A.Extents { Cx = cx, Cy = cy }), new A.PresetGeometry(new A.AdjustValueList()) { Preset = A.ShapeTypeValues.Rectangle })))
                { Uri = "http://schemas.openxmlformats.org/drawingml/2006/picture" }))
            { DistanceFromTop = 0, DistanceFromBottom = 0, DistanceFromLeft = 0, DistanceFromRight = 0 });
        }
    }
}
