// Stand-in for Infragistics.Shared.UltraPropertyPageAttribute (Infragistics assembly, not served): names a
// page (caption and control type) of a component's property pages.
using System;

namespace Infragistics.Shared
{
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = true)]
    public class UltraPropertyPageAttribute : Attribute
    {
        private readonly string tabCaption;

        public UltraPropertyPageAttribute(string tabCaption, Type ultraPropControlType)
        {
            this.tabCaption = tabCaption;
        }

        public UltraPropertyPageAttribute(string tabCaption, string ultraPropControlType)
        {
            this.tabCaption = tabCaption;
        }

        public virtual string TabCaption
        {
            get { return tabCaption; }
        }
    }
}
