<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.TimerCheckUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPortPanel = New System.Windows.Forms.Panel()
        Me.ButtonTriggerSystem = New System.Windows.Forms.Button()
        Me.LabelSerialPortBuffer = New System.Windows.Forms.Label()
        Me.LabelSerialPortData = New System.Windows.Forms.Label()
        Me.ButtonTriggerSerialPort = New System.Windows.Forms.Button()
        Me.ComboBoxSerialCheckBit = New System.Windows.Forms.ComboBox()
        Me.ComboBoxSerialStopBit = New System.Windows.Forms.ComboBox()
        Me.ComboBoxSerialBits = New System.Windows.Forms.ComboBox()
        Me.LabelStatic4 = New System.Windows.Forms.Label()
        Me.LabelStatic3 = New System.Windows.Forms.Label()
        Me.LabelStatic2 = New System.Windows.Forms.Label()
        Me.ComboBoxSerialRate = New System.Windows.Forms.ComboBox()
        Me.LabelStatic1 = New System.Windows.Forms.Label()
        Me.ButtonSerialPortRefresh = New System.Windows.Forms.Button()
        Me.ComboBoxSerialPort = New System.Windows.Forms.ComboBox()
        Me.SerialPort = New System.IO.Ports.SerialPort(Me.components)
        Me.TimerStatus = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonSetting = New System.Windows.Forms.Button()
        Me.ButtonHelp = New System.Windows.Forms.Button()
        Me.TableLayoutPanelMain = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PanelBR = New System.Windows.Forms.Panel()
        Me.TextBoxColorMiddle = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TimerPicRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonClear = New System.Windows.Forms.Button()
        Me.LabelSerialPortLight = New System.Windows.Forms.Label()
        Me.SerialPortPanel.SuspendLayout()
        Me.TableLayoutPanelMain.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBR.SuspendLayout()
        Me.SuspendLayout()
        '
        'TimerCheckUpdate
        '
        Me.TimerCheckUpdate.Enabled = True
        Me.TimerCheckUpdate.Interval = 3000
        '
        'SerialPortPanel
        '
        Me.SerialPortPanel.BackColor = System.Drawing.Color.Transparent
        Me.SerialPortPanel.Controls.Add(Me.LabelSerialPortLight)
        Me.SerialPortPanel.Controls.Add(Me.ButtonTriggerSystem)
        Me.SerialPortPanel.Controls.Add(Me.LabelSerialPortBuffer)
        Me.SerialPortPanel.Controls.Add(Me.LabelSerialPortData)
        Me.SerialPortPanel.Controls.Add(Me.ButtonTriggerSerialPort)
        Me.SerialPortPanel.Controls.Add(Me.ComboBoxSerialCheckBit)
        Me.SerialPortPanel.Controls.Add(Me.ComboBoxSerialStopBit)
        Me.SerialPortPanel.Controls.Add(Me.ComboBoxSerialBits)
        Me.SerialPortPanel.Controls.Add(Me.LabelStatic4)
        Me.SerialPortPanel.Controls.Add(Me.LabelStatic3)
        Me.SerialPortPanel.Controls.Add(Me.LabelStatic2)
        Me.SerialPortPanel.Controls.Add(Me.ComboBoxSerialRate)
        Me.SerialPortPanel.Controls.Add(Me.LabelStatic1)
        Me.SerialPortPanel.Controls.Add(Me.ButtonSerialPortRefresh)
        Me.SerialPortPanel.Controls.Add(Me.ComboBoxSerialPort)
        Me.SerialPortPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SerialPortPanel.Location = New System.Drawing.Point(0, 0)
        Me.SerialPortPanel.Name = "SerialPortPanel"
        Me.SerialPortPanel.Size = New System.Drawing.Size(765, 33)
        Me.SerialPortPanel.TabIndex = 2
        '
        'ButtonTriggerSystem
        '
        Me.ButtonTriggerSystem.Enabled = False
        Me.ButtonTriggerSystem.Location = New System.Drawing.Point(663, 5)
        Me.ButtonTriggerSystem.Name = "ButtonTriggerSystem"
        Me.ButtonTriggerSystem.Size = New System.Drawing.Size(46, 22)
        Me.ButtonTriggerSystem.TabIndex = 14
        Me.ButtonTriggerSystem.Text = "开始"
        Me.ButtonTriggerSystem.UseVisualStyleBackColor = True
        '
        'LabelSerialPortBuffer
        '
        Me.LabelSerialPortBuffer.BackColor = System.Drawing.Color.Lime
        Me.LabelSerialPortBuffer.ForeColor = System.Drawing.Color.White
        Me.LabelSerialPortBuffer.Location = New System.Drawing.Point(713, 7)
        Me.LabelSerialPortBuffer.Name = "LabelSerialPortBuffer"
        Me.LabelSerialPortBuffer.Size = New System.Drawing.Size(41, 18)
        Me.LabelSerialPortBuffer.TabIndex = 13
        Me.LabelSerialPortBuffer.Text = "0%"
        Me.LabelSerialPortBuffer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelSerialPortData
        '
        Me.LabelSerialPortData.BackColor = System.Drawing.Color.Lime
        Me.LabelSerialPortData.ForeColor = System.Drawing.Color.White
        Me.LabelSerialPortData.Location = New System.Drawing.Point(615, 7)
        Me.LabelSerialPortData.Name = "LabelSerialPortData"
        Me.LabelSerialPortData.Size = New System.Drawing.Size(43, 18)
        Me.LabelSerialPortData.TabIndex = 12
        Me.LabelSerialPortData.Text = "0%"
        Me.LabelSerialPortData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonTriggerSerialPort
        '
        Me.ButtonTriggerSerialPort.Location = New System.Drawing.Point(563, 4)
        Me.ButtonTriggerSerialPort.Name = "ButtonTriggerSerialPort"
        Me.ButtonTriggerSerialPort.Size = New System.Drawing.Size(48, 23)
        Me.ButtonTriggerSerialPort.TabIndex = 11
        Me.ButtonTriggerSerialPort.Text = "打开"
        Me.ButtonTriggerSerialPort.UseVisualStyleBackColor = True
        '
        'ComboBoxSerialCheckBit
        '
        Me.ComboBoxSerialCheckBit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSerialCheckBit.FormattingEnabled = True
        Me.ComboBoxSerialCheckBit.Location = New System.Drawing.Point(513, 5)
        Me.ComboBoxSerialCheckBit.Name = "ComboBoxSerialCheckBit"
        Me.ComboBoxSerialCheckBit.Size = New System.Drawing.Size(47, 20)
        Me.ComboBoxSerialCheckBit.TabIndex = 10
        '
        'ComboBoxSerialStopBit
        '
        Me.ComboBoxSerialStopBit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSerialStopBit.FormattingEnabled = True
        Me.ComboBoxSerialStopBit.Location = New System.Drawing.Point(378, 5)
        Me.ComboBoxSerialStopBit.Name = "ComboBoxSerialStopBit"
        Me.ComboBoxSerialStopBit.Size = New System.Drawing.Size(89, 20)
        Me.ComboBoxSerialStopBit.TabIndex = 9
        '
        'ComboBoxSerialBits
        '
        Me.ComboBoxSerialBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSerialBits.FormattingEnabled = True
        Me.ComboBoxSerialBits.Location = New System.Drawing.Point(298, 5)
        Me.ComboBoxSerialBits.Name = "ComboBoxSerialBits"
        Me.ComboBoxSerialBits.Size = New System.Drawing.Size(36, 20)
        Me.ComboBoxSerialBits.TabIndex = 8
        '
        'LabelStatic4
        '
        Me.LabelStatic4.AutoSize = True
        Me.LabelStatic4.Location = New System.Drawing.Point(473, 10)
        Me.LabelStatic4.Name = "LabelStatic4"
        Me.LabelStatic4.Size = New System.Drawing.Size(41, 12)
        Me.LabelStatic4.TabIndex = 7
        Me.LabelStatic4.Text = "校验位"
        '
        'LabelStatic3
        '
        Me.LabelStatic3.AutoSize = True
        Me.LabelStatic3.Location = New System.Drawing.Point(336, 10)
        Me.LabelStatic3.Name = "LabelStatic3"
        Me.LabelStatic3.Size = New System.Drawing.Size(41, 12)
        Me.LabelStatic3.TabIndex = 6
        Me.LabelStatic3.Text = "停止位"
        '
        'LabelStatic2
        '
        Me.LabelStatic2.AutoSize = True
        Me.LabelStatic2.Location = New System.Drawing.Point(256, 9)
        Me.LabelStatic2.Name = "LabelStatic2"
        Me.LabelStatic2.Size = New System.Drawing.Size(41, 12)
        Me.LabelStatic2.TabIndex = 5
        Me.LabelStatic2.Text = "数据位"
        '
        'ComboBoxSerialRate
        '
        Me.ComboBoxSerialRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSerialRate.FormattingEnabled = True
        Me.ComboBoxSerialRate.Location = New System.Drawing.Point(191, 4)
        Me.ComboBoxSerialRate.Name = "ComboBoxSerialRate"
        Me.ComboBoxSerialRate.Size = New System.Drawing.Size(61, 20)
        Me.ComboBoxSerialRate.TabIndex = 4
        '
        'LabelStatic1
        '
        Me.LabelStatic1.AutoSize = True
        Me.LabelStatic1.Location = New System.Drawing.Point(150, 9)
        Me.LabelStatic1.Name = "LabelStatic1"
        Me.LabelStatic1.Size = New System.Drawing.Size(41, 12)
        Me.LabelStatic1.TabIndex = 3
        Me.LabelStatic1.Text = "波特率"
        '
        'ButtonSerialPortRefresh
        '
        Me.ButtonSerialPortRefresh.Location = New System.Drawing.Point(105, 3)
        Me.ButtonSerialPortRefresh.Name = "ButtonSerialPortRefresh"
        Me.ButtonSerialPortRefresh.Size = New System.Drawing.Size(42, 23)
        Me.ButtonSerialPortRefresh.TabIndex = 2
        Me.ButtonSerialPortRefresh.Text = "刷新"
        Me.ButtonSerialPortRefresh.UseVisualStyleBackColor = True
        '
        'ComboBoxSerialPort
        '
        Me.ComboBoxSerialPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSerialPort.FormattingEnabled = True
        Me.ComboBoxSerialPort.Location = New System.Drawing.Point(27, 4)
        Me.ComboBoxSerialPort.Name = "ComboBoxSerialPort"
        Me.ComboBoxSerialPort.Size = New System.Drawing.Size(76, 20)
        Me.ComboBoxSerialPort.TabIndex = 1
        '
        'TimerStatus
        '
        Me.TimerStatus.Interval = 200
        '
        'ButtonSetting
        '
        Me.ButtonSetting.Location = New System.Drawing.Point(822, 5)
        Me.ButtonSetting.Name = "ButtonSetting"
        Me.ButtonSetting.Size = New System.Drawing.Size(46, 22)
        Me.ButtonSetting.TabIndex = 15
        Me.ButtonSetting.Text = "设置"
        Me.ButtonSetting.UseVisualStyleBackColor = True
        '
        'ButtonHelp
        '
        Me.ButtonHelp.Location = New System.Drawing.Point(874, 5)
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(46, 22)
        Me.ButtonHelp.TabIndex = 17
        Me.ButtonHelp.Text = "帮助"
        Me.ButtonHelp.UseVisualStyleBackColor = True
        '
        'TableLayoutPanelMain
        '
        Me.TableLayoutPanelMain.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanelMain.ColumnCount = 2
        Me.TableLayoutPanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelMain.Controls.Add(Me.PictureBox3, 0, 1)
        Me.TableLayoutPanelMain.Controls.Add(Me.PictureBox2, 1, 0)
        Me.TableLayoutPanelMain.Controls.Add(Me.PictureBox1, 0, 0)
        Me.TableLayoutPanelMain.Controls.Add(Me.PanelBR, 1, 1)
        Me.TableLayoutPanelMain.Location = New System.Drawing.Point(6, 39)
        Me.TableLayoutPanelMain.Name = "TableLayoutPanelMain"
        Me.TableLayoutPanelMain.RowCount = 2
        Me.TableLayoutPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelMain.Size = New System.Drawing.Size(714, 381)
        Me.TableLayoutPanelMain.TabIndex = 18
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.White
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox3.Location = New System.Drawing.Point(3, 193)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(351, 185)
        Me.PictureBox3.TabIndex = 20
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox2.Location = New System.Drawing.Point(360, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(351, 184)
        Me.PictureBox2.TabIndex = 19
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(351, 184)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'PanelBR
        '
        Me.PanelBR.Controls.Add(Me.TextBoxColorMiddle)
        Me.PanelBR.Controls.Add(Me.Label1)
        Me.PanelBR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBR.Location = New System.Drawing.Point(360, 193)
        Me.PanelBR.Name = "PanelBR"
        Me.PanelBR.Size = New System.Drawing.Size(351, 185)
        Me.PanelBR.TabIndex = 21
        '
        'TextBoxColorMiddle
        '
        Me.TextBoxColorMiddle.Location = New System.Drawing.Point(147, 3)
        Me.TextBoxColorMiddle.Name = "TextBoxColorMiddle"
        Me.TextBoxColorMiddle.Size = New System.Drawing.Size(53, 21)
        Me.TextBoxColorMiddle.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(149, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "阈值（小于或等于该值）："
        '
        'ButtonClear
        '
        Me.ButtonClear.Location = New System.Drawing.Point(768, 5)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(46, 22)
        Me.ButtonClear.TabIndex = 19
        Me.ButtonClear.Text = "清除"
        Me.ButtonClear.UseVisualStyleBackColor = True
        '
        'LabelSerialPortLight
        '
        Me.LabelSerialPortLight.BackColor = System.Drawing.Color.LightGray
        Me.LabelSerialPortLight.Location = New System.Drawing.Point(6, 7)
        Me.LabelSerialPortLight.Name = "LabelSerialPortLight"
        Me.LabelSerialPortLight.Size = New System.Drawing.Size(15, 15)
        Me.LabelSerialPortLight.TabIndex = 15
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.eSmartCar.My.Resources.Resources.bg
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(921, 493)
        Me.Controls.Add(Me.ButtonClear)
        Me.Controls.Add(Me.TableLayoutPanelMain)
        Me.Controls.Add(Me.ButtonHelp)
        Me.Controls.Add(Me.ButtonSetting)
        Me.Controls.Add(Me.SerialPortPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Main"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "eSmartCar"
        Me.SerialPortPanel.ResumeLayout(False)
        Me.SerialPortPanel.PerformLayout()
        Me.TableLayoutPanelMain.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBR.ResumeLayout(False)
        Me.PanelBR.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TimerCheckUpdate As System.Windows.Forms.Timer
    Friend WithEvents SerialPortPanel As System.Windows.Forms.Panel
    Friend WithEvents ButtonTriggerSystem As System.Windows.Forms.Button
    Friend WithEvents LabelSerialPortBuffer As System.Windows.Forms.Label
    Friend WithEvents LabelSerialPortData As System.Windows.Forms.Label
    Friend WithEvents ButtonTriggerSerialPort As System.Windows.Forms.Button
    Friend WithEvents ComboBoxSerialCheckBit As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxSerialStopBit As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxSerialBits As System.Windows.Forms.ComboBox
    Friend WithEvents LabelStatic4 As System.Windows.Forms.Label
    Friend WithEvents LabelStatic3 As System.Windows.Forms.Label
    Friend WithEvents LabelStatic2 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSerialRate As System.Windows.Forms.ComboBox
    Friend WithEvents LabelStatic1 As System.Windows.Forms.Label
    Friend WithEvents ButtonSerialPortRefresh As System.Windows.Forms.Button
    Friend WithEvents ComboBoxSerialPort As System.Windows.Forms.ComboBox
    Friend WithEvents SerialPort As System.IO.Ports.SerialPort
    Friend WithEvents TimerStatus As System.Windows.Forms.Timer
    Friend WithEvents ButtonSetting As System.Windows.Forms.Button
    Friend WithEvents ButtonHelp As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanelMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TimerPicRefresh As System.Windows.Forms.Timer
    Friend WithEvents ButtonClear As System.Windows.Forms.Button
    Friend WithEvents PanelBR As System.Windows.Forms.Panel
    Friend WithEvents TextBoxColorMiddle As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelSerialPortLight As System.Windows.Forms.Label

End Class
