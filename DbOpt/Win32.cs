using System;
using System.Runtime.InteropServices;

namespace DbOpt
{
	/// <summary>
	/// Win API
	/// </summary>
	public class Win32 
	{
        /// <summary>
        /// Win API の キャレット 再描画禁止
        /// </summary>
        /// <param name="hWnd"></param>
        /// <returns></returns>
        [DllImport("User32.dll")]
        public static extern bool LockWindowUpdate(IntPtr hWnd);

        /// <summary>
        /// Win API の スクロールバー 再描画
        /// </summary>
        /// <param name="hWnd"></param>
        /// <param name="msg"></param>
        /// <param name="wParam"></param>
        /// <param name="lParam"></param>
        /// <returns></returns>
        [DllImport("User32.dll")]
        public static extern int SendMessage(IntPtr hWnd, uint msg, uint wParam, int lParam);

        /// <summary>
        /// Win API の キャレットを表示
        /// </summary>
        /// <param name="hWnd"></param>
        /// <returns></returns>
        [DllImport("User32.dll")]
        public static extern bool ShowCaret(IntPtr hWnd);

        /// <summary>
        /// Win API の キャレットを隠す
        /// </summary>
        /// <param name="hWnd"></param>
        /// <returns></returns>
        [DllImport("User32.dll")]
        public static extern bool HideCaret(IntPtr hWnd);

        [StructLayout(LayoutKind.Sequential)]
        public struct SCROLLINFO 
        {
            public uint cbSize;
            public uint fMask;
            public int nMin;
            public int nMax;
            public uint nPage;
            public int nPos;
            public int nTrackPos;
        }

        public enum ScrollBarDirection
        {
            SB_HORZ = 0,
            SB_VERT = 1,
            SB_CTL = 2,
            SB_BOTH = 3
        }

        public enum ScrollInfoMask
        {
            SIF_RANGE = 0x1,
            SIF_PAGE = 0x2,
            SIF_POS = 0x4,
            SIF_DISABLENOSCROLL = 0x8,
            SIF_TRACKPOS = 0x10,
            SIF_ALL = SIF_RANGE + SIF_PAGE + SIF_POS + SIF_TRACKPOS
        }

        [DllImport("user32.dll")]
        public static extern bool GetScrollInfo(
            IntPtr hwnd,
            int fnBar,
            ref SCROLLINFO lpsi);

        [DllImport("user32.dll")]
        public static extern int SetScrollInfo(
            IntPtr hwnd,
            int fnBar,
            [In] ref SCROLLINFO lpsi,
            bool fRedraw);
    }
}
