' Takes a phone number split over three text boxes, checks each box as focus leaves it, and
' exposes the joined digits. Each box's Validating handler first runs a shared digit-and-length
' check, then a rule for that box alone, and cancels the focus change when a rule fails. The
' Validated handler clears that box's error mark. When the whole control validates, the three
' texts are joined and stored for TelNumber to return.
Imports System.ComponentModel

Public Class TelNumCtrl

Private TelNo As String
Private bOmitEmergency As Boolean

Public Sub New()
    InitializeComponent()
End Sub

    ''' <summary>
    ''' Accepts 1 to 7 characters, each from '0' to '9'. For example, "12a" throws
    ''' TelNotNumException with the message "Bad char:a", and an empty string throws
    ''' TelNumLenException.
    ''' </summary>
    Private Sub ValidateNumber(ByVal text As String)
        Dim length As Integer = text.Length

        'dS0łȂ
        If length = 0 Or length > 7 Then
            Throw New TelNumLenException
        End If

        Dim i As Integer
        For i = 0 To length - 1
            '0~9̐łȂ
            If text.Chars(i) < "0"c Or text.Chars(i) > "9"c Then
                Dim msg As String = "Bad char:" + text.Substring(i, 1)
                Throw New TelNotNumException(msg)
            End If
        Next
    End Sub
 
    Private Sub txtBox_Validating(ByVal sender As Object, ByVal e As _
            System.ComponentModel.CancelEventArgs) Handles txtBox1.Validating, _
            txtBox2.Validating, txtBox3.Validating

        Dim tBox As TextBox
        Dim text As String

        'TextBoxɃAJXgŃfB
        tBox = CType(sender, TextBox)
        text = tBox.Text
        '̓`F
        Try
            ValidateNumber(text)
        Catch tnne As TelNotNumException
            '0~9̐łȂꍇ
            Dim bad_char As String
            ' The bad character is the last character of the message built in ValidateNumber.
            ' IndexOf then selects the first place it occurs in the box.
            bad_char = tnne.Message.Substring(tnne.Message.Length - 1, 1)
            tBox.Select(text.IndexOf(bad_char), 1)
            errorProvider1.SetError(tBox, "0-9の数字を入力してください。")
            'tHCXNɗvȂ悤
            e.Cancel = True
        Catch tnle As TelNumLenException
            '0ȂꍇD
            errorProvider1.SetError(tBox, "正しい番号を入力してください。")
            'tHCXNɗvȂ悤
            e.Cancel = True
        Catch tce As TelCtrlException
        End Try

        ' These checks run even after the shared check fails, so one box can get both an error
        ' mark and a message box.
        If sender.Equals(txtBox1) Then
            ' The area code must start with "0" or "81". For example, "3" is refused.
            If Not text.StartsWith("0") And Not text.StartsWith("81") Then
                MessageBox.Show("市外局番が間違っています。")
                e.Cancel = True
            End If
        End If

        ' The exchange box allows 1 to 4 characters, which is tighter than the shared limit of 7.
        If sender.Equals(txtBox2) Then
            '充dS14Ȃꍇ
            If text.Length < 1 Or text.Length > 4 Then
                errorProvider1.SetError(tBox, "局番は1～4桁です。")
                e.Cancel = True
            End If
        End If

        If sender.Equals(txtBox3) Then
            'txtBox3̓͒`FD
            If text.EndsWith("110") Or text.EndsWith("119") Then
                ' This applies only when OmitEmergency is set. For example, "0110" is refused but
                ' "1100" passes.
                If bOmitEmergency Then
                    MessageBox.Show("緊急電話番号は入力できません。")
                    'tHCXNɗvȂ悤
                    e.Cancel = True
                End If
            End If

            '̓`F
            If text.Length <> 4 Then
                errorProvider1.SetError(tBox, "番号は4桁です。")
                'tHCXNɗvȂ悤
                e.Cancel = True
            End If
        End If

        ' A total above 12 only warns and leaves e.Cancel unchanged. For example, lengths 4+4+5=13
        ' show the message, but focus still moves.
        If txtBox1.Text.Length + txtBox2.Text.Length + txtBox3.Text.Length > 12 Then
            MessageBox.Show("電話番号が12桁を超えています。")
        End If

    End Sub

    Private Sub txtBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBox1.Validated, txtBox2.Validated, txtBox3.Validated
        Dim tBox As TextBox
        tBox = CType(sender, TextBox)
        errorProvider1.SetError(tBox, Nothing)
    End Sub

    '̓t@hTelNumŁCTelNumʂɏdbԍ
    Private Sub TelNumCtrl_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated
        ' TelNo stays Nothing until the control first validates, so TelNumber returns Nothing
        ' before then.
        TelNo = txtBox1.Text + txtBox2.Text + txtBox3.Text
    End Sub

    Private Sub TelNumCtrl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtBox1.Text = ""
        txtBox2.Text = ""
        txtBox3.Text = ""
    End Sub

    '̓t@hTelNumŁCTelNumʂɏdbԍ
    Public ReadOnly Property TelNumber() As String
        Get
            Return TelNo
        End Get
    End Property
    Public Property OmitEmergency() As Boolean
        Get
            Return bOmitEmergency
        End Get
        Set(ByVal Value As Boolean)
            bOmitEmergency = Value
        End Set
    End Property

End Class

''' <summary>
''' Shared base of both validation exceptions.
''' </summary>
Public Class TelCtrlException : Inherits ApplicationException
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Msg As String)
        MyBase.New(Msg)
    End Sub
End Class

'Ǒ͏|O
Public Class TelNotNumException : Inherits TelCtrlException
    Public Sub New(ByVal Msg As String)
        MyBase.New(Msg)
    End Sub
End Class

'Ԉ͏|O
Public Class TelNumLenException : Inherits TelCtrlException
    Public Sub New()
        MyBase.New()
    End Sub
End Class
