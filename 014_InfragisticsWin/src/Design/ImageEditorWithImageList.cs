/*
 * Image editor that always offers the image list given to its constructor, ignoring context and
 * value, and can temporarily supply its own editor for file or resource images, falling back to
 * the base editor when none is set.
 */
namespace Infragistics.Win.Design
{
    using System;
    using System.ComponentModel;
    using System.Drawing.Design;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;

    [ComVisible(false)]
    public class ImageEditorWithImageList : ImageEditorEx
    {
        private ImageList imageList;

        public ImageEditorWithImageList(ImageList imageList)
        {
            this.imageList = imageList;
        }

        protected override ImageList GetImageList(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            return this.imageList;
        }

        protected override UITypeEditor UITypeEditorForFileorResourceImage
        {
            get
            {
                if (this._imageTypeEditor != null)
                {
                    return this._imageTypeEditor;
                }
                return base.UITypeEditorForFileorResourceImage;
            }
        }

        /// <summary>
        /// Must be called before EditValue opens the dialog, since EditValue reads
        /// UITypeEditorForFileorResourceImage once when building it; pair with
        /// EndUsingUITypeEditorForFileorResourceImage.
        /// </summary>
        internal void BeginUsingUITypeEditorForFileorResourceImage(UITypeEditor imageTypeEditor)
        {
            this._imageTypeEditor = imageTypeEditor;
        }

        internal void EndUsingUITypeEditorForFileorResourceImage()
        {
            this._imageTypeEditor = null;
        }

        private UITypeEditor _imageTypeEditor;
    }
}
