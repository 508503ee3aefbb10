Partial Class Form1
  Inherits System.Windows.Forms.Form

  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  Private components As System.ComponentModel.IContainer

  '使えるプロパティを設定できない場合は DebuggerStepThrough 属性が必要
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Me.btnStart = New System.Windows.Forms.Button
    Me.txtPort = New System.Windows.Forms.TextBox
    Me.label1 = New System.Windows.Forms.Label
    Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
    Me.Label4 = New System.Windows.Forms.Label
    Me.ComboIP = New System.Windows.Forms.ComboBox
    Me.btnClear = New System.Windows.Forms.Button
    Me.txtList = New System.Windows.Forms.TextBox
    Me.SuspendLayout()
    '
    'btnStart
    '
    Me.btnStart.Location = New System.Drawing.Point(12, 1)
    Me.btnStart.Name = "btnStart"
    Me.btnStart.Size = New System.Drawing.Size(64, 23)
    Me.btnStart.TabIndex = 0
    Me.btnStart.Text = "Start"
    '
    'txtPort
    '
    Me.txtPort.Location = New System.Drawing.Point(175, 0)
    Me.txtPort.Name = "txtPort"
    Me.txtPort.Size = New System.Drawing.Size(40, 19)
    Me.txtPort.TabIndex = 6
    Me.txtPort.Text = "8080"
    '
    'label1
    '
    Me.label1.Location = New System.Drawing.Point(117, 6)
    Me.label1.Name = "label1"
    Me.label1.Size = New System.Drawing.Size(63, 16)
    Me.label1.TabIndex = 7
    Me.label1.Text = "ポート番号"
    '
    'Timer1
    '
    Me.Timer1.Interval = 120000
    '
    'Label4
    '
    Me.Label4.Location = New System.Drawing.Point(12, 27)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(203, 16)
    Me.Label4.TabIndex = 21
    Me.Label4.Text = "使用するネットワークデバイスのIPアドレス"
    '
    'ComboIP
    '
    Me.ComboIP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboIP.Location = New System.Drawing.Point(111, 46)
    Me.ComboIP.Name = "ComboIP"
    Me.ComboIP.Size = New System.Drawing.Size(104, 20)
    Me.ComboIP.TabIndex = 20
    '
    'btnClear
    '
    Me.btnClear.Location = New System.Drawing.Point(142, 216)
    Me.btnClear.Name = "btnClear"
    Me.btnClear.Size = New System.Drawing.Size(73, 28)
    Me.btnClear.TabIndex = 23
    Me.btnClear.Text = "表示のクリア"
    Me.btnClear.UseVisualStyleBackColor = True
    '
    'txtList
    '
    Me.txtList.Location = New System.Drawing.Point(18, 72)
    Me.txtList.Multiline = True
    Me.txtList.Name = "txtList"
    Me.txtList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txtList.Size = New System.Drawing.Size(197, 138)
    Me.txtList.TabIndex = 26
    '
    'Form1
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
    Me.ClientSize = New System.Drawing.Size(227, 256)
    Me.Controls.Add(Me.txtList)
    Me.Controls.Add(Me.btnClear)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.ComboIP)
    Me.Controls.Add(Me.txtPort)
    Me.Controls.Add(Me.label1)
    Me.Controls.Add(Me.btnStart)
    Me.MaximizeBox = False
    Me.Name = "Form1"
    Me.Text = "プロキシサーバー"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents btnStart As System.Windows.Forms.Button
  Friend WithEvents txtPort As System.Windows.Forms.TextBox
  Friend WithEvents label1 As System.Windows.Forms.Label
  Friend WithEvents Timer1 As System.Windows.Forms.Timer
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents ComboIP As System.Windows.Forms.ComboBox
  Friend WithEvents btnClear As System.Windows.Forms.Button
  Friend WithEvents txtList As System.Windows.Forms.TextBox

End Class
