Partial Class TelNumCtrl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents errorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtBox1 As System.Windows.Forms.TextBox
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents txtBox3 As System.Windows.Forms.TextBox
    Friend WithEvents txtBox2 As System.Windows.Forms.TextBox
    Private components As System.ComponentModel.IContainer

Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
        If Not components Is Nothing Then
            components.Dispose()
        End If
    End If
    MyBase.Dispose(disposing)
End Sub

#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.errorProvider1 = New System.Windows.Forms.ErrorProvider()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.txtBox3 = New System.Windows.Forms.TextBox()
        Me.txtBox2 = New System.Windows.Forms.TextBox()
        Me.txtBox1 = New System.Windows.Forms.TextBox()
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'errorProvider1
        '
        Me.errorProvider1.DataMember = Nothing
        '
        'groupBox1
        '
        Me.groupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.label2, Me.label1, Me.txtBox3, Me.txtBox2, Me.txtBox1})
        Me.groupBox1.Dock = DockStyle.Fill
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(180, 40)
        Me.groupBox1.TabIndex = 2
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "電話番号(&T)"
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(116, 20)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(8, 12)
        Me.label2.TabIndex = 5
        Me.label2.Text = "-"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(60, 20)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(8, 16)
        Me.label1.TabIndex = 4
        Me.label1.Text = "-"
        '
        'txtBox3
        '
        Me.txtBox3.Location = New System.Drawing.Point(128, 16)
        Me.txtBox3.MaxLength = 4
        Me.txtBox3.Name = "txtBox3"
        Me.txtBox3.Size = New System.Drawing.Size(44, 19)
        Me.txtBox3.TabIndex = 3
        Me.txtBox3.Text = "txtBox3"
        '
        'txtBox2
        '
        Me.txtBox2.Location = New System.Drawing.Point(72, 16)
        Me.txtBox2.MaxLength = 4
        Me.txtBox2.Name = "txtBox2"
        Me.txtBox2.Size = New System.Drawing.Size(40, 19)
        Me.txtBox2.TabIndex = 2
        Me.txtBox2.Text = "txtBox2"
        '
        'txtBox1
        '
        Me.txtBox1.AutoSize = False
        Me.txtBox1.Location = New System.Drawing.Point(8, 16)
        Me.txtBox1.MaxLength = 7
        Me.txtBox1.Name = "txtBox1"
        Me.txtBox1.Size = New System.Drawing.Size(48, 19)
        Me.txtBox1.TabIndex = 1
        Me.txtBox1.Text = "txtBox1"
        '
        'TelNumCtrl
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.groupBox1})
        Me.Name = "TelNumCtrl"
        Me.Size = New System.Drawing.Size(180, 40)
        Me.groupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
