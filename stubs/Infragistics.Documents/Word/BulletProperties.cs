// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.BulletProperties, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace Infragistics.Documents.Word
{
    /// <summary>A list style: its levels.</summary>
    public class BulletProperties
    {
        private readonly List<BulletLevelProperties> _levels = new List<BulletLevelProperties>();
        public BulletLevelProperties this[int level]
        {
            get
            {
                while (_levels.Count <= level) _levels.Add(new BulletLevelProperties(this, _levels.Count));
                return _levels[level];
            }
        }
    }
}
