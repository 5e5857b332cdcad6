// Stand-in for Infragistics.Win.TextOrientationInfo (Infragistics.Win assembly, not served): the angle and
// flow of a text.
namespace Infragistics.Win
{
    public class TextOrientationInfo
    {
        public TextOrientationInfo(int degrees, TextFlowDirection flowDirection)
        {
            Degrees = degrees;
            FlowDirection = flowDirection;
        }

        public int Degrees { get; private set; }
        public TextFlowDirection FlowDirection { get; private set; }
    }
}
