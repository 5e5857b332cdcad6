/// <summary>
/// Compile-time constants for the assembly's resource base name, naming and build configuration,
/// plus a static holder exposing one shared resource customizer.
/// </summary>
internal class AssemblyRef
{
	public const string BaseResourceName = "Infragistics.Documents.Word.strings";
	internal const string AssemblyPrefix = "Fensarix";
	internal const string AssemblyName = "Fensarix.Documents.Word.v21.2";
	internal const string AssemblyProduct = "Fensarix.Documents.Word";
	internal const string AssemblyDescriptionBase = "Infragistics Word class library";
	internal const string Configuration = "Release";
	internal const string ProductTitleSuffix = "";
}

internal static class ResourceCustomizerLocator
{
	/// <summary>
	/// Being static readonly, this single instance is created by the type initializer and never
	/// replaced.
	/// </summary>
	internal static readonly Infragistics.Documents.Word.WordResourceCustomizer Customizer = new Infragistics.Documents.Word.WordResourceCustomizer();
}
