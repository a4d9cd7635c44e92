using System.Collections.Generic;
using System.Reflection;
using System.Windows.Forms;
using TelCtrlCS;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace TestCS.Tests
{
	// Drives TestCS's Form1 as a user would: focus a box, type, move focus on.
	// Each MessageBox that opens is read and closed by a timer, so no test hangs.
	public sealed class FormTests : System.IDisposable
	{
		private readonly Form1 form = new Form1();
		private readonly Timer closer = new Timer();
		private readonly List<string> messages = new List<string>();
		private readonly TelNumCtrl ctrl;

		public FormTests()
		{
			form.Show();
			ctrl = (TelNumCtrl)form.Controls["telNumCtrl1"];
			closer.Interval = 50;
			closer.Tick += delegate {
				foreach (Form open in Application.OpenForms) {
					if (open.GetType().Name != "MessageBoxForm") continue;
					// Mono's message box keeps its text in this field.
					messages.Add((string)open.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(open));
					open.Close();
					break;
				}
			};
			closer.Start();
		}

		// Mono validates the boxes again on Close, so the timer outlives the form.
		public void Dispose()
		{
			form.Close();
			closer.Dispose();
		}

		private TextBox Box(int n) { return (TextBox)ctrl.Controls.Find("txtBox" + n, true)[0]; }

		private string Error(int n)
		{
			var provider = (ErrorProvider)typeof(TelNumCtrl).GetField("errorProvider1", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(ctrl);
			return provider.GetError(Box(n));
		}

		// Types text into box n and moves focus to the next box, or out of the control after box 3;
		// returns whether focus left box n.
		private bool Leave(int n, string text)
		{
			Box(n).Focus();
			Box(n).Text = text;
			Control next = n < 3 ? (Control)Box(n + 1) : form.Controls["txtAddress"];
			next.Focus();
			Application.DoEvents();
			return next.Focused;
		}

		private string Status { get { return form.Controls["statusBar1"].Text; } }

		[Fact]
		public void EnteredNumberIsJoinedIntoStatusBar()
		{
			Assert.Equal("", Box(1).Text + Box(2).Text + Box(3).Text);
			Assert.Equal("0000000000", ctrl.TelNumber);
			Assert.True(Leave(1, "03") && Leave(2, "1234") && Leave(3, "5678"));
			Assert.Equal("0312345678", Status);
			Assert.Equal("0312345678", ctrl.TelNumber);
			Assert.Empty(messages);
		}

		[Theory]
		[InlineData(1, "", "正しい番号を入力してください。", "市外局番が間違っています。")]
		[InlineData(1, "12", "", "市外局番が間違っています。")]
		[InlineData(1, "81", "", null)]
		[InlineData(2, "", "局番は1～4桁です。", null)]
		[InlineData(3, "567", "番号は4桁です。", null)]
		[InlineData(2, "１２３４", "0-9の数字を入力してください。", null)]
		public void EachBoxKeepsItsRule(int n, string text, string error, string message)
		{
			if (n > 1) Assert.True(Leave(1, "03"));
			if (n > 2) Assert.True(Leave(2, "1234"));
			bool refused = error != "" || message != null;
			Assert.Equal(!refused, Leave(n, text));
			Assert.Equal(error, Error(n));
			Assert.Equal(message == null ? new string[0] : new[] { message }, messages);
			Assert.Equal("0000000000", ctrl.TelNumber);
		}

		[Fact]
		public void NonDigitIsSelectedUntilMended()
		{
			Assert.False(Leave(1, "0a3"));
			Assert.Equal("0-9の数字を入力してください。", Error(1));
			Assert.Equal(1, Box(1).SelectionStart);
			Assert.Equal(1, Box(1).SelectionLength);
			Assert.True(Leave(1, "03"));
			Assert.Equal("", Error(1));
		}

		[Fact]
		public void MoreThanTwelveDigitsOnlyWarns()
		{
			Assert.True(Leave(1, "0123456") && Leave(2, "1234") && Leave(3, "5678"));
			Assert.Equal(new[] { "電話番号が12桁を超えています。" }, messages);
			Assert.Equal("012345612345678", Status);
		}

		[Fact]
		public void EmergencyNumberIsRefusedOnlyWhenOmitted()
		{
			ctrl.OmitEmergency = true;
			Assert.True(Leave(1, "03") && Leave(2, "1234"));
			Assert.False(Leave(3, "0110"));
			Assert.False(Leave(3, "0119"));
			Assert.Equal(new[] { "緊急電話番号は入力できません。", "緊急電話番号は入力できません。" }, messages);
			ctrl.OmitEmergency = false;
			Assert.True(Leave(3, "0119"));
			Assert.Equal("0312340119", Status);
		}
	}
}
