/*
 * Runs Form1 as the application's window on an STA thread.
 */
using System;
using System.Windows.Forms;

namespace SimplePlayer_CSharp
{
	static class Program
	{
		[STAThread]
		static void Main()
		{
			Application.Run(new Form1());
		}
	}
}
