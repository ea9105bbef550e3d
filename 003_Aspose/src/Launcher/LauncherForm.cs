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
			Application.Run((Form)new LauncherForm());
		}

		public LauncherForm()
		{
			var form = this;
			base.Load += new EventHandler(LauncherForm_Load);
			form.InitializeComponent();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && this.components != null)
			{
				((IDisposable)this.components).Dispose();
			}
			base.Dispose(disposing);
		}
		[DebuggerStepThrough]
		private void InitializeComponent()
		{
			var form = this;
			Size size = new Size(5, 13);
			form.AutoScaleBaseSize = size;
			var sameForm = this;
			size = new Size(128, 70);
			sameForm.ClientSize = size;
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
