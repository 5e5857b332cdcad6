// Stand-in for Infragistics.Win.UIElementsCollection (Infragistics.Win assembly, not served): the child
// elements of a UIElement.
using System.Collections.Generic;

namespace Infragistics.Win
{
    public class UIElementsCollection : List<UIElement>
    {
    }
}
