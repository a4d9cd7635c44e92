/*
 * A user control that reads a phone number split across three text boxes and checks each box as
 * focus leaves it. ValidateNumber throws a length or non-digit exception, which the Validating
 * handler turns into an ErrorProvider mark or a message box, cancelling the focus change. The
 * handler then applies per-box rules. When the whole control validates, the three texts are joined
 * into the value that TelNumber returns.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace TelCtrlCS
{
	// 電話番号制御用の例外クラス
	public class TelCtrlException : ApplicationException
	{
		public TelCtrlException(){}
		public TelCtrlException(string Msg):base(Msg){}
	}

	// 数字以外が入力されたときの例外
	public class TelNotNumException : TelCtrlException
	{
		public TelNotNumException(string Msg):base(Msg){}
	}
	// 数値の桁数が間違っている時の例外
	public class TelNumLenException : TelCtrlException
	{
		public TelNumLenException(){}
	}

	// 電話番号制御用ユーザーコントロール
	public class TelNumCtrl : System.Windows.Forms.UserControl
	{
		// 3 つの数値を受け、電話番号として結合する
		private string TelNo = new string('0', 10);
		// 緊急電話番号を拒否するかどうか
		private bool bOmitEmergency = false;
		// テキストボックスを囲む枠
		private System.Windows.Forms.GroupBox groupBox1;
		// 局番を入力する 2 つ目のテキストボックス
		private System.Windows.Forms.TextBox txtBox2;
		// 番号を入力する 3 つ目のテキストボックス
		private System.Windows.Forms.TextBox txtBox3;
		// 2 個のラベル
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		// 市外局番から番号を入力するテキストボックス
		private System.Windows.Forms.TextBox txtBox1;
		// エラー表示用プロバイダ
		private System.Windows.Forms.ErrorProvider errorProvider1;
		/// <summary> 
		/// 必要なデザイナ変数です。
		/// </summary>
		private System.ComponentModel.Container components = null;

		public TelNumCtrl()
		{
			// この呼び出しは Windows.Forms フォーム デザイナで必要です。
			InitializeComponent();
		}

		/// <summary> 
		/// 使用されているリソースに後処理を行います。
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region コンポーネント デザイナで生成されたコード 
		/// <summary> 
		/// デザイナ サポートに必要なメソッドです。このメソッドの内容を
		/// コード エディタで修正しないでください。
		/// </summary>
		private void InitializeComponent()
		{
			this.groupBox1 = new System.Windows.Forms.GroupBox();
			this.label2 = new System.Windows.Forms.Label();
			this.label1 = new System.Windows.Forms.Label();
			this.txtBox3 = new System.Windows.Forms.TextBox();
			this.txtBox2 = new System.Windows.Forms.TextBox();
			this.txtBox1 = new System.Windows.Forms.TextBox();
			this.errorProvider1 = new System.Windows.Forms.ErrorProvider();
			this.groupBox1.SuspendLayout();
			this.SuspendLayout();
			// 
			// groupBox1
			// 
			this.groupBox1.Controls.AddRange(new System.Windows.Forms.Control[] {
																					this.label2,
																					this.label1,
																					this.txtBox3,
																					this.txtBox2,
																					this.txtBox1});
			this.groupBox1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.groupBox1.Name = "groupBox1";
			this.groupBox1.Size = new System.Drawing.Size(180, 44);
			this.groupBox1.TabIndex = 1;
			this.groupBox1.TabStop = false;
			this.groupBox1.Text = "電話番号(&T)";
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(116, 20);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(8, 12);
			this.label2.TabIndex = 5;
			this.label2.Text = "-";
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(60, 20);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(8, 16);
			this.label1.TabIndex = 4;
			this.label1.Text = "-";
			// 
			// txtBox3
			// 
			this.txtBox3.Location = new System.Drawing.Point(128, 16);
			this.txtBox3.MaxLength = 4;
			this.txtBox3.Name = "txtBox3";
			this.txtBox3.Size = new System.Drawing.Size(44, 19);
			this.txtBox3.TabIndex = 3;
			this.txtBox3.Text = "txtBox3";
			this.txtBox3.Validating += new System.ComponentModel.CancelEventHandler(this.txtBox_Validating);
			this.txtBox3.Validated += new System.EventHandler(this.txtBox_Validated);
			// 
			// txtBox2
			// 
			this.txtBox2.Location = new System.Drawing.Point(72, 16);
			this.txtBox2.MaxLength = 4;
			this.txtBox2.Name = "txtBox2";
			this.txtBox2.Size = new System.Drawing.Size(40, 19);
			this.txtBox2.TabIndex = 2;
			this.txtBox2.Text = "txtBox2";
			this.txtBox2.Validating += new System.ComponentModel.CancelEventHandler(this.txtBox_Validating);
			this.txtBox2.Validated += new System.EventHandler(this.txtBox_Validated);
			// 
			// txtBox1
			// 
			this.txtBox1.AutoSize = false;
			this.txtBox1.Location = new System.Drawing.Point(8, 16);
			this.txtBox1.MaxLength = 7;
			this.txtBox1.Name = "txtBox1";
			this.txtBox1.Size = new System.Drawing.Size(48, 19);
			this.txtBox1.TabIndex = 1;
			this.txtBox1.Text = "txtBox1";
			this.txtBox1.Validating += new System.ComponentModel.CancelEventHandler(this.txtBox_Validating);
			this.txtBox1.Validated += new System.EventHandler(this.txtBox_Validated);
			// 
			// errorProvider1
			// 
			this.errorProvider1.DataMember = null;
			// 
			// TelNumCtrl
			// 
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.groupBox1});
			this.ImeMode = System.Windows.Forms.ImeMode.Off;
			this.Name = "TelNumCtrl";
			this.Size = new System.Drawing.Size(180, 44);
			this.Load += new System.EventHandler(this.TelNumCtrl_Load);
			this.Validated += new System.EventHandler(this.TelNumCtrl_Validated);
			this.groupBox1.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion


		// 参照型のプロパティで値の変化がなくても無条件に
		// OnValidated と OnTextChanged が呼び出されたので、
		// 自前バリデートメソッドを定義してそれを使うように
		// した。ちょっと面倒くさい。
		private void ValidateNumber(string text)
		{
			// 空または 7 桁を超える場合は桁数エラー
			if(text.Length == 0 || text.Length > 7)
				throw new TelNumLenException();

			// Only the first non-digit is reported; the message carries the rest of the text from
			// there, e.g. "03a5" gives "Bad char:a5".
			for(int i = 0; i < text.Length; i++)
			{
				if(text[i] < '0' || text[i] > '9')
				{
					string Msg = "Bad char:" + text.Substring(i);
					throw new TelNotNumException(Msg);
				}
			}
		}

		// Validating を使えば Cancel = True で他のコントロールからの
		// フォーカス自体を拒否することが出来る。
		private void txtBox_Validating(object sender, System.ComponentModel.CancelEventArgs e)
		{
			TextBox targ = (TextBox)sender;
			string s = targ.Text;

			// The rule checks below still run after a caught exception, so a later SetError for
			// the same box replaces the earlier message.
			try
			{
				ValidateNumber(s);
			}
			catch (TelNotNumException ex)
			{
				// 数字以外が入力された場合は
				// その位置を選択状態にして確定させない。
				// ちょっと無理矢理だけど...
				string ch = ex.Message.Substring("Bad char:".Length, 1);
				// Every character before the reported one is a digit, so IndexOf finds it at its
				// own position, e.g. index 2 for "03a5".
				targ.Select(s.IndexOf(ch), 1);
				errorProvider1.SetError(targ, "0-9の数字を入力してください。");
				e.Cancel = true;
			}
			catch (TelNumLenException)
			{
				// 必要な桁数が入力されていない場合
				errorProvider1.SetError(targ, "正しい番号を入力してください。");
				e.Cancel = true;
			}
			catch (TelCtrlException)
			{
			}

			// 3 つのコントロールそれぞれの桁数チェック
			// 最初のコントロール(市外局番)は0から始まるか 81(内線からの発信) から始まる
			if(sender.Equals(txtBox1))
			{
				// Empty text fails both prefixes, so an empty box here gets a message box as well
				// as the length error.
				if(!(s.StartsWith("0") || s.StartsWith("81")))
				{
					MessageBox.Show(this, "市外局番が間違っています。");
					e.Cancel = true;
				}
			}
			// 2 つ目のコントロール(局番) は 1 から 4 桁
			if(sender.Equals(txtBox2))
			{
				if(!(1 <= s.Length && s.Length <= 4))
				{
					errorProvider1.SetError(targ, "局番は1～4桁です。");
					e.Cancel = true;
				}
			}
			if(sender.Equals(txtBox3))
			{
				if(bOmitEmergency)
				{
					// Only the ending is tested, e.g. "0110" is refused while OmitEmergency is
					// true.
					if(s.EndsWith("110") || s.EndsWith("119")) 
					{
						MessageBox.Show(this, "緊急電話番号は入力できません。");
						e.Cancel = true;
					}
				}
				// 3 つ目(番号) は 4 桁
				if(s.Length != 4)
				{
					errorProvider1.SetError(targ, "番号は4桁です。");
					e.Cancel = true;
				}
			}

			// 3つのコントロールの文字数チェック
			if(txtBox1.Text.Length + txtBox2.Text.Length + txtBox3.Text.Length > 12)
				MessageBox.Show(this, "電話番号が12桁を超えています。");

		}
		private void txtBox_Validated(object sender, System.EventArgs e)
		{
			TextBox targ = (TextBox)sender;
			// 異常がなくなれば ErrorProvider を消す。
			errorProvider1.SetError(targ, "");
		}
        
		// フォーカスが変わったときに TelNo を再構築する
		private void TelNumCtrl_Validated(object sender, System.EventArgs e)
		{
			// Joined with no separators, e.g. "03", "1234" and "5678" give "0312345678".
			this.TelNo = txtBox1.Text + txtBox2.Text + txtBox3.Text;
		}

		// 読込み時にデザイナで設定されたテキストを空にする
		private void TelNumCtrl_Load(object sender, System.EventArgs e)
		{
			// Clears the designer's placeholder texts so the boxes start empty.
			txtBox1.Text = txtBox2.Text = txtBox3.Text = "";		
		}

		// 電話番号プロパティ
		public string TelNumber
		{
			// Until the control's first Validated event this returns the initial ten '0'
			// characters.
			get { return this.TelNo;}
		}
		// 緊急電話番号を拒否するかどうかのプロパティ
		public bool OmitEmergency
		{
			get { return this.bOmitEmergency;}
			set { this.bOmitEmergency = value;}
		}

	}
}
