// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.IUnitOfMeasurementProvider, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>Something that gives the unit its sizes are measured in.</summary>
    public interface IUnitOfMeasurementProvider
    {
        UnitOfMeasurement Unit { get; }
    }
}
