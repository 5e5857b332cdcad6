/// <summary>
/// Holds compile-time string constants for assembly metadata and the base name of the string
/// resources; the name and product constants join one private prefix with fixed suffixes.
/// </summary>
class AssemblyRef {
	public const string BaseResourceName = "Infragistics.Win.UltraWinCalcManager.FormulaBuilder.strings";
	private const string AssemblyPrefix = "Fensarix";
	internal const string AssemblyName = AssemblyPrefix + ".Win.UltraWinCalcManager.v21.2.FormulaBuilder";
	internal const string AssemblyProduct = AssemblyPrefix + ".Win.UltraWinCalcManager";
	internal const string AssemblyDescriptionBase = "Infragistics UltraCalcManager component designer library";
	internal const string Configuration = "Release";
}
