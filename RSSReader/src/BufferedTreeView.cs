/*
 * A tree view that turns on the native control's double-buffered extended style as soon as its
 * window handle is created, before the base handler runs.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

class BufferedTreeView : TreeView
{
    const int TVM_SETEXTENDEDSTYLE = 4396;
    const int TVM_GETEXTENDEDSTYLE = 4397;
    const int TVS_EX_DOUBLEBUFFER = 4;
    [DllImport("user32.dll", CharSet = CharSet.Auto)]
    static extern IntPtr SendMessage(IntPtr hWnd, int msg, IntPtr wp, IntPtr lp);

    protected override void OnHandleCreated(EventArgs e)
    {
        // The wParam is the mask and the lParam the value, so only the double-buffer bit is
        // switched on.
        SendMessage(this.Handle, TVM_SETEXTENDEDSTYLE,
          (IntPtr)TVS_EX_DOUBLEBUFFER, (IntPtr)TVS_EX_DOUBLEBUFFER);
        base.OnHandleCreated(e);
    }
}
