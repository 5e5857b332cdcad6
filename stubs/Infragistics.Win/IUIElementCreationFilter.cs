// Stand-in for Infragistics.Win.IUIElementCreationFilter (Infragistics.Win assembly, not served): lets the
// program change the elements a control makes (before: true skips the control's own children).
namespace Infragistics.Win
{
    public interface IUIElementCreationFilter
    {
        void AfterCreateChildElements(UIElement parent);
        bool BeforeCreateChildElements(UIElement parent);
    }
}
