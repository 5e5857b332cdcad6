/// <summary>
/// Exposes one shared ResourceCustomizer, created once when the type is initialized.
/// </summary>
class ResourceCustomizerLocator {
	internal static readonly Infragistics.Shared.ResourceCustomizer Customizer = new Infragistics.Shared.ResourceCustomizer();
}
