// Stand-in for CustomScrollBar.ScrollBarEx, a skinned vertical scroll bar, written from RSSReader1's calls:
// a plain vertical scroll bar whose Value (kept within Minimum..Maximum) raises Scroll when the code changes it,
// as it does when the user moves it.
using System;
using System.Windows.Forms;

namespace CustomScrollBar
{
    public class ScrollBarEx : VScrollBar
    {
        public new int Value
        {
            get { return base.Value; }
            set
            {
                int old = base.Value;
                int val = Math.Max(Minimum, Math.Min(Maximum, value));
                if (val == old)
                {
                    return;
                }
                base.Value = val;
                OnScroll(new ScrollEventArgs(ScrollEventType.ThumbPosition, old, val));
            }
        }
    }
}
