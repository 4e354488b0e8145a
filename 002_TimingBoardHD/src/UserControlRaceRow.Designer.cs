using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace TimingBoardHD
{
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
			this.LabelPosUpdate.Location = new Point(1318, 3);
			this.LabelPosUpdate.Name = "LabelPosUpdate";
			this.LabelPosUpdate.Size = new Size(25, 35);
			this.LabelPosUpdate.TabIndex = 176;
			this.LabelPosUpdate.Text = "*";
			this.LabelPosUpdate.TextAlign = ContentAlignment.MiddleLeft;
			this.LabelPos.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.LabelPos.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelPos.ForeColor = Color.White;
			this.LabelPos.Location = new Point(1249, 0);
			this.LabelPos.Name = "LabelPos";
			this.LabelPos.Size = new Size(76, 35);
			this.LabelPos.TabIndex = 175;
			this.LabelPos.Text = "P00";
			this.LabelPos.TextAlign = ContentAlignment.MiddleRight;
			this.LabelBestLap.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.LabelBestLap.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelBestLap.ForeColor = Color.White;
			this.LabelBestLap.Location = new Point(1110, 0);
			this.LabelBestLap.Name = "LabelBestLap";
			this.LabelBestLap.Size = new Size(133, 35);
			this.LabelBestLap.TabIndex = 174;
			this.LabelBestLap.Text = "999.999";
			this.LabelBestLap.TextAlign = ContentAlignment.MiddleRight;
			this.LabelLastLapTime.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.LabelLastLapTime.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelLastLapTime.ForeColor = Color.White;
			this.LabelLastLapTime.Location = new Point(971, 0);
			this.LabelLastLapTime.Name = "LabelLastLapTime";
			this.LabelLastLapTime.Size = new Size(133, 35);
			this.LabelLastLapTime.TabIndex = 173;
			this.LabelLastLapTime.Text = "999.999";
			this.LabelLastLapTime.TextAlign = ContentAlignment.MiddleRight;
			this.LabelRaceTime.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.LabelRaceTime.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelRaceTime.ForeColor = Color.White;
			this.LabelRaceTime.Location = new Point(804, 0);
			this.LabelRaceTime.Name = "LabelRaceTime";
			this.LabelRaceTime.Size = new Size(161, 35);
			this.LabelRaceTime.TabIndex = 172;
			this.LabelRaceTime.Text = "00:00.000";
			this.LabelRaceTime.TextAlign = ContentAlignment.MiddleRight;
			this.LabelLap.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.LabelLap.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelLap.ForeColor = Color.White;
			this.LabelLap.Location = new Point(719, 0);
			this.LabelLap.Name = "LabelLap";
			this.LabelLap.Size = new Size(87, 35);
			this.LabelLap.TabIndex = 171;
			this.LabelLap.Text = "0000";
			this.LabelLap.TextAlign = ContentAlignment.MiddleRight;
			this.LabelName.AutoEllipsis = true;
			this.LabelName.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelName.ForeColor = Color.White;
			this.LabelName.Location = new Point(84, 0);
			this.LabelName.Name = "LabelName";
			this.LabelName.Size = new Size(350, 35);
			this.LabelName.TabIndex = 170;
			this.LabelName.Text = "Name HOGE Hoge";
			this.LabelNo.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelNo.ForeColor = Color.White;
			this.LabelNo.Location = new Point(-4, 0);
			this.LabelNo.Name = "LabelNo";
			this.LabelNo.Size = new Size(76, 35);
			this.LabelNo.TabIndex = 169;
			this.LabelNo.Text = "#00";
			this.LabelNo.TextAlign = ContentAlignment.MiddleRight;
			this.LabelTeam.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
			this.LabelTeam.AutoEllipsis = true;
			this.LabelTeam.Font = new Font("Meiryo UI", 20.25f, FontStyle.Bold);
			this.LabelTeam.ForeColor = Color.White;
			this.LabelTeam.Location = new Point(440, 0);
			this.LabelTeam.Name = "LabelTeam";
			this.LabelTeam.Size = new Size(279, 35);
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
			this.Size = new Size(1345, 35);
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

		internal Label LabelPosUpdate;
		internal Label LabelPos;
		internal Label LabelBestLap;
		internal Label LabelLastLapTime;
		internal Label LabelRaceTime;
		internal Label LabelLap;
		internal Label LabelName;
		internal Label LabelNo;
		internal Label LabelTeam;
	}
}
