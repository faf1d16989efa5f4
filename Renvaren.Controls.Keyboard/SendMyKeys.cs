namespace Renvaren.Controls.Keyboard
{
	using System;
	using System.Runtime.InteropServices;
	using System.Windows.Forms;

	/// <summary>
	/// Key injection into the system's input queue, so the keys reach whatever window has the
	/// focus. keybd_event lives in coredll.dll on Windows CE and in user32.dll on the desktop; the
	/// import is chosen at run time.
	/// </summary>
	internal static class SendMyKeys
	{
		private const int KEYEVENTF_KEYUP = 0x0002;
		private const byte VK_SHIFT = 0x10;
		private const byte VK_CONTROL = 0x11;

		[DllImport("coredll.dll", EntryPoint = "keybd_event")]
		private static extern void keybd_eventCE(byte bVk, byte bScan, int dwFlags, int dwExtraInfo);
		[DllImport("user32.dll", EntryPoint = "keybd_event")]
		private static extern void keybd_eventWin(byte bVk, byte bScan, int dwFlags, int dwExtraInfo);
		[DllImport("coredll.dll", EntryPoint = "VkKeyScanW")]
		private static extern short VkKeyScanCE(char ch);
		[DllImport("user32.dll", EntryPoint = "VkKeyScanW")]
		private static extern short VkKeyScanWin(char ch);

		private static bool IsCE
		{
			get { return Environment.OSVersion.Platform == PlatformID.WinCE; }
		}

		private static void KeyEvent(byte vk, bool down)
		{
			int flags = down ? 0 : KEYEVENTF_KEYUP;
			if (IsCE)
				keybd_eventCE(vk, 0, flags, 0);
			else
				keybd_eventWin(vk, 0, flags, 0);
		}

		/// <summary>
		/// Presses (down) or releases each character in turn. A character that needs Shift on the
		/// current layout is pressed and released with Shift held.
		/// </summary>
		internal static void SendCharUint(uint[] chars, bool down)
		{
			for (int i = 0; i < chars.Length; i++)
			{
				short scan = IsCE ? VkKeyScanCE((char)chars[i]) : VkKeyScanWin((char)chars[i]);
				if (scan == -1)
					continue;
				byte vk = (byte)(scan & 0xFF);
				bool shift = (scan & 0x100) != 0;
				if (shift && down)
					KeyEvent(VK_SHIFT, true);
				KeyEvent(vk, down);
				if (shift && !down)
					KeyEvent(VK_SHIFT, false);
			}
		}

		internal static void ShiftTurnOn()
		{
			KeyEvent(VK_SHIFT, true);
		}

		internal static void ShiftTurnOff()
		{
			KeyEvent(VK_SHIFT, false);
		}

		private static void SendControl(Keys key)
		{
			KeyEvent(VK_CONTROL, true);
			KeyEvent((byte)key, true);
			KeyEvent((byte)key, false);
			KeyEvent(VK_CONTROL, false);
		}

		internal static void SendControlC()
		{
			SendControl(Keys.C);
		}

		internal static void SendControlV()
		{
			SendControl(Keys.V);
		}

		internal static void SendControlX()
		{
			SendControl(Keys.X);
		}
	}

	/// <summary>
	/// Keys that produce no character: the keyboard sends them as key-down and key-up only,
	/// without a WM_CHAR.
	/// </summary>
	internal static class FunctionKeys
	{
		internal static readonly uint[] m_FunctionKeys = new uint[]
		{
			(uint)Keys.Left, (uint)Keys.Right, (uint)Keys.Up, (uint)Keys.Down,
			(uint)Keys.Home, (uint)Keys.End, (uint)Keys.PageUp, (uint)Keys.PageDown,
			(uint)Keys.Insert, (uint)Keys.Delete,
			(uint)Keys.ShiftKey, (uint)Keys.ControlKey, (uint)Keys.Menu, (uint)Keys.CapsLock,
			(uint)Keys.NumLock, (uint)Keys.Scroll, (uint)Keys.Pause, (uint)Keys.PrintScreen,
			(uint)Keys.LWin, (uint)Keys.RWin, (uint)Keys.Apps,
			(uint)Keys.F1, (uint)Keys.F2, (uint)Keys.F3, (uint)Keys.F4, (uint)Keys.F5, (uint)Keys.F6,
			(uint)Keys.F7, (uint)Keys.F8, (uint)Keys.F9, (uint)Keys.F10, (uint)Keys.F11, (uint)Keys.F12,
			(uint)Keys.F13, (uint)Keys.F14, (uint)Keys.F15, (uint)Keys.F16, (uint)Keys.F17, (uint)Keys.F18,
			(uint)Keys.F19, (uint)Keys.F20, (uint)Keys.F21, (uint)Keys.F22, (uint)Keys.F23, (uint)Keys.F24
		};
	}
}
