using Microsoft.VisualBasic;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace Launcher
{
	/// <summary>
	/// The window is hidden from the taskbar and closes in Load, before it is shown. It exists only so
	/// Load can fire.
	/// </summary>
	public class LauncherForm : Form
	{
		private IContainer components;
		[STAThread]
		public static void Main()
		{
			Application.Run(new LauncherForm());
		}

		public LauncherForm()
		{
			base.Load += new EventHandler(LauncherForm_Load);
			InitializeComponent();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && this.components != null)
			{
				this.components.Dispose();
			}
			base.Dispose(disposing);
		}
		[DebuggerStepThrough]
		private void InitializeComponent()
		{
			AutoScaleBaseSize = new Size(5, 13);
			ClientSize = new Size(128, 70);
			MaximizeBox = false;
			MinimizeBox = false;
			base.Name = "Form1";
			ShowInTaskbar = false;
			base.Text = "Form1";
		}
		private void LauncherForm_Load(object sender, EventArgs e)
		{
			// Shell starts the executable without waiting (Wait is false), so the form does not
			// block on the tray application. A missing file makes Shell throw before Exit runs.
			Interaction.Shell("C:\\Program Files\\MyTrayFolder2\\Tray Folder.exe", AppWinStyle.NormalFocus, false, -1);
			Application.Exit();
		}
	}
}
