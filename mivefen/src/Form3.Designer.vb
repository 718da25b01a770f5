<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFontSize = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFormTop = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFormLeft = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.txtFormMapProgram = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtRunFormWidth = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRunFormHeight = New System.Windows.Forms.TextBox()
        Me.rdSingleLine = New System.Windows.Forms.RadioButton()
        Me.rdMultiLine = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(293, 194)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(153, 18)
        Me.Label10.Text = "（边距范围：1-500）"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(293, 149)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(153, 18)
        Me.Label9.Text = "（边距范围：1-500）"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(293, 106)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(142, 20)
        Me.Label8.Text = "（字号范围：2-80）"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(123, 106)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 20)
        Me.Label6.Text = "字号："
        '
        'txtFontSize
        '
        Me.txtFontSize.Location = New System.Drawing.Point(172, 103)
        Me.txtFontSize.Name = "txtFontSize"
        Me.txtFontSize.Size = New System.Drawing.Size(100, 23)
        Me.txtFontSize.TabIndex = 42
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(172, 59)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(301, 19)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(254, 359)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 41
        Me.Button2.Text = "退出"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(41, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 19)
        Me.Label4.Text = "当前选择的显示数据："
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(63, 149)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(101, 18)
        Me.Label3.Text = "距左顶点上边距："
        '
        'txtFormTop
        '
        Me.txtFormTop.Location = New System.Drawing.Point(172, 144)
        Me.txtFormTop.Name = "txtFormTop"
        Me.txtFormTop.Size = New System.Drawing.Size(100, 23)
        Me.txtFormTop.TabIndex = 40
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(63, 194)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 18)
        Me.Label2.Text = "距左顶点左边距："
        '
        'txtFormLeft
        '
        Me.txtFormLeft.Location = New System.Drawing.Point(172, 189)
        Me.txtFormLeft.Name = "txtFormLeft"
        Me.txtFormLeft.Size = New System.Drawing.Size(100, 23)
        Me.txtFormLeft.TabIndex = 39
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(122, 359)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 37
        Me.Button1.Text = "保存"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(63, 306)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(101, 23)
        Me.Button3.TabIndex = 47
        Me.Button3.Text = "查找地图程序"
        '
        'txtFormMapProgram
        '
        Me.txtFormMapProgram.Location = New System.Drawing.Point(172, 306)
        Me.txtFormMapProgram.Name = "txtFormMapProgram"
        Me.txtFormMapProgram.Size = New System.Drawing.Size(263, 23)
        Me.txtFormMapProgram.TabIndex = 48
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(135, 234)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 18)
        Me.Label1.Text = "宽"
        '
        'txtRunFormWidth
        '
        Me.txtRunFormWidth.Location = New System.Drawing.Point(172, 229)
        Me.txtRunFormWidth.Name = "txtRunFormWidth"
        Me.txtRunFormWidth.Size = New System.Drawing.Size(57, 23)
        Me.txtRunFormWidth.TabIndex = 58
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(256, 234)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 18)
        Me.Label7.Text = "高"
        '
        'txtRunFormHeight
        '
        Me.txtRunFormHeight.Location = New System.Drawing.Point(293, 229)
        Me.txtRunFormHeight.Name = "txtRunFormHeight"
        Me.txtRunFormHeight.Size = New System.Drawing.Size(57, 23)
        Me.txtRunFormHeight.TabIndex = 61
        '
        'rdSingleLine
        '
        Me.rdSingleLine.Location = New System.Drawing.Point(135, 271)
        Me.rdSingleLine.Name = "rdSingleLine"
        Me.rdSingleLine.Size = New System.Drawing.Size(100, 20)
        Me.rdSingleLine.TabIndex = 72
        Me.rdSingleLine.Text = "单行显示"
        '
        'rdMultiLine
        '
        Me.rdMultiLine.Location = New System.Drawing.Point(256, 271)
        Me.rdMultiLine.Name = "rdMultiLine"
        Me.rdMultiLine.Size = New System.Drawing.Size(100, 20)
        Me.rdMultiLine.TabIndex = 73
        Me.rdMultiLine.Text = "多行显示"
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.rdMultiLine)
        Me.Controls.Add(Me.rdSingleLine)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtRunFormHeight)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtRunFormWidth)
        Me.Controls.Add(Me.txtFormMapProgram)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtFontSize)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtFormTop)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFormLeft)
        Me.Controls.Add(Me.Button1)
        Me.Name = "Form3"
        Me.Text = "Form3"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFontSize As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFormTop As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFormLeft As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents txtFormMapProgram As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtRunFormWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtRunFormHeight As System.Windows.Forms.TextBox
    Friend WithEvents rdSingleLine As System.Windows.Forms.RadioButton
    Friend WithEvents rdMultiLine As System.Windows.Forms.RadioButton
End Class
