// Stand-in for Infragistics.Win.Serialization.Binder (Infragistics.Win assembly, not served): binds the
// type names in a saved layout to the types loaded now.
using System;
using System.Runtime.Serialization;

namespace Infragistics.Win.Serialization
{
    public class Binder : SerializationBinder
    {
        public override Type BindToType(string assemblyName, string typeName)
        {
            return Type.GetType(typeName + ", " + assemblyName, false);
        }
    }
}
