/*
 * Groups compile-time string constants naming this assembly, its product, its design-time
 * assembly, its build configuration and the base name of its string resources; the class holds no
 * state or behavior.
 */
namespace Infragistics.Win.UltraWinGrid.ExcelExport
{
	internal class AssemblyRef
	{
		/// <summary>
		/// Because these are const, their values are copied into any referencing assembly when it
		/// compiles, so changing one needs those callers rebuilt.
		/// </summary>
		public const string BaseResourceName = "Infragistics.Win.UltraWinGrid.ExcelExport.strings"; 
		internal const string AssemblyPrefix = "Fensarix";
		internal const string DesignAssemblyPrefix = "Fensarix";
		public const string Design = "Fensarix.Win.v21.2.Design, Version=21.2.20212.77, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb";
		internal const string AssemblyName = "Fensarix.Win.UltraWinGrid.ExcelExport.v21.2";
		internal const string AssemblyProduct = "Fensarix.Win.UltraWinGrid.ExcelExport";
		internal const string AssemblyDescriptionBase = "Infragistics UltraWinGrid Excel Export class library";
		internal const string Configuration = "Release";
		internal const string ProductTitleSuffix = "";

		public AssemblyRef()
		{
		}
	}
}
