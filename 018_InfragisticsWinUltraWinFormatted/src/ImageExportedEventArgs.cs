using System;

namespace Infragistics.Win.UltraWinFormattedText.WordWriter
{
	public class ImageExportedEventArgs : EventArgs
	{
		#region PROPERTIES

			#region Image

		private System.Drawing.Image image;

		/// <summary>
		/// <para class="body">Indicates the image that has been exported.</para>
		/// </summary>
		public System.Drawing.Image Image
		{
			get
			{
				return this.image;
			}
		}
		/// <summary>
		/// For a picture loaded from a file and not replaced, this image is disposed right after
		/// the handlers return.
		/// </summary>
		public ImageExportedEventArgs( System.Drawing.Image image )
		{
			this.image = image;
		}
			#endregion PROPERTIES

        #endregion PROPERTIES
	}
}
