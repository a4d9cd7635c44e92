' Hosts a telephone-number control whose OmitEmergency setting follows checkBox1, and shows the
' control's TelNumber in the status bar once it validates.
Option Strict On

''' <summary>Form1 の概要の説明です</summary>
Public Class Form1
	Inherits System.Windows.Forms.Form

	Public Sub New()
		'
		' Windows フォーム デザイナ サポートに必要です
		'
		InitializeComponent()
	End Sub

	''' <summary>
	''' アプリケーションのメイン エントリ ポイントです。
	''' </summary>
	<System.STAThread()> _
	Public Shared Sub Main()
		System.Windows.Forms.Application.Run(New Form1())
	End Sub

	Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Sets the flag at load too, since CheckedChanged fires only on later changes and would
		' miss the checkbox's starting state.
		TelNumCtrl1.OmitEmergency = checkBox1.Checked
		Me.txtAddress.Text = ""
		Me.txtName.Text = ""
		Me.statusBar1.Text = ""
	End Sub

	Private Sub checkBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBox1.CheckedChanged
		TelNumCtrl1.OmitEmergency = checkBox1.Checked
	End Sub

	Private Sub TelNumCtrl1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TelNumCtrl1.Validated
		Me.statusBar1.Text = "電話番号=" & TelNumCtrl1.TelNumber
	End Sub

End Class
