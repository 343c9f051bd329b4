using System.Windows.Forms;
using IxneTro;
using Xunit;

namespace Tests
{
	public class IxneTroTests
	{
		[Fact]
		public void ServiceChoiceSwitchesFieldAndProxyControls()
		{
			using (MainForm form = new MainForm())
			{
				form.Show();
				Ui.Get<RadioButton>(form, "rdoHTTP").Checked = true;
				Assert.True(Ui.Get<TextBox>(form, "txtField").Enabled);
				Assert.True(Ui.Get<CheckBox>(form, "chkUseProxy").Enabled);
				Assert.False(Ui.Get<CheckBox>(form, "chkPassiveMode").Enabled);

				Ui.Get<RadioButton>(form, "rdoFTP").Checked = true;
				Assert.False(Ui.Get<TextBox>(form, "txtField").Enabled);
				Assert.False(Ui.Get<CheckBox>(form, "chkUseProxy").Enabled);
				Assert.True(Ui.Get<CheckBox>(form, "chkPassiveMode").Enabled);
			}
		}

		[Fact]
		public void AddAsksForANamedPairAndRemoveDropsIt()
		{
			using (MainForm form = new MainForm())
			{
				form.Show();
				Ui.AnswerDialog<AddItemDlg>(() => Ui.Click(form, "btnHeaderAdd"), dlg =>
				{
					Ui.Get<TextBox>(dlg, "txtName").Text = "X-Token";
					Ui.Get<TextBox>(dlg, "txtValue").Text = "42";
					Ui.Click(dlg, "btnOK");
				});
				ListView headers = Ui.Get<ListView>(form, "lstHttpHeaders");
				Assert.Equal(1, headers.Items.Count);
				Assert.Equal("X-Token", headers.Items[0].Text);
				Assert.Equal("42", headers.Items[0].SubItems[1].Text);

				headers.Items[0].Selected = true;
				Ui.Click(form, "btnHeaderRemove");
				Assert.Equal(0, headers.Items.Count);
			}
		}
	}
}
