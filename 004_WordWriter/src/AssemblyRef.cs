using System.Resources;

[assembly: global::System.Resources.SatelliteContractVersion("21.2.20212.77")]
[assembly: System.Reflection.AssemblyTitle("Infragistics UltraWinGrid Word Writer class library for .NETFramework,Version=v4.0,Profile=Client")]
[assembly: System.Reflection.AssemblyDescription("Infragistics UltraWinGrid Word Writer class library")]
[assembly: System.Reflection.AssemblyCompany("Infragistics, Inc.")]
[assembly: System.Reflection.AssemblyProduct("Fensarix.Win.UltraWinGrid.WordWriter")]
[assembly: System.Reflection.AssemblyConfiguration("Release")]
[assembly: System.Reflection.AssemblyCopyright("Copyright © Infragistics 1996-2021. All rights reserved.")]

/// <summary>
/// Holds the identity strings as constants so attributes and code in this assembly can share one
/// spelling of each name.
/// </summary>
internal class AssemblyRef
{
    /// <summary>
    /// The base name of the embedded resource that contains strings for localization.
    /// </summary>
    public const string BaseResourceName = "Infragistics.Win.UltraWinGrid.WordWriter.strings";

    /// <summary>
    /// The runtime and design-time prefixes are kept separate although both currently hold the same
    /// value.
    /// </summary>
    internal const string AssemblyPrefix = "Fensarix";
    internal const string DesignAssemblyPrefix = "Fensarix";
    /// <summary>
    /// The fully qualified name of the design assembly containing design-time only types.
    /// </summary>
    public const string Design = "Fensarix.Win.v21.2.Design, Version=21.2.20212.77, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb";
    /// <summary>
    /// The fully qualified name of the main assembly.
    /// </summary>
    internal const string AssemblyName = "Fensarix.Win.UltraWinGrid.WordWriter.v21.2";
    internal const string AssemblyProduct = "Fensarix.Win.UltraWinGrid.WordWriter";
    internal const string AssemblyDescriptionBase = "Infragistics UltraWinGrid Word Writer class library";
    internal const string Configuration = "Release";
    /// <summary>
    /// Empty, so appending it to a title leaves the title unchanged.
    /// </summary>
    internal const string ProductTitleSuffix = "";
}

internal class ResourceCustomizerLocator
{
    /// <summary>
    /// Static readonly, so one customizer instance serves the whole assembly; overrides registered
    /// on it apply to every string lookup that reads this field.
    /// </summary>
    internal static readonly Infragistics.Shared.ResourceCustomizer Customizer = new Infragistics.Shared.ResourceCustomizer();
}
