using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;
using TimingBoardHD.My;

namespace TimingBoardHD
{
	// The board: shows the race that Race writes to timingBoard.txt in the working directory.
	public class FormMain : Form
	{
		internal Label LabelTitle;

		internal List<UserControlRaceRow> Rows = new List<UserControlRaceRow>();

		private Timer TimerRead;

		public FormMain()
		{
			this.LabelTitle = new Label();
			this.LabelTitle.Dock = DockStyle.Top;
			this.LabelTitle.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelTitle.ForeColor = Color.White;
			this.LabelTitle.Size = new Size(800, 45);
			this.LabelTitle.TextAlign = ContentAlignment.MiddleLeft;
			this.TimerRead = new Timer();
			this.TimerRead.Interval = 1000;
			this.TimerRead.Tick += (sender, e) => this.ReadBoard();
			this.AutoScroll = true;
			this.BackColor = Color.Black;
			this.Controls.Add(this.LabelTitle);
			this.StartPosition = FormStartPosition.Manual;
			this.Text = "TimingBoardHD";
			this.Load += this.FormMain_Load;
			this.FormClosing += this.FormMain_FormClosing;
		}

		private void FormMain_Load(object sender, EventArgs e)
		{
			MySettings settings = MySettingsProperty.Settings;
			this.Bounds = new Rectangle(settings.FormPosX, settings.FormPosY, settings.FormWidth, settings.FormHight);
			if (settings.MaxScreen)
			{
				this.WindowState = FormWindowState.Maximized;
			}
			this.ReadBoard();
			this.TimerRead.Start();
		}

		private void FormMain_FormClosing(object sender, FormClosingEventArgs e)
		{
			MySettings settings = MySettingsProperty.Settings;
			Rectangle bounds = this.WindowState == FormWindowState.Normal ? this.Bounds : this.RestoreBounds;
			settings.FormPosX = bounds.X;
			settings.FormPosY = bounds.Y;
			settings.FormWidth = bounds.Width;
			settings.FormHight = bounds.Height;
			// Mono reports a maximised window as Normal; one that covers its screen's working area counts as maximised.
			settings.MaxScreen = this.WindowState == FormWindowState.Maximized || this.Bounds.Contains(Screen.FromControl(this).WorkingArea);
		}

		// Reads timingBoard.txt (UTF-8, "#event, race no, round, class, heat, race time, start time", then per
		// driver: car no, name, team, laps, race time, best, last lap, Pos, NPos). No file leaves the board as it was.
		internal void ReadBoard()
		{
			string[] lines;
			try
			{
				lines = File.ReadAllLines("timingBoard.txt", Encoding.UTF8);
			}
			catch (IOException)
			{
				return;
			}
			if (lines.Length == 0 || !lines[0].StartsWith("#"))
			{
				return;
			}
			string[] head = lines[0].Substring(1).Split('\t');
			if (head.Length < 6)
			{
				return;
			}
			this.LabelTitle.Text = head[0] + "   " + head[3] + "   " + head[4] + "   " + head[5];
			List<string[]> drivers = new List<string[]>();
			for (int i = 1; i < lines.Length; i++)
			{
				string[] f = lines[i].Split('\t');
				if (f.Length >= 9)
				{
					drivers.Add(f);
				}
			}
			this.SuspendLayout();
			while (this.Rows.Count > drivers.Count)
			{
				this.Rows[this.Rows.Count - 1].Dispose();
				this.Rows.RemoveAt(this.Rows.Count - 1);
			}
			while (this.Rows.Count < drivers.Count)
			{
				UserControlRaceRow row = new UserControlRaceRow();
				this.Controls.Add(row);
				// Rows narrow down to no team column (the one that stretches); narrower windows scroll, not overlap.
				this.AutoScrollMinSize = new Size(row.Width - row.LabelTeam.Width, 0);
				Rectangle display = this.DisplayRectangle;
				row.Bounds = new Rectangle(display.X, display.Y + this.LabelTitle.Height + this.Rows.Count * row.Height, display.Width, row.Height);
				row.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
				this.Rows.Add(row);
			}
			for (int i = 0; i < drivers.Count; i++)
			{
				string[] f = drivers[i];
				UserControlRaceRow row = this.Rows[i];
				row.LabelNo.Text = "#" + f[0];
				row.LabelName.Text = f[1];
				row.LabelTeam.Text = f[2];
				row.LabelLap.Text = f[3];
				row.LabelRaceTime.Text = f[4];
				row.LabelBestLap.Text = f[5];
				row.LabelLastLapTime.Text = f[6];
				row.LabelPos.Text = "P" + f[7];
				// As Race marks NPos: a missing or "-" position counts as 999; marked when NPos is better than Pos.
				row.LabelPosUpdate.Text = FormMain.PosNum(f[8]) < FormMain.PosNum(f[7]) ? "*" : "";
			}
			this.ResumeLayout();
		}

		private static int PosNum(string pos)
		{
			int n;
			return int.TryParse(pos, out n) ? n : 999;
		}
	}
}
