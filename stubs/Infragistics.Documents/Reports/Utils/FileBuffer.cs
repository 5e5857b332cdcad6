// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Utils.FileBuffer, written from its callers in this tree.
using System;
using System.IO;

namespace Infragistics.Documents.Reports.Utils
{
    /// <summary>A temporary file that holds image data while a report is built; Close deletes it.</summary>
    public class FileBuffer
    {
        private FileStream _stream;

        public FileBuffer(string fileName)
        {
            FileName = fileName;
            _stream = new FileStream(fileName, FileMode.Create, FileAccess.ReadWrite, FileShare.None, 4096, FileOptions.DeleteOnClose);
        }

        public string FileName { get; }

        public void Close()
        {
            if (_stream != null) _stream.Dispose();
            _stream = null;
        }
    }
}
