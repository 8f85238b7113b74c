// Stand-in for CustomScrollBar.ScrollBarEx, a skinned vertical scroll bar, written from RSSReader1's calls:
// a plain vertical scroll bar whose Value is kept within Minimum..Maximum. As with any scroll bar, Scroll is
// raised by the user's moves, the mouse wheel among them (after the MouseWheel handlers have set the Value),
// and not when the code sets Value.
using System;
using System.Windows.Forms;

namespace CustomScrollBar
{
    public class ScrollBarEx : VScrollBar
    {
        public new int Value
        {
            get { return base.Value; }
            set { base.Value = Math.Max(Minimum, Math.Min(Maximum, value)); }
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            int old = base.Value;
            base.OnMouseWheel(e);
            if (base.Value != old)
            {
                OnScroll(new ScrollEventArgs(ScrollEventType.ThumbPosition, old, base.Value));
            }
        }
    }
}
