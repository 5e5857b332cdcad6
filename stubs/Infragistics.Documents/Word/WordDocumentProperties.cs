// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.WordDocumentProperties, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace Infragistics.Documents.Word
{
    /// <summary>The document's descriptive properties.</summary>
    public class WordDocumentProperties : PropertiesBase
    {
        internal WordDocumentProperties() : base(null) { }
        public string Title { get { return Get<string>(); } set { Set(value); } }
        public string Subject { get { return Get<string>(); } set { Set(value); } }
        public string Author { get { return Get<string>(); } set { Set(value); } }
        public string Keywords { get { return Get<string>(); } set { Set(value); } }
        public string Comments { get { return Get<string>(); } set { Set(value); } }
    }
}
