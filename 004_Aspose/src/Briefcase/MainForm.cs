/*
 * Opens a fixed folder in the current user's profile in Explorer, if it exists, through an
 * invisible form whose load handler does the work and then exits the application. A second running
 * copy exits without opening anything.
 */
#pragma warning disable
using Microsoft.VisualBasic;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace Briefcase
{
	public class MainForm : Form
	{
		private IContainer components;

		public MainForm()
		{
			base.Load += new EventHandler(this.MainForm_Load);
			this.InitializeComponent();
		}

		[STAThread]
		public static void Main()
		{
			Application.Run(new MainForm());
		}

		[DebuggerStepThrough]
		private void InitializeComponent()
		{
			base.AutoScaleBaseSize = new Size(5, 13);
			base.ClientSize = new Size(115, 46);
			base.Name = "Form1";
			this.Opacity = 0;
			this.ShowInTaskbar = false;
			base.StartPosition = FormStartPosition.CenterScreen;
			base.Text = "Form1";
		}

		private void MainForm_Load(object sender, EventArgs e)
		{
			// UBound is the process count minus one, so two same-named processes give 1 and
			// trigger the early exit.
			if (Information.UBound(Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName), 1) > 0)
			{
				Application.Exit();
				return;
			}
			if (Directory.Exists("C:\\Users\\" + Environment.UserName + "\\" + Environment.UserName + "'s Tray Folder\\Tools\\Briefcase.{85BBD920-42A0-1069-A2E4-08002B30309D}"))
			{
				string briefcasePath = "C:\\Users\\" + Environment.UserName + "\\" + Environment.UserName + "'s Tray Folder\\Tools\\Briefcase.{85BBD920-42A0-1069-A2E4-08002B30309D}";
				Interaction.Shell("explorer.exe \"" + briefcasePath + "\"", AppWinStyle.NormalFocus, false, -1);
			}
			// Reached whether or not the folder existed, so the invisible form is never left
			// running.
			Application.Exit();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && this.components != null)
			{
				this.components.Dispose();
			}
			base.Dispose(disposing);
		}
    }
}
