using System;
using Infragistics.Documents.Word;

namespace Infragistics.Win.UltraWinFormattedText.WordWriter
{
    /// <summary>
    /// Utilities used when writing out a a file using the FormattedText Syntax.
    /// </summary>
    public static class Utilities
	{
		#region DefaultableBooleanToBool

		/// <summary>
		/// Only True maps to true. False and Default both give false.
		/// </summary>
		internal static bool DefaultableBooleanToBool(DefaultableBoolean boolean)
		{
			bool bol = false;
			if ( boolean == DefaultableBoolean.True )
				bol = true;
			
			return bol;
		}
		#endregion //DefaultableBooleanToBool

		#region PixelsToPoints
		/// <summary>
		/// Converts pixels to points..
		/// </summary>
		/// <param name="sizeInPixels"> the size to be converted</param>
		/// <returns></returns>
        internal static System.Drawing.SizeF PixelsToPoints(System.Drawing.SizeF sizeInPixels)
		{
			// The second argument differs between width and height, so each axis is converted
			// separately.
			return new System.Drawing.SizeF(
				DrawUtility.PixelsToPoints( sizeInPixels.Width, true ),
				DrawUtility.PixelsToPoints( sizeInPixels.Height, false ) );
		}
		#endregion //PixelsToPoints

		#region PixelsToWordUnits
		/// <summary>
		/// Converts Pixels to Points, and then the points to word units!
		/// </summary>
		/// <param name="sizeInPixels">desired size in pixels to be converted</param>
		/// <param name="wordDocumentWriter">The Writer that is being used to print the items to the document</param>
		/// <returns>the desired size in the unit of writer</returns>
        internal static System.Drawing.SizeF PixelsToWordUnits(System.Drawing.Size sizeInPixels, WordDocumentWriter wordDocumentWriter)
		{
			//Convert to Points..
            System.Drawing.SizeF points = Utilities.PixelsToPoints(sizeInPixels);
			//Convert points to the unit the writer is writing out with..
			points.Width = WordDocumentWriter.ConvertUnits(points.Width, UnitOfMeasurement.Points, wordDocumentWriter.Unit); 
			// Converts from points into the writer's current Unit, so the sizes follow whatever
			// unit the writer uses.
			points.Height = WordDocumentWriter.ConvertUnits(points.Height, UnitOfMeasurement.Points, wordDocumentWriter.Unit); 

			return points;
		}
        #endregion //PixelsToWordUnits

	}
}
