// Stand-in for Infragistics.Win.UltraWinToolTip.UltraToolTipInfo (Infragistics.Win assembly, not served):
// the tip of one control: text (plain or formatted), title, image and whether it shows.
using System.Text.RegularExpressions;

namespace Infragistics.Win.UltraWinToolTip
{
    public class UltraToolTipInfo
    {
        private Appearance toolTipTitleAppearance;

        public UltraToolTipInfo()
        {
        }

        public UltraToolTipInfo(string toolTipText, ToolTipImage toolTipImage, string toolTipTitle, DefaultableBoolean enabled)
        {
            ToolTipText = toolTipText;
            ToolTipImage = toolTipImage;
            ToolTipTitle = toolTipTitle;
            Enabled = enabled;
        }

        public string ToolTipText { get; set; }
        public string ToolTipTextFormatted { get; set; }
        public string ToolTipTitle { get; set; }
        public ToolTipImage ToolTipImage { get; set; }
        public DefaultableBoolean Enabled { get; set; }

        public Appearance ToolTipTitleAppearance
        {
            get { return toolTipTitleAppearance ?? (toolTipTitleAppearance = new Appearance()); }
            set { toolTipTitleAppearance = value; }
        }

        /// <summary>The text to show: the formatted text without its markup, else the plain text.</summary>
        internal string DisplayText
        {
            get
            {
                if (string.IsNullOrEmpty(ToolTipTextFormatted))
                    return ToolTipText ?? "";
                string text = Regex.Replace(ToolTipTextFormatted, @"<br\s*/?>|</p>", "\n", RegexOptions.IgnoreCase);
                text = Regex.Replace(text, "<[^>]*>", "");
                return System.Net.WebUtility.HtmlDecode(text);
            }
        }
    }
}
