<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGPS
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
        Me.btnConnect = New System.Windows.Forms.Button
        Me.btnDisConnect = New System.Windows.Forms.Button
        Me.cboPort = New System.Windows.Forms.ComboBox
        Me.lblPort = New System.Windows.Forms.Label
        Me.lblBand = New System.Windows.Forms.Label
        Me.cboBand = New System.Windows.Forms.ComboBox
        Me.staSerial = New System.Windows.Forms.StatusBar
        Me.txtReceived = New System.Windows.Forms.TextBox
        Me.btnFresh = New System.Windows.Forms.Button
        Me.TxtProperty = New System.Windows.Forms.TextBox
        Me.btnChange = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnOpen = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtData = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.SuspendLayout()
        '
        'btnConnect
        '
        Me.btnConnect.Location = New System.Drawing.Point(3, 47)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(72, 23)
        Me.btnConnect.TabIndex = 0
        Me.btnConnect.Text = "打开"
        '
        'btnDisConnect
        '
        Me.btnDisConnect.Location = New System.Drawing.Point(81, 47)
        Me.btnDisConnect.Name = "btnDisConnect"
        Me.btnDisConnect.Size = New System.Drawing.Size(72, 23)
        Me.btnDisConnect.TabIndex = 1
        Me.btnDisConnect.Text = "关闭"
        '
        'cboPort
        '
        Me.cboPort.Location = New System.Drawing.Point(50, 21)
        Me.cboPort.Name = "cboPort"
        Me.cboPort.Size = New System.Drawing.Size(65, 23)
        Me.cboPort.TabIndex = 2
        '
        'lblPort
        '
        Me.lblPort.Location = New System.Drawing.Point(3, 24)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(41, 20)
        Me.lblPort.Text = "端口:"
        '
        'lblBand
        '
        Me.lblBand.Location = New System.Drawing.Point(121, 24)
        Me.lblBand.Name = "lblBand"
        Me.lblBand.Size = New System.Drawing.Size(55, 20)
        Me.lblBand.Text = "波特率:"
        '
        'cboBand
        '
        Me.cboBand.Items.Add("1200")
        Me.cboBand.Items.Add("9600")
        Me.cboBand.Items.Add("19200")
        Me.cboBand.Items.Add("38400")
        Me.cboBand.Items.Add("57600")
        Me.cboBand.Items.Add("115200")
        Me.cboBand.Location = New System.Drawing.Point(182, 21)
        Me.cboBand.Name = "cboBand"
        Me.cboBand.Size = New System.Drawing.Size(81, 23)
        Me.cboBand.TabIndex = 3
        '
        'staSerial
        '
        Me.staSerial.Location = New System.Drawing.Point(0, 221)
        Me.staSerial.Name = "staSerial"
        Me.staSerial.Size = New System.Drawing.Size(478, 24)
        '
        'txtReceived
        '
        Me.txtReceived.Location = New System.Drawing.Point(3, 76)
        Me.txtReceived.Multiline = True
        Me.txtReceived.Name = "txtReceived"
        Me.txtReceived.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtReceived.Size = New System.Drawing.Size(260, 139)
        Me.txtReceived.TabIndex = 6
        Me.txtReceived.Text = "FF FE 00 00 36 74 00 58 03 E8 03 E8 04 06 FF 20 00 00 00 00 00 02 9A 00 02 9F FF " & _
            "FD"
        '
        'btnFresh
        '
        Me.btnFresh.Location = New System.Drawing.Point(377, 130)
        Me.btnFresh.Name = "btnFresh"
        Me.btnFresh.Size = New System.Drawing.Size(72, 20)
        Me.btnFresh.TabIndex = 7
        Me.btnFresh.Text = "Fresh"
        '
        'TxtProperty
        '
        Me.TxtProperty.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.TxtProperty.Location = New System.Drawing.Point(269, 21)
        Me.TxtProperty.Multiline = True
        Me.TxtProperty.Name = "TxtProperty"
        Me.TxtProperty.ReadOnly = True
        Me.TxtProperty.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtProperty.Size = New System.Drawing.Size(190, 41)
        Me.TxtProperty.TabIndex = 8
        '
        'btnChange
        '
        Me.btnChange.Location = New System.Drawing.Point(286, 162)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(72, 20)
        Me.btnChange.TabIndex = 12
        Me.btnChange.Text = "更改显示"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(377, 162)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(72, 20)
        Me.btnSave.TabIndex = 13
        Me.btnSave.Text = "保存文件"
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(286, 194)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(72, 20)
        Me.btnOpen.TabIndex = 17
        Me.btnOpen.Text = "打开文件"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(377, 194)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 20)
        Me.Button1.TabIndex = 21
        Me.Button1.Text = "显示数据"
        '
        'txtData
        '
        Me.txtData.Location = New System.Drawing.Point(269, 68)
        Me.txtData.Multiline = True
        Me.txtData.Name = "txtData"
        Me.txtData.Size = New System.Drawing.Size(190, 56)
        Me.txtData.TabIndex = 25
        Me.txtData.Text = "FF FE 00 00 36 74 00 58 03 E8 03 E8 04 06 FF 20 00 00 00 00 00 02 9A 00 02 9F FF " & _
            "FD"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(286, 130)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(72, 20)
        Me.Button2.TabIndex = 26
        Me.Button2.Text = "转换"
        '
        'frmGPS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(478, 245)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.txtData)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnChange)
        Me.Controls.Add(Me.TxtProperty)
        Me.Controls.Add(Me.btnFresh)
        Me.Controls.Add(Me.txtReceived)
        Me.Controls.Add(Me.staSerial)
        Me.Controls.Add(Me.cboBand)
        Me.Controls.Add(Me.lblBand)
        Me.Controls.Add(Me.lblPort)
        Me.Controls.Add(Me.cboPort)
        Me.Controls.Add(Me.btnDisConnect)
        Me.Controls.Add(Me.btnConnect)
        Me.Name = "frmGPS"
        Me.Text = "GPS测试"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents btnDisConnect As System.Windows.Forms.Button
    Friend WithEvents cboPort As System.Windows.Forms.ComboBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents lblBand As System.Windows.Forms.Label
    Friend WithEvents cboBand As System.Windows.Forms.ComboBox
    Friend WithEvents staSerial As System.Windows.Forms.StatusBar
    Friend WithEvents txtReceived As System.Windows.Forms.TextBox
    Friend WithEvents btnFresh As System.Windows.Forms.Button
    Friend WithEvents TxtProperty As System.Windows.Forms.TextBox
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtData As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
