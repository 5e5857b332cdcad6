using System;

namespace Infragistics
{
	/// <summary>
	/// Definition of shared constants for all evaluation controls.
	/// </summary>
	internal class AssemblyRef
	{
		/// <summary> Absolute name of the base resource for this assembly.</summary>
		public const string BaseResourceName = "Infragistics.Win.UltraWinGrid.DocumentExport.strings";
		
		/// <summary>
		/// Prefix of the Design assembly reference; changing it changes the assembly name that type
		/// reference attributes resolve.
		/// </summary>
		private const string AssemblyPrefix = "Fensarix";

		/// <summary>
		/// Fully-qualified name of the design assembly
		/// for use in type reference attributes.
		/// </summary>
		public const string Design = AssemblyPrefix + ".Win.v" +
                                    "21.2" + ".Design, " +
                                    "Version=" + "21.2.20212.77" +
                                    ", Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb";
   
		/// <summary>
		/// The "v21.2" segment here matches the version segment in Design, so keep the two in step
		/// when the version changes.
		/// </summary>
		internal const string AssemblyName = "Fensarix.Win.UltraWinGrid.DocumentExport.v21.2";
		internal const string AssemblyProduct = "Fensarix.Win.UltraWinGrid.DocumentExport";
		/// <summary>
		/// Unlike AssemblyName and AssemblyProduct, this description keeps the Infragistics prefix.
		/// </summary>
		internal const string AssemblyDescriptionBase = "Infragistics UltraWinGrid Document Export class library";
		internal const string Configuration = "Release";	
		internal const string ProductTitleSuffix = "";
	}
}
