Imports System.Collections.Generic
Imports System.Reflection
Imports TelCtrlVB
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives TestVB's Form1 as a user would: focus a box, type, move focus on.
' Each MessageBox that opens is read and closed by a timer, so no test hangs.
Public NotInheritable Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new FormTests for each test, so every test starts with a fresh form, an empty
    ''' message list and its own timer.
    ''' </summary>
    Private ReadOnly form As New TestVB.Form1()
    ''' <summary>
    ''' Tick runs on the message loop, including the modal loop a MessageBox runs while a test waits
    ''' inside Leave, so a box gets read and closed instead of blocking.
    ''' </summary>
    Private ReadOnly closer As New Timer()
    ''' <summary>
    ''' Texts are appended in the order the boxes close, and the tests compare the whole list, so
    ''' both the count and the order of messages matter.
    ''' </summary>
    Private ReadOnly messages As New List(Of String)
    Private ReadOnly ctrl As TelNumCtrl

    Public Sub New()
        form.Show()
        ctrl = CType(form.Controls("TelNumCtrl1"), TelNumCtrl)
        closer.Interval = 50
        AddHandler closer.Tick, AddressOf CloseMessageBox
        closer.Start()
    End Sub

    Private Sub CloseMessageBox(ByVal sender As Object, ByVal e As EventArgs)
        For Each open As Form In Application.OpenForms
            If open.GetType().Name = "MessageBoxForm" Then
                ' Mono's message box keeps its text in this field.
                messages.Add(CStr(open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(open)))
                open.Close()
                ' Closing a box changes Application.OpenForms, so the loop stops there, and any
                ' further box is handled on a later tick.
                Exit For
            End If
        Next
    End Sub

    ' Mono validates the boxes again on Close, so the timer outlives the form.
    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        closer.Dispose()
    End Sub

    Private Function Box(ByVal n As Integer) As TextBox
        ' Searches nested children too; for example, n = 2 looks for "txtBox2", and indexing (0)
        ' throws if no such box exists.
        Return CType(ctrl.Controls.Find("txtBox" & n, True)(0), TextBox)
    End Function

    Private Function ErrorOf(ByVal n As Integer) As String
        ' The error provider is a non-public property of TelNumCtrl, so it is read by reflection;
        ' GetError returns an empty string for a box with no error set.
        Dim provider = CType(GetType(TelNumCtrl).GetProperty("errorProvider1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ctrl, Nothing), ErrorProvider)
        Return provider.GetError(Box(n))
    End Function

    ' Types text into box n and moves focus to the next box, or out of the control after box 3;
    ' returns whether focus left box n.
    Private Function Leave(ByVal n As Integer, ByVal text As String) As Boolean
        Box(n).Focus()
        Box(n).Text = text
        ' For example, n = 2 moves focus to Box(3), while n = 3 moves it to txtAddress outside the
        ' control.
        Dim nextControl As Control = If(n < 3, Box(n + 1), form.Controls("txtAddress"))
        nextControl.Focus()
        ' Validation runs as focus changes, and DoEvents pumps the pending messages; if validation
        ' cancels, focus stays in box n and Focused is False.
        Application.DoEvents()
        Return nextControl.Focused
    End Function

    Private ReadOnly Property Status() As String
        Get
            Return form.Controls("statusBar1").Text
        End Get
    End Property

    <Fact>
    Public Sub EnteredNumberIsJoinedIntoStatusBar()
        Assert.Equal("", form.Controls("txtAddress").Text & form.Controls("txtName").Text & Status)
        Assert.Equal("", Box(1).Text & Box(2).Text & Box(3).Text)
        Assert.Null(ctrl.TelNumber)
        ' AndAlso stops at the first refused box, so later boxes are left untyped.
        Assert.True(Leave(1, "03") AndAlso Leave(2, "1234") AndAlso Leave(3, "5678"))
        ' The status shows the three boxes joined: "03", "1234" and "5678".
        Assert.Equal("電話番号=0312345678", Status)
        Assert.Empty(messages)
    End Sub

    <Theory>
    <InlineData(1, "", "正しい番号を入力してください。", "市外局番が間違っています。")>
    <InlineData(1, "12", "", "市外局番が間違っています。")>
    <InlineData(1, "81", "", Nothing)>
    <InlineData(2, "", "局番は1～4桁です。", Nothing)>
    <InlineData(3, "567", "番号は4桁です。", Nothing)>
    <InlineData(2, "１２３４", "0-9の数字を入力してください。", Nothing)>
    Public Sub EachBoxKeepsItsRule(ByVal n As Integer, ByVal text As String, ByVal errorText As String, ByVal message As String)
        If n > 1 Then Assert.True(Leave(1, "03"))
        If n > 2 Then Assert.True(Leave(2, "1234"))
        ' For example, (1, "12", "", message) counts as refused, so focus must stay in box 1,
        ' while (1, "81", "", Nothing) must let focus move on.
        Dim refused As Boolean = errorText <> "" OrElse message IsNot Nothing
        Assert.Equal(Not refused, Leave(n, text))
        Assert.Equal(errorText, ErrorOf(n))
        Assert.Equal(If(message Is Nothing, New String() {}, New String() {message}), messages)
        Assert.Null(ctrl.TelNumber)
    End Sub

    <Fact>
    Public Sub NonDigitIsSelectedUntilMended()
        Assert.False(Leave(1, "0a3"))
        Assert.Equal("0-9の数字を入力してください。", ErrorOf(1))
        ' The selection covers just the "a" at index 1 of "0a3".
        Assert.Equal(1, Box(1).SelectionStart)
        Assert.Equal(1, Box(1).SelectionLength)
        Assert.True(Leave(1, "03"))
        Assert.Equal("", ErrorOf(1))
    End Sub

    <Fact>
    Public Sub MoreThanTwelveDigitsOnlyWarns()
        ' The box lengths 7 + 4 + 4 give 15 digits, which draws one warning, yet each box is still
        ' left normally.
        Assert.True(Leave(1, "0123456") AndAlso Leave(2, "1234") AndAlso Leave(3, "5678"))
        Assert.Equal(New String() {"電話番号が12桁を超えています。"}, messages)
        Assert.Equal("電話番号=012345612345678", Status)
    End Sub

    <Fact>
    Public Sub EmergencyNumberIsRefusedWhileBoxIsChecked()
        CType(form.Controls("checkBox1"), CheckBox).Checked = True
        Assert.True(Leave(1, "03") AndAlso Leave(2, "1234"))
        ' Each refusal opens one message box, which is why two identical messages are expected.
        Assert.False(Leave(3, "0110"))
        Assert.False(Leave(3, "0119"))
        Assert.Equal(New String() {"緊急電話番号は入力できません。", "緊急電話番号は入力できません。"}, messages)
        CType(form.Controls("checkBox1"), CheckBox).Checked = False
        ' With the box unchecked, the same "0119" that was refused before is now accepted.
        Assert.True(Leave(3, "0119"))
        Assert.Equal("電話番号=0312340119", Status)
    End Sub
End Class
