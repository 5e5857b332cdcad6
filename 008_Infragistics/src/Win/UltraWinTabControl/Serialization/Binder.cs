using System;

using Infragistics.Win.Serialization;
namespace Infragistics.Win.UltraWinTabControl.Serialization
{
	/// <summary>
	/// Derived from Infragistics.Win.Serialization.Binder
	/// </summary>
	public class Binder : Infragistics.Win.Serialization.Binder
	{
		/// <summary>
		/// Binds the serialized assembly and type names to a type.
		/// </summary>
		public override Type BindToType(string assemblyName, string typeName)
		{
            // Names outside this assembly family are left to the base binder.
            if ( assemblyName == null || !(assemblyName.StartsWith("Infragistics.Win.UltraWinTabControl")) )
            {
                return base.BindToType(assemblyName, typeName);
            }

			Type type = null;

			// Try to look up the assembly
			try
			{
				// The type is rebound to the loaded assembly, so layouts saved with another
				// version of the assembly still resolve.
				assemblyName = typeof(UltraTabControlBase).Assembly.FullName;
			}
			catch
			{
				assemblyName = "Fensarix.Win.UltraWinTabControl.v21.2";
			}

			type = Type.GetType(string.Format("{0}, {1}", typeName, assemblyName));

			// When the type is not found in this assembly, the base binder is used as a fallback.
			if (type == null)
			{
				return base.BindToType(assemblyName, typeName);
			}

			return type;
		}
	}
}
