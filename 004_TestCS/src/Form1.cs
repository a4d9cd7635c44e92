/*
 * Builds a window with a telephone-number control, address and name boxes and a status bar, and
 * copies the validated phone number into the status bar.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace TestCS
{
	public class Form1 : System.Windows.Forms.Form
	{
		private TelCtrlCS.TelNumCtrl telNumCtrl1;
		private System.Windows.Forms.StatusBar statusBar1;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.TextBox txtAddress;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.TextBox txtName;
		private System.ComponentModel.Container components;

		public Form1()
		{
			components = null;
			InitializeComponent();
		}

		protected override void Dispose(bool disposing) {
			// components is set to null in the constructor and never assigned afterward, so only
			// the base disposal runs.
			if (disposing && components != null) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void InitializeComponent() {
			this.telNumCtrl1 = new TelCtrlCS.TelNumCtrl();
			this.statusBar1 = new StatusBar();
			this.label1 = new Label();
			this.txtAddress = new TextBox();
			this.label2 = new Label();
			this.txtName = new TextBox();
			this.SuspendLayout();
			// 
			// telNumCtrl1
			// 
			this.telNumCtrl1.ImeMode = System.Windows.Forms.ImeMode.Off;
			this.telNumCtrl1.Location = new System.Drawing.Point(0, 4);
			this.telNumCtrl1.Name = "telNumCtrl1";
			this.telNumCtrl1.Size = new System.Drawing.Size(180, 48);
			this.telNumCtrl1.TabIndex = 0;
			this.telNumCtrl1.Load += new System.EventHandler(this.telNumCtrl1_Load);
			this.telNumCtrl1.Validated += new System.EventHandler(telNumCtrl1_Validated);
			// 
			// statusBar1
			// 
			this.statusBar1.Location = new System.Drawing.Point(0, 117);
			this.statusBar1.Name = "statusBar1";
			this.statusBar1.Size = new System.Drawing.Size(276, 24);
			this.statusBar1.TabIndex = 1;
			this.statusBar1.Text = "statusBar1";
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(4, 64);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(52, 20);
			this.label1.TabIndex = 2;
			this.label1.Text = "住所(&A)：";
			// 
			// txtAddress
			// 
			this.txtAddress.Location = new System.Drawing.Point(56, 60);
			this.txtAddress.Name = "txtAddress";
			this.txtAddress.Size = new System.Drawing.Size(208, 19);
			this.txtAddress.TabIndex = 3;
			this.txtAddress.Text = "txtAddress";
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(4, 92);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(52, 20);
			this.label2.TabIndex = 4;
			this.label2.Text = "氏名(&N)：";
			// 
			// txtName
			// 
			this.txtName.Location = new System.Drawing.Point(56, 88);
			this.txtName.Name = "txtName";
			this.txtName.Size = new System.Drawing.Size(208, 19);
			this.txtName.TabIndex = 5;
			this.txtName.Text = "txtName";
			// 
			// Form1
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
			this.ClientSize = new System.Drawing.Size(276, 141);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.txtName,
																		  this.label2,
																		  this.txtAddress,
																		  this.label1,
																		  this.statusBar1,
																		  this.telNumCtrl1});
			this.Name = "Form1";
			this.Text = "TestCS";
			this.ResumeLayout(false);

		}

		static void Main() 
		{
			Application.Run(new Form1());
		}

		private void telNumCtrl1_Validated(object sender, System.EventArgs e) {
			try {
				// If reading TelNumber throws TelEmergException, a message box is shown and the
				// status bar keeps its previous text.
				statusBar1.Text = this.telNumCtrl1.TelNumber;
			}
			catch( TelCtrlCS.TelEmergException) {
				MessageBox.Show(this, "緊急電話番号は入力できません。");
			}
		}

		private void telNumCtrl1_Load(object sender, System.EventArgs e)
		{
		}

	}
}
