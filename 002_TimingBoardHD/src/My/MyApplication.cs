/*
 * Main runs the one MyApplication held by MyProject through the Visual Basic application
 * framework, which builds FormMain as the main form and shuts down, saving settings, once that
 * form closes.
 */
using System;
using Microsoft.VisualBasic.ApplicationServices;

namespace TimingBoardHD.My
{
	// The application that MySettings reads (SaveMySettingsOnExit) and whose Shutdown saves the settings.
	internal class MyApplication : WindowsFormsApplicationBase
	{
		public MyApplication()
		{
			this.IsSingleInstance = false;
			this.EnableVisualStyles = true;
			this.SaveMySettingsOnExit = true;
			this.ShutdownStyle = ShutdownMode.AfterMainFormCloses;
		}

		protected override void OnCreateMainForm()
		{
			this.MainForm = new FormMain();
		}

		[STAThread]
		internal static void Main(string[] args)
		{
			// This must run before any window is created, so it comes ahead of Run, which builds
			// the main form.
			System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(false);
			MyProject.Application.Run(args);
		}
	}

	internal static class MyProject
	{
		private static readonly MyApplication application = new MyApplication();

		internal static MyApplication Application
		{
			get
			{
				return MyProject.application;
			}
		}
	}
}
