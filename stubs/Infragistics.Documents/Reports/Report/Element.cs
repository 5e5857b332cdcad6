// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Element, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Projection;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>
    /// The base of elements that measure themselves into the areas of a composition (the
    /// region of a page they are placed in), one step at a time so that they can go on in the
    /// next region after a break.
    /// </summary>
    internal abstract class Element
    {
        protected Report _report;
        protected MeasureState _state;
        protected bool _freshBreak;

        protected Element(Report report) { _report = report; }

        public abstract Bounds GetBounds(Composition composition, IGraphics graphics);
        public abstract MeasureResult Measure(Composition composition, IGraphics graphics, MeasureMode mode);
        public abstract void Process(Visitor visitor);
        public abstract ElementType Type { get; }

        public virtual void Reset()
        {
            _state = MeasureState.Start;
            _freshBreak = false;
        }
    }
}
