/*
 * Writes a timingBoard.txt into a fresh temp folder and has FormMain.ReadBoard read it. Checks the
 * title and each row's labels, then deletes the file and checks that the rows stay.
 */
using System;
using System.IO;
using System.Text;
using TimingBoardHD;
using Xunit;

public class BoardTest
{
	// A timingBoard.txt as Race writes it (UTF-8, CRLF, a tab before each row's end) becomes one row per driver.
	[Fact]
	public void TimingBoardTxtBecomesRows()
	{
		string dir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
		Directory.CreateDirectory(dir);
		File.WriteAllText(Path.Combine(dir, "timingBoard.txt"),
			"#Spring Cup\t3\tQualify 1\tGT\tHeat 2\t5\t2024/05/01 10:00:00\r\n" +
			"12\tTaro Yamada\tTeam A\t7\t01:02.345\t8.123\t8.456\t1\t2\t\r\n" +
			"7\tHanako Satō\tTeam B\t6\t01:01.000\t\t9.001\t2\t1\t\r\n", new UTF8Encoding(false));
		// ReadBoard opens timingBoard.txt by a relative path, so the temp folder is made the
		// working directory.
		Environment.CurrentDirectory = dir;
		using (FormMain form = new FormMain())
		{
			form.ReadBoard();
			Assert.Equal("Spring Cup   GT   Heat 2   5", form.LabelTitle.Text);
			Assert.Equal(2, form.Rows.Count);
			UserControlRaceRow row = form.Rows[1];
			// With Pos 2 and NPos 1, PosNum gives 1 < 2, so the second row is marked "*".
			Assert.Equal(new[] { "#7", "Hanako Satō", "Team B", "6", "01:01.000", "", "9.001", "P2", "*" }, new[] {
				row.LabelNo.Text, row.LabelName.Text, row.LabelTeam.Text, row.LabelLap.Text, row.LabelRaceTime.Text,
				row.LabelBestLap.Text, row.LabelLastLapTime.Text, row.LabelPos.Text, row.LabelPosUpdate.Text });
			Assert.Equal("8.123", form.Rows[0].LabelBestLap.Text);
			Assert.Equal("", form.Rows[0].LabelPosUpdate.Text);
			File.Delete("timingBoard.txt");
			// A missing file throws FileNotFoundException, an IOException, so ReadBoard returns
			// early and both rows remain.
			form.ReadBoard();
			Assert.Equal(2, form.Rows.Count);
		}
	}
}
