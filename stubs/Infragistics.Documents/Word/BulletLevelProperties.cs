// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.BulletLevelProperties, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace Infragistics.Documents.Word
{
    /// <summary>One level of a list style.</summary>
    public class BulletLevelProperties
    {
        internal BulletLevelProperties(BulletProperties owner, int level) { Owner = owner; Level = level; }
        public BulletProperties Owner { get; }
        public int Level { get; }
        public string BulletText { get; set; } = "\u2022";
    }
}
