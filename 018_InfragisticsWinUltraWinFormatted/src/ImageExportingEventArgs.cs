/*
 * Cancelable arguments raised before each image is written; setting Cancel skips that image.
 */
using System.ComponentModel;

namespace Infragistics.Win.UltraWinFormattedText.WordWriter
{
	public class ImageExportingEventArgs : CancelEventArgs
	{
		#region PROPERTIES

			#region Image

		private System.Drawing.Image image;

		public ImageExportingEventArgs( System.Drawing.Image image )
		{
			this.image = image;
		}

		/// <summary>
		/// <para class="body">Indicates the image being exported.</para>
		/// </summary>
		public System.Drawing.Image Image
		{
			get
			{
				return this.image;
			}
			// The writer reads this back after handlers run, so a replacement image is what gets
			// written.
			set
			{
				this.image = value;
			}
		}

			#endregion PROPERTIES

		#endregion PROPERTIES
	}
}
