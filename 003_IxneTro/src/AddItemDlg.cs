/*
 * Dialog that collects one name/value pair: the constructor labels the two text boxes with the
 * given captions plus a colon, and OK or Cancel (also Enter and Esc) closes it with that result.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace IxneTro
{
	/// <summary>
	/// Asks for one name/value pair; the two captions name the columns it is added to.
	/// </summary>
	public class AddItemDlg : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Label lblName;
		private System.Windows.Forms.TextBox txtName;
		private System.Windows.Forms.Label lblValue;
		private System.Windows.Forms.TextBox txtValue;
		private System.Windows.Forms.Button btnOK;
		private System.Windows.Forms.Button btnCancel;

		public AddItemDlg(string strName, string strValue)
		{
			InitializeComponent();
			lblName.Text = strName + ":";
			lblValue.Text = strValue + ":";
		}

		/// <summary>
		/// Raw text as typed, untrimmed; it may be empty.
		/// </summary>
		public string ItemName
		{
			get { return txtName.Text; }
		}

		public string ItemValue
		{
			get { return txtValue.Text; }
		}

		private void InitializeComponent()
		{
			this.lblName = new System.Windows.Forms.Label();
			this.txtName = new System.Windows.Forms.TextBox();
			this.lblValue = new System.Windows.Forms.Label();
			this.txtValue = new System.Windows.Forms.TextBox();
			this.btnOK = new System.Windows.Forms.Button();
			this.btnCancel = new System.Windows.Forms.Button();
			this.SuspendLayout();
			this.lblName.Location = new System.Drawing.Point(8, 12);
			this.lblName.Size = new System.Drawing.Size(56, 16);
			this.txtName.Location = new System.Drawing.Point(72, 8);
			this.txtName.Name = "txtName";
			this.txtName.Size = new System.Drawing.Size(216, 20);
			this.lblValue.Location = new System.Drawing.Point(8, 40);
			this.lblValue.Size = new System.Drawing.Size(56, 16);
			this.txtValue.Location = new System.Drawing.Point(72, 36);
			this.txtValue.Name = "txtValue";
			this.txtValue.Size = new System.Drawing.Size(216, 20);
			this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.btnOK.Location = new System.Drawing.Point(132, 68);
			this.btnOK.Name = "btnOK";
			this.btnOK.Text = "OK";
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.Location = new System.Drawing.Point(213, 68);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Text = "Cancel";
			this.AcceptButton = this.btnOK;
			this.CancelButton = this.btnCancel;
			this.ClientSize = new System.Drawing.Size(296, 100);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.lblName, this.txtName, this.lblValue, this.txtValue, this.btnOK, this.btnCancel});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Add item";
			this.ResumeLayout(false);
		}
	}
}
