// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.PropertiesBase, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace Infragistics.Documents.Word
{
    /// <summary>
    /// The base of the property sets: only values that were set are kept, so a set with none
    /// writes nothing; sizes are in the unit of the document or writer that made the set.
    /// </summary>
    public abstract class PropertiesBase
    {
        private readonly Dictionary<string, object> _values = new Dictionary<string, object>();
        private IUnitOfMeasurementProvider _provider;

        internal PropertiesBase(IUnitOfMeasurementProvider provider) { _provider = provider; }

        internal UnitOfMeasurement Unit { get { return _provider == null ? UnitOfMeasurement.Point : _provider.Unit; } }

        internal T Get<T>([CallerMemberName] string name = null)
        {
            object value;
            return _values.TryGetValue(name, out value) ? (T)value : default(T);
        }

        internal void Set<T>(T value, [CallerMemberName] string name = null)
        {
            if (value == null) _values.Remove(name);
            else _values[name] = value;
        }

        /// <summary>A nested property set, made when first read.</summary>
        internal T Child<T>(Func<IUnitOfMeasurementProvider, T> create, [CallerMemberName] string name = null) where T : PropertiesBase
        {
            object value;
            if (!_values.TryGetValue(name, out value)) _values[name] = value = create(_provider);
            return (T)value;
        }

        /// <summary>The value in points, or null when not set.</summary>
        internal float? Points(float? value) { return value.HasValue ? WordDocumentWriter.ConvertUnits(value.Value, Unit, UnitOfMeasurement.Point) : (float?)null; }

        public bool ShouldSerialize()
        {
            foreach (object v in _values.Values)
            {
                PropertiesBase child = v as PropertiesBase;
                if (child == null || child.ShouldSerialize()) return true;
            }
            return false;
        }

        public void Reset() { _values.Clear(); }

        /// <summary>Copies the values that are set on source; sizes are converted to this set's unit.</summary>
        public void InitializeFrom(PropertiesBase source)
        {
            if (source == null) return;
            foreach (KeyValuePair<string, object> kv in source._values)
            {
                PropertiesBase child = kv.Value as PropertiesBase;
                if (child != null)
                {
                    PropertiesBase copy = (PropertiesBase)Activator.CreateInstance(child.GetType(), System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Instance, null, new object[] { _provider }, null);
                    copy.InitializeFrom(child);
                    _values[kv.Key] = copy;
                }
                else if (kv.Value is float && source.Unit != Unit && IsSize(kv.Key))
                {
                    _values[kv.Key] = WordDocumentWriter.ConvertUnits((float)kv.Value, source.Unit, Unit);
                }
                else _values[kv.Key] = kv.Value;
            }
        }

        /// <summary>Whether the named float value is a size (and not a count or percentage).</summary>
        internal virtual bool IsSize(string name) { return true; }
    }
}
