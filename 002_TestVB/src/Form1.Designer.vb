Option Strict On
Imports TelCtrlVB

Partial Public Class Form1
	Inherits System.Windows.Forms.Form
	Friend WithEvents checkBox1 As System.Windows.Forms.CheckBox
	Friend WithEvents txtName As System.Windows.Forms.TextBox
	Friend WithEvents label1 As System.Windows.Forms.Label
	Friend WithEvents txtAddress As System.Windows.Forms.TextBox
	Friend WithEvents statusBar1 As System.Windows.Forms.StatusBar
	Friend WithEvents label2 As System.Windows.Forms.Label
	Friend WithEvents TelNumCtrl1 As TelNumCtrl

	''' <summary>
	''' 必要なデザイナ変数です。
	''' </summary>
	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' 使用されているリソースに後処理を実行します。
	''' </summary>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

#Region "Windows フォーム デザイナで生成されたコード"
	''' <summary>
	''' デザイナ サポートに必要なメソッドです。このメソッドの内容を
	''' コード エディタで変更しないでください。
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
           Me.checkBox1 = New System.Windows.Forms.CheckBox()
           Me.txtName = New System.Windows.Forms.TextBox()
           Me.label2 = New System.Windows.Forms.Label()
           Me.txtAddress = New System.Windows.Forms.TextBox()
           Me.label1 = New System.Windows.Forms.Label()
           Me.statusBar1 = New System.Windows.Forms.StatusBar()
           Me.TelNumCtrl1 = New TelCtrlVB.TelNumCtrl()
           Me.SuspendLayout()
           '
           'checkBox1
           '
           Me.checkBox1.Location = New System.Drawing.Point(184, 20)
           Me.checkBox1.Name = "checkBox1"
           Me.checkBox1.Size = New System.Drawing.Size(116, 16)
           Me.checkBox1.TabIndex = 0
           Me.checkBox1.Text = "緊急番号禁止(&E)"
           '
           'txtName
           '
           Me.txtName.Location = New System.Drawing.Point(50, 79)
           Me.txtName.Name = "txtName"
           Me.txtName.Size = New System.Drawing.Size(208, 19)
           Me.txtName.TabIndex = 5
           Me.txtName.Text = "txtName"
           '
           'label2
           '
           Me.label2.Location = New System.Drawing.Point(-2, 83)
           Me.label2.Name = "label2"
           Me.label2.Size = New System.Drawing.Size(52, 20)
           Me.label2.TabIndex = 4
           Me.label2.Text = "氏名(&N)："
           '
           'txtAddress
           '
           Me.txtAddress.Location = New System.Drawing.Point(50, 51)
           Me.txtAddress.Name = "txtAddress"
           Me.txtAddress.Size = New System.Drawing.Size(208, 19)
           Me.txtAddress.TabIndex = 3
           Me.txtAddress.Text = "txtAddress"
           '
           'label1
           '
           Me.label1.Location = New System.Drawing.Point(-2, 55)
           Me.label1.Name = "label1"
           Me.label1.Size = New System.Drawing.Size(52, 20)
           Me.label1.TabIndex = 2
           Me.label1.Text = "住所(&A)："
           '
           'statusBar1
           '
           Me.statusBar1.Location = New System.Drawing.Point(0, 109)
           Me.statusBar1.Name = "statusBar1"
           Me.statusBar1.Size = New System.Drawing.Size(300, 24)
           Me.statusBar1.TabIndex = 6
           Me.statusBar1.Text = "statusBar1"
           '
           'TelNumCtrl1
           '
           Me.TelNumCtrl1.Name = "TelNumCtrl1"
           Me.TelNumCtrl1.OmitEmergency = False
           Me.TelNumCtrl1.Size = New System.Drawing.Size(180, 44)
           Me.TelNumCtrl1.TabIndex = 1
           '
           'Form1
           '
           Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
           Me.ClientSize = New System.Drawing.Size(300, 133)
           Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TelNumCtrl1, Me.txtName, Me.label2, Me.txtAddress, Me.label1, Me.statusBar1, Me.checkBox1})
           Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
           Me.MaximizeBox = False
           Me.MinimizeBox = False
           Me.Name = "Form1"
           Me.Text = "TestTelNumCtrl"
           Me.ResumeLayout(False)

       End Sub
#End Region

End Class
