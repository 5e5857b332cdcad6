// Stand-in for Infragistics.Win.UIElement (Infragistics.Win assembly, not served): one drawn part of a
// control (a cell, a header, its text, a check box), with its rectangle, parent, children and the object it
// stands for (its context). Controls build these trees; ElementFromPoint finds the part under the mouse.
using System;
using System.Drawing;

namespace Infragistics.Win
{
    public class UIElement : IDisposable
    {
        private readonly UIElementsCollection childElements = new UIElementsCollection();
        private readonly object context;

        public UIElement(UIElement parent) : this(parent, null)
        {
        }

        public UIElement(UIElement parent, object context)
        {
            Parent = parent;
            this.context = context;
        }

        public UIElement Parent { get; private set; }
        public Rectangle Rect { get; set; }
        public UIElementsCollection ChildElements { get { return childElements; } }

        /// <summary>The object this element stands for, or one of its parents' when asked to look there too.</summary>
        public object GetContext(Type type, bool checkParentElementContexts)
        {
            for (var element = this; element != null; element = checkParentElementContexts ? element.Parent : null)
            {
                object found = element.ContextOf(type);
                if (found != null) return found;
            }
            return null;
        }

        public object GetContext(Type type)
        {
            return GetContext(type, true);
        }

        protected virtual object ContextOf(Type type)
        {
            if (type == null) return context;
            return type.IsInstanceOfType(context) ? context : null;
        }

        public UIElement GetAncestor(Type type)
        {
            for (var element = Parent; element != null; element = element.Parent)
                if (type.IsInstanceOfType(element))
                    return element;
            return null;
        }

        public UIElement GetDescendant(Type type)
        {
            foreach (var child in childElements)
            {
                if (type.IsInstanceOfType(child)) return child;
                var found = child.GetDescendant(type);
                if (found != null) return found;
            }
            return null;
        }

        /// <summary>The innermost element whose rectangle holds the point.</summary>
        public UIElement ElementFromPoint(Point point)
        {
            if (!Rect.Contains(point)) return null;
            for (int i = childElements.Count - 1; i >= 0; i--)
            {
                var found = childElements[i].ElementFromPoint(point);
                if (found != null) return found;
            }
            return this;
        }

        public virtual void Dispose()
        {
            foreach (var child in childElements)
                child.Dispose();
            childElements.Clear();
        }
    }
}
