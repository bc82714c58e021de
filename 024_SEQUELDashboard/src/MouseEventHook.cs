using System.Windows.Forms;

namespace SEQUEL.Dashboard
{
    /// <summary>
    /// Sees the application's mouse messages before any control does, so the designer can move,
    /// size and select components whatever control lies under the mouse. A handler that sets
    /// cancel to true keeps the message from the control.
    /// </summary>
    internal class MouseEventHook : IMessageFilter
    {
        private const int WM_MOUSEMOVE = 0x0200;
        private const int WM_LBUTTONDOWN = 0x0201;
        private const int WM_LBUTTONUP = 0x0202;
        private const int WM_LBUTTONDBLCLK = 0x0203;
        private const int WM_RBUTTONDOWN = 0x0204;
        private const int WM_RBUTTONUP = 0x0205;
        private const int WM_RBUTTONDBLCLK = 0x0206;

        public event MouseMoveHookEvent MouseMoveHook;
        public event MouseDownHookEvent MouseDownHook;
        public event MouseLeftButtonUpHookEvent MouseLeftButtonUpHook;
        public event MouseRightButtonUpHookEvent MouseRightButtonUpHook;

        public bool PreFilterMessage(ref Message m)
        {
            bool cancel = false;
            switch (m.Msg)
            {
                case WM_MOUSEMOVE:
                    MouseMoveHook?.Invoke(ref cancel);
                    break;
                case WM_LBUTTONDOWN:
                case WM_LBUTTONDBLCLK:
                case WM_RBUTTONDOWN:
                case WM_RBUTTONDBLCLK:
                    MouseDownHook?.Invoke(ref cancel);
                    break;
                case WM_LBUTTONUP:
                    MouseLeftButtonUpHook?.Invoke(ref cancel);
                    break;
                case WM_RBUTTONUP:
                    MouseRightButtonUpHook?.Invoke(ref cancel);
                    break;
            }
            return cancel;
        }
    }
}
