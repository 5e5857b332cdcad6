/*
 * Holds constant names for this library's string resources, its assembly and its design-time
 * assembly, plus one resource customizer shared by all callers.
 */
using System;
using System.Resources;
using Infragistics.Shared;

internal class AssemblyRef
{
	public const string BaseResourceName = "Infragistics.Win.UltraWinFormattedText.WordWriter.strings";
 
	internal const string AssemblyPrefix = "Fensarix";
	internal const string DesignAssemblyPrefix = "Fensarix";

	/// <summary>
	/// Appended to a designer type name in the writer's Designer attribute, so it must stay a full
	/// assembly name.
	/// </summary>
	public const string Design = "Fensarix.Win.v21.2.Design, Version=21.2.20212.77, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb";

        internal const string AssemblyName = "Fensarix.Win.UltraWinFormattedText.WordWriter.v21.2";
        internal const string AssemblyProduct = "Fensarix.Win.UltraWinFormattedText.WordWriter";
        internal const string AssemblyDescriptionBase = "Infragistics UltraWinFormattedText Word Export class library";
        internal const string Configuration = "Release";
        internal const string ProductTitleSuffix = "";
}

internal class ResourceCustomizerLocator
{
    /// <summary>
    /// Built once on first use; Resources.Customizer returns this same instance.
    /// </summary>
    static internal readonly ResourceCustomizer Customizer = new ResourceCustomizer( );
}
