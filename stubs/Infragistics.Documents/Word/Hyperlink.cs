// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.Hyperlink, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Documents.Word
{
    /// <summary>The link of a picture.</summary>
    public class Hyperlink
    {
        public string Address { get; set; }
        public string ToolTipText { get; set; }

        /// <summary>Trims the address; an empty one is refused unless allowEmpty.</summary>
        internal static void VerifyAddress(ref string address, bool allowEmpty)
        {
            address = address == null ? null : address.Trim();
            if (!allowEmpty && string.IsNullOrEmpty(address)) throw new ArgumentException("The hyperlink address is empty.", "address");
        }
    }
}
