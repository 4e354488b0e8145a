using Microsoft.VisualBasic.CompilerServices;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace TimingBoardHD
{
	[DesignerGenerated]
	public class UserControlRaceRow : UserControl
	{
		private IContainer components;

		public UserControlRaceRow()
		{
			this.InitializeComponent();
		}

		[DebuggerStepThrough]
		private void InitializeComponent()
		{
			this.LabelPosUpdate = new Label();
			this.LabelPos = new Label();
			this.LabelBestLap = new Label();
			this.LabelLastLapTime = new Label();
			this.LabelRaceTime = new Label();
			this.LabelLap = new Label();
			this.LabelName = new Label();
			this.LabelNo = new Label();
			this.LabelTeam = new Label();
			this.SuspendLayout();
			this.LabelPosUpdate.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.LabelPosUpdate.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelPosUpdate.ForeColor = Color.White;
			Label labelPosUpdate = this.LabelPosUpdate;
			Point location = new Point(1318, 3);
			labelPosUpdate.Location = location;
			this.LabelPosUpdate.Name = "LabelPosUpdate";
			Label labelPosUpdate2 = this.LabelPosUpdate;
			Size size = new Size(25, 35);
			labelPosUpdate2.Size = size;
			this.LabelPosUpdate.TabIndex = 176;
			this.LabelPosUpdate.Text = "*";
			this.LabelPosUpdate.TextAlign = ContentAlignment.MiddleLeft;
			this.LabelPos.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.LabelPos.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelPos.ForeColor = Color.White;
			Label labelPos = this.LabelPos;
			location = new Point(1249, 0);
			labelPos.Location = location;
			this.LabelPos.Name = "LabelPos";
			Label labelPos2 = this.LabelPos;
			size = new Size(76, 35);
			labelPos2.Size = size;
			this.LabelPos.TabIndex = 175;
			this.LabelPos.Text = "P00";
			this.LabelPos.TextAlign = ContentAlignment.MiddleRight;
			this.LabelBestLap.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.LabelBestLap.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelBestLap.ForeColor = Color.White;
			Label labelBestLap = this.LabelBestLap;
			location = new Point(1110, 0);
			labelBestLap.Location = location;
			this.LabelBestLap.Name = "LabelBestLap";
			Label labelBestLap2 = this.LabelBestLap;
			size = new Size(133, 35);
			labelBestLap2.Size = size;
			this.LabelBestLap.TabIndex = 174;
			this.LabelBestLap.Text = "999.999";
			this.LabelBestLap.TextAlign = ContentAlignment.MiddleRight;
			this.LabelLastLapTime.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.LabelLastLapTime.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelLastLapTime.ForeColor = Color.White;
			Label labelLastLapTime = this.LabelLastLapTime;
			location = new Point(971, 0);
			labelLastLapTime.Location = location;
			this.LabelLastLapTime.Name = "LabelLastLapTime";
			Label labelLastLapTime2 = this.LabelLastLapTime;
			size = new Size(133, 35);
			labelLastLapTime2.Size = size;
			this.LabelLastLapTime.TabIndex = 173;
			this.LabelLastLapTime.Text = "999.999";
			this.LabelLastLapTime.TextAlign = ContentAlignment.MiddleRight;
			this.LabelRaceTime.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.LabelRaceTime.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelRaceTime.ForeColor = Color.White;
			Label labelRaceTime = this.LabelRaceTime;
			location = new Point(804, 0);
			labelRaceTime.Location = location;
			this.LabelRaceTime.Name = "LabelRaceTime";
			Label labelRaceTime2 = this.LabelRaceTime;
			size = new Size(161, 35);
			labelRaceTime2.Size = size;
			this.LabelRaceTime.TabIndex = 172;
			this.LabelRaceTime.Text = "00:00.000";
			this.LabelRaceTime.TextAlign = ContentAlignment.MiddleRight;
			this.LabelLap.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.LabelLap.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelLap.ForeColor = Color.White;
			Label labelLap = this.LabelLap;
			location = new Point(719, 0);
			labelLap.Location = location;
			this.LabelLap.Name = "LabelLap";
			Label labelLap2 = this.LabelLap;
			size = new Size(87, 35);
			labelLap2.Size = size;
			this.LabelLap.TabIndex = 171;
			this.LabelLap.Text = "0000";
			this.LabelLap.TextAlign = ContentAlignment.MiddleRight;
			this.LabelName.AutoEllipsis = true;
			this.LabelName.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelName.ForeColor = Color.White;
			Label labelName = this.LabelName;
			location = new Point(84, 0);
			labelName.Location = location;
			this.LabelName.Name = "LabelName";
			Label labelName2 = this.LabelName;
			size = new Size(350, 35);
			labelName2.Size = size;
			this.LabelName.TabIndex = 170;
			this.LabelName.Text = "Name HOGE Hoge";
			this.LabelNo.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelNo.ForeColor = Color.White;
			Label labelNo = this.LabelNo;
			location = new Point(-4, 0);
			labelNo.Location = location;
			this.LabelNo.Name = "LabelNo";
			Label labelNo2 = this.LabelNo;
			size = new Size(76, 35);
			labelNo2.Size = size;
			this.LabelNo.TabIndex = 169;
			this.LabelNo.Text = "#00";
			this.LabelNo.TextAlign = ContentAlignment.MiddleRight;
			this.LabelTeam.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
			this.LabelTeam.AutoEllipsis = true;
			this.LabelTeam.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelTeam.ForeColor = Color.White;
			Label labelTeam = this.LabelTeam;
			location = new Point(440, 0);
			labelTeam.Location = location;
			this.LabelTeam.Name = "LabelTeam";
			Label labelTeam2 = this.LabelTeam;
			size = new Size(279, 35);
			labelTeam2.Size = size;
			this.LabelTeam.TabIndex = 177;
			this.LabelTeam.Text = "Team hoge hoge";
			this.AutoScaleDimensions = new SizeF(6f, 12f);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.BackColor = Color.Black;
			this.Controls.Add(this.LabelPosUpdate);
			this.Controls.Add(this.LabelPos);
			this.Controls.Add(this.LabelBestLap);
			this.Controls.Add(this.LabelLastLapTime);
			this.Controls.Add(this.LabelRaceTime);
			this.Controls.Add(this.LabelLap);
			this.Controls.Add(this.LabelName);
			this.Controls.Add(this.LabelNo);
			this.Controls.Add(this.LabelTeam);
			this.Name = "UserControlRaceRow";
			size = new Size(1345, 35);
			base.Size = size;
			this.ResumeLayout(false);
		}

		[DebuggerNonUserCode]
		protected override void Dispose(bool disposing)
		{
			try
			{
				if (disposing && this.components != null)
				{
					this.components.Dispose();
				}
			}
			finally
			{
				base.Dispose(disposing);
			}
		}

		internal virtual Label LabelPosUpdate
		{
			get;
			[MethodImpl(MethodImplOptions.Synchronized)]
			set;
		}

		internal virtual Label LabelPos
		{
			get;
			[MethodImpl(MethodImplOptions.Synchronized)]
			set;
		}

		internal virtual Label LabelBestLap
		{
			get;
			[MethodImpl(MethodImplOptions.Synchronized)]
			set;
		}

		internal virtual Label LabelLastLapTime
		{
			get;
			[MethodImpl(MethodImplOptions.Synchronized)]
			set;
		}

		internal virtual Label LabelRaceTime
		{
			get;
			[MethodImpl(MethodImplOptions.Synchronized)]
			set;
		}

		internal virtual Label LabelLap
		{
			get;
			[MethodImpl(MethodImplOptions.Synchronized)]
			set;
		}

		internal virtual Label LabelName
		{
			get;
			[MethodImpl(MethodImplOptions.Synchronized)]
			set;
		}

		internal virtual Label LabelNo
		{
			get;
			[MethodImpl(MethodImplOptions.Synchronized)]
			set;
		}

		internal virtual Label LabelTeam
		{
			get;
			[MethodImpl(MethodImplOptions.Synchronized)]
			set;
		}
	}
}
