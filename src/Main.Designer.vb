<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.lblCom = New System.Windows.Forms.Label()
        Me.cboCom = New System.Windows.Forms.ComboBox()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnAbout = New System.Windows.Forms.Button()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.btnRun = New System.Windows.Forms.Button()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.cboComSpeed = New System.Windows.Forms.ComboBox()
        Me.lblComSpeed = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAddr = New System.Windows.Forms.TextBox()
        Me.cboStation = New System.Windows.Forms.ComboBox()
        Me.lblID = New System.Windows.Forms.Label()
        Me.lblType = New System.Windows.Forms.Label()
        Me.lblComm = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.cboSpeed = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtType = New System.Windows.Forms.TextBox()
        Me.txtComm = New System.Windows.Forms.TextBox()
        Me.mBox = New System.Windows.Forms.GroupBox()
        Me.pcBox = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtVer = New System.Windows.Forms.TextBox()
        Me.mBox.SuspendLayout()
        Me.pcBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCom
        '
        Me.lblCom.AutoSize = True
        Me.lblCom.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCom.Location = New System.Drawing.Point(26, 44)
        Me.lblCom.Name = "lblCom"
        Me.lblCom.Size = New System.Drawing.Size(68, 21)
        Me.lblCom.TabIndex = 8
        Me.lblCom.Text = "通訊埠 :"
        '
        'cboCom
        '
        Me.cboCom.Font = New System.Drawing.Font("微軟正黑體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCom.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboCom.Location = New System.Drawing.Point(95, 41)
        Me.cboCom.Name = "cboCom"
        Me.cboCom.Size = New System.Drawing.Size(103, 27)
        Me.cboCom.TabIndex = 9
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.SystemColors.Control
        Me.btnRead.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRead.Image = CType(resources.GetObject("btnRead.Image"), System.Drawing.Image)
        Me.btnRead.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRead.Location = New System.Drawing.Point(247, 220)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(100, 64)
        Me.btnRead.TabIndex = 4
        Me.btnRead.Text = "讀取參數"
        Me.btnRead.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRead.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Image = CType(resources.GetObject("btnExit.Image"), System.Drawing.Image)
        Me.btnExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExit.Location = New System.Drawing.Point(358, 379)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(100, 46)
        Me.btnExit.TabIndex = 0
        Me.btnExit.Text = "離開   "
        Me.btnExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnAbout
        '
        Me.btnAbout.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAbout.Image = CType(resources.GetObject("btnAbout.Image"), System.Drawing.Image)
        Me.btnAbout.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAbout.Location = New System.Drawing.Point(243, 379)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(104, 46)
        Me.btnAbout.TabIndex = 3
        Me.btnAbout.Text = "關於  "
        Me.btnAbout.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAbout.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.BackColor = System.Drawing.SystemColors.Control
        Me.btnReset.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReset.Image = CType(resources.GetObject("btnReset.Image"), System.Drawing.Image)
        Me.btnReset.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnReset.Location = New System.Drawing.Point(358, 296)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(100, 64)
        Me.btnReset.TabIndex = 6
        Me.btnReset.Text = "恢復出廠值"
        Me.btnReset.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnRun
        '
        Me.btnRun.BackColor = System.Drawing.SystemColors.Control
        Me.btnRun.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRun.Image = CType(resources.GetObject("btnRun.Image"), System.Drawing.Image)
        Me.btnRun.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRun.Location = New System.Drawing.Point(214, 46)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(100, 64)
        Me.btnRun.TabIndex = 1
        Me.btnRun.Text = "開啟通訊埠"
        Me.btnRun.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRun.UseVisualStyleBackColor = True
        '
        'btnStop
        '
        Me.btnStop.BackColor = System.Drawing.SystemColors.Control
        Me.btnStop.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStop.Image = CType(resources.GetObject("btnStop.Image"), System.Drawing.Image)
        Me.btnStop.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnStop.Location = New System.Drawing.Point(324, 46)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(100, 64)
        Me.btnStop.TabIndex = 2
        Me.btnStop.Text = "關閉通訊埠"
        Me.btnStop.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSave.Location = New System.Drawing.Point(358, 220)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 64)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "寫入參數"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'cboComSpeed
        '
        Me.cboComSpeed.Font = New System.Drawing.Font("微軟正黑體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboComSpeed.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboComSpeed.Items.AddRange(New Object() {"9600", "19200", "38400", "57600", "115200"})
        Me.cboComSpeed.Location = New System.Drawing.Point(95, 83)
        Me.cboComSpeed.Name = "cboComSpeed"
        Me.cboComSpeed.Size = New System.Drawing.Size(103, 27)
        Me.cboComSpeed.TabIndex = 11
        '
        'lblComSpeed
        '
        Me.lblComSpeed.AutoSize = True
        Me.lblComSpeed.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComSpeed.Location = New System.Drawing.Point(9, 86)
        Me.lblComSpeed.Name = "lblComSpeed"
        Me.lblComSpeed.Size = New System.Drawing.Size(85, 21)
        Me.lblComSpeed.TabIndex = 10
        Me.lblComSpeed.Text = "通訊速度 :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(166, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 21)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "站號"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(292, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 21)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "位址"
        '
        'txtAddr
        '
        Me.txtAddr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAddr.Font = New System.Drawing.Font("Consolas", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddr.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtAddr.Location = New System.Drawing.Point(296, 64)
        Me.txtAddr.MaxLength = 5
        Me.txtAddr.Name = "txtAddr"
        Me.txtAddr.Size = New System.Drawing.Size(120, 27)
        Me.txtAddr.TabIndex = 5
        Me.txtAddr.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboStation
        '
        Me.cboStation.BackColor = System.Drawing.SystemColors.Window
        Me.cboStation.Font = New System.Drawing.Font("Consolas", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStation.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboStation.Location = New System.Drawing.Point(170, 64)
        Me.cboStation.MaxLength = 3
        Me.cboStation.Name = "cboStation"
        Me.cboStation.Size = New System.Drawing.Size(92, 28)
        Me.cboStation.TabIndex = 3
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblID.Location = New System.Drawing.Point(17, 214)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(44, 21)
        Me.lblID.TabIndex = 12
        Me.lblID.Text = "卡號"
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblType.Location = New System.Drawing.Point(19, 294)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(44, 21)
        Me.lblType.TabIndex = 14
        Me.lblType.Text = "類型"
        '
        'lblComm
        '
        Me.lblComm.AutoSize = True
        Me.lblComm.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComm.Location = New System.Drawing.Point(19, 362)
        Me.lblComm.Name = "lblComm"
        Me.lblComm.Size = New System.Drawing.Size(44, 21)
        Me.lblComm.TabIndex = 16
        Me.lblComm.Text = "通訊"
        '
        'txtID
        '
        Me.txtID.BackColor = System.Drawing.Color.White
        Me.txtID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtID.Font = New System.Drawing.Font("Consolas", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtID.ForeColor = System.Drawing.Color.Red
        Me.txtID.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtID.Location = New System.Drawing.Point(21, 236)
        Me.txtID.MaxLength = 3
        Me.txtID.Name = "txtID"
        Me.txtID.ReadOnly = True
        Me.txtID.Size = New System.Drawing.Size(197, 41)
        Me.txtID.TabIndex = 13
        Me.txtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboSpeed
        '
        Me.cboSpeed.BackColor = System.Drawing.SystemColors.Window
        Me.cboSpeed.Font = New System.Drawing.Font("Consolas", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSpeed.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboSpeed.Items.AddRange(New Object() {"9600", "19200", "38400", "57600", "115200"})
        Me.cboSpeed.Location = New System.Drawing.Point(24, 64)
        Me.cboSpeed.MaxLength = 6
        Me.cboSpeed.Name = "cboSpeed"
        Me.cboSpeed.Size = New System.Drawing.Size(111, 28)
        Me.cboSpeed.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(19, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "傳輸速率"
        '
        'txtType
        '
        Me.txtType.BackColor = System.Drawing.Color.White
        Me.txtType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtType.Font = New System.Drawing.Font("Consolas", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtType.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtType.Location = New System.Drawing.Point(23, 316)
        Me.txtType.MaxLength = 3
        Me.txtType.Name = "txtType"
        Me.txtType.ReadOnly = True
        Me.txtType.Size = New System.Drawing.Size(96, 30)
        Me.txtType.TabIndex = 15
        Me.txtType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtComm
        '
        Me.txtComm.BackColor = System.Drawing.Color.White
        Me.txtComm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtComm.Font = New System.Drawing.Font("Consolas", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtComm.Location = New System.Drawing.Point(23, 384)
        Me.txtComm.MaxLength = 3
        Me.txtComm.Name = "txtComm"
        Me.txtComm.ReadOnly = True
        Me.txtComm.Size = New System.Drawing.Size(96, 30)
        Me.txtComm.TabIndex = 17
        Me.txtComm.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mBox
        '
        Me.mBox.Controls.Add(Me.Label4)
        Me.mBox.Controls.Add(Me.txtVer)
        Me.mBox.Controls.Add(Me.cboSpeed)
        Me.mBox.Controls.Add(Me.Label1)
        Me.mBox.Controls.Add(Me.Label2)
        Me.mBox.Controls.Add(Me.cboStation)
        Me.mBox.Controls.Add(Me.Label3)
        Me.mBox.Controls.Add(Me.txtAddr)
        Me.mBox.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mBox.Location = New System.Drawing.Point(20, 14)
        Me.mBox.Name = "mBox"
        Me.mBox.Size = New System.Drawing.Size(441, 183)
        Me.mBox.TabIndex = 7
        Me.mBox.TabStop = False
        Me.mBox.Text = "模組參數 (Modbus)"
        '
        'pcBox
        '
        Me.pcBox.Controls.Add(Me.btnStop)
        Me.pcBox.Controls.Add(Me.lblCom)
        Me.pcBox.Controls.Add(Me.cboCom)
        Me.pcBox.Controls.Add(Me.btnRun)
        Me.pcBox.Controls.Add(Me.lblComSpeed)
        Me.pcBox.Controls.Add(Me.cboComSpeed)
        Me.pcBox.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pcBox.Location = New System.Drawing.Point(19, 437)
        Me.pcBox.Name = "pcBox"
        Me.pcBox.Size = New System.Drawing.Size(441, 136)
        Me.pcBox.TabIndex = 18
        Me.pcBox.TabStop = False
        Me.pcBox.Text = "電腦"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(20, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 21)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "版本"
        '
        'txtVer
        '
        Me.txtVer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtVer.Font = New System.Drawing.Font("Consolas", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVer.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtVer.Location = New System.Drawing.Point(24, 133)
        Me.txtVer.MaxLength = 5
        Me.txtVer.Name = "txtVer"
        Me.txtVer.ReadOnly = True
        Me.txtVer.Size = New System.Drawing.Size(111, 27)
        Me.txtVer.TabIndex = 7
        Me.txtVer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 592)
        Me.Controls.Add(Me.pcBox)
        Me.Controls.Add(Me.mBox)
        Me.Controls.Add(Me.txtComm)
        Me.Controls.Add(Me.txtType)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblComm)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.btnRead)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Main"
        Me.Text = "RFID 參數設定"
        Me.mBox.ResumeLayout(False)
        Me.mBox.PerformLayout()
        Me.pcBox.ResumeLayout(False)
        Me.pcBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCom As System.Windows.Forms.Label
    Friend WithEvents cboCom As System.Windows.Forms.ComboBox
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnRun As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents cboComSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents lblComSpeed As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboStation As System.Windows.Forms.ComboBox
    Friend WithEvents txtAddr As System.Windows.Forms.TextBox
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblComm As System.Windows.Forms.Label
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents cboSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtType As System.Windows.Forms.TextBox
    Friend WithEvents txtComm As System.Windows.Forms.TextBox
    Friend WithEvents mBox As System.Windows.Forms.GroupBox
    Friend WithEvents pcBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtVer As System.Windows.Forms.TextBox

End Class
