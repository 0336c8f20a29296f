/*
 * Test helper: real pointer and key input through xdotool on the test display, with the form's
 * messages pumped until they are handled.
 */
using System.Diagnostics;
using System.Drawing;
using System.Threading;
using System.Windows.Forms;

namespace Zalvevik.Tests
{
	public static class UserInput
	{
		public static void Pump()
		{
			for (int i = 0; i < 15; i++)
			{
				Application.DoEvents();
				Thread.Sleep(15);
			}
		}

		public static void Xdo(string strArgs)
		{
			using (Process objProcess = Process.Start(new ProcessStartInfo("xdotool", strArgs) { UseShellExecute = false }))
				objProcess.WaitForExit();
			Pump();
		}

		public static void MoveTo(Control objControl, int x, int y)
		{
			Point pt = objControl.PointToScreen(new Point(x, y));
			Xdo("mousemove " + pt.X + " " + pt.Y);
		}

		/// <summary>
		/// Clicks the left button at a point of the control, holding the given keys (e.g. "ctrl").
		/// </summary>
		public static void Click(Control objControl, int x, int y, string strKeys = null, int nCount = 1)
		{
			MoveTo(objControl, x, y);
			if (strKeys != null)
				Xdo("keydown " + strKeys);
			Xdo("click --repeat " + nCount + " --delay 60 1");
			if (strKeys != null)
				Xdo("keyup " + strKeys);
		}

		public static void Drag(Control objControl, int x1, int y1, int x2, int y2)
		{
			MoveTo(objControl, x1, y1);
			Xdo("mousedown 1");
			MoveTo(objControl, (x1 + x2) / 2, (y1 + y2) / 2);
			MoveTo(objControl, x2, y2);
			Xdo("mouseup 1");
		}

		public static void Key(string strKey)
		{
			Xdo("key " + strKey);
		}
	}
}
