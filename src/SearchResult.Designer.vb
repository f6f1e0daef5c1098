<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchResult
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblBaudRate = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.prgSearch = New System.Windows.Forms.ProgressBar()
        Me.lstModbusIDSearchresult = New System.Windows.Forms.ListBox()
        Me.lsInputRegAddr = New System.Windows.Forms.ListBox()
        Me.lsHoldingRegAdr = New System.Windows.Forms.ListBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLbl1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmbWhichNode = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblModbusType = New System.Windows.Forms.Label()
        Me.lsSupportedFC = New System.Windows.Forms.ListBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnSaveResult = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lsDiscreteInputAddr = New System.Windows.Forms.ListBox()
        Me.lsCoilsAddr = New System.Windows.Forms.ListBox()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.lblSunSpec = New System.Windows.Forms.Label()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(193, 473)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 28)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Close"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Baud Rate:"
        '
        'lblBaudRate
        '
        Me.lblBaudRate.AutoSize = True
        Me.lblBaudRate.Location = New System.Drawing.Point(97, 18)
        Me.lblBaudRate.Name = "lblBaudRate"
        Me.lblBaudRate.Size = New System.Drawing.Size(40, 17)
        Me.lblBaudRate.TabIndex = 2
        Me.lblBaudRate.Text = "9600"
        Me.lblBaudRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(149, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "bps"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 17)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Modbus ID:"
        '
        'prgSearch
        '
        Me.prgSearch.Location = New System.Drawing.Point(0, 503)
        Me.prgSearch.Maximum = 255
        Me.prgSearch.Name = "prgSearch"
        Me.prgSearch.Size = New System.Drawing.Size(829, 24)
        Me.prgSearch.TabIndex = 5
        '
        'lstModbusIDSearchresult
        '
        Me.lstModbusIDSearchresult.FormattingEnabled = True
        Me.lstModbusIDSearchresult.ItemHeight = 16
        Me.lstModbusIDSearchresult.Location = New System.Drawing.Point(0, 78)
        Me.lstModbusIDSearchresult.Name = "lstModbusIDSearchresult"
        Me.lstModbusIDSearchresult.ScrollAlwaysVisible = True
        Me.lstModbusIDSearchresult.Size = New System.Drawing.Size(241, 276)
        Me.lstModbusIDSearchresult.TabIndex = 6
        '
        'lsInputRegAddr
        '
        Me.lsInputRegAddr.FormattingEnabled = True
        Me.lsInputRegAddr.ItemHeight = 16
        Me.lsInputRegAddr.Location = New System.Drawing.Point(247, 137)
        Me.lsInputRegAddr.Name = "lsInputRegAddr"
        Me.lsInputRegAddr.ScrollAlwaysVisible = True
        Me.lsInputRegAddr.Size = New System.Drawing.Size(207, 212)
        Me.lsInputRegAddr.TabIndex = 6
        '
        'lsHoldingRegAdr
        '
        Me.lsHoldingRegAdr.FormattingEnabled = True
        Me.lsHoldingRegAdr.ItemHeight = 16
        Me.lsHoldingRegAdr.Location = New System.Drawing.Point(460, 137)
        Me.lsHoldingRegAdr.Name = "lsHoldingRegAdr"
        Me.lsHoldingRegAdr.ScrollAlwaysVisible = True
        Me.lsHoldingRegAdr.Size = New System.Drawing.Size(357, 212)
        Me.lsHoldingRegAdr.TabIndex = 6
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLbl1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 530)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(829, 25)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusLbl1
        '
        Me.StatusLbl1.Name = "StatusLbl1"
        Me.StatusLbl1.Size = New System.Drawing.Size(154, 20)
        Me.StatusLbl1.Text = "ToolStripStatusLabel1"
        '
        'cmbWhichNode
        '
        Me.cmbWhichNode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWhichNode.FormattingEnabled = True
        Me.cmbWhichNode.Location = New System.Drawing.Point(249, 78)
        Me.cmbWhichNode.Name = "cmbWhichNode"
        Me.cmbWhichNode.Size = New System.Drawing.Size(196, 24)
        Me.cmbWhichNode.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(246, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(578, 17)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Which Modbus ID will be used for searching Registers Map and Supported Function Co" & _
    "de?"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(249, 114)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 17)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Input Registers:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(460, 114)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(124, 17)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Holding Registers:"
        '
        'Timer1
        '
        '
        'lblModbusType
        '
        Me.lblModbusType.AutoSize = True
        Me.lblModbusType.Location = New System.Drawing.Point(292, 18)
        Me.lblModbusType.Name = "lblModbusType"
        Me.lblModbusType.Size = New System.Drawing.Size(37, 17)
        Me.lblModbusType.TabIndex = 10
        Me.lblModbusType.Text = "RTU"
        '
        'lsSupportedFC
        '
        Me.lsSupportedFC.FormattingEnabled = True
        Me.lsSupportedFC.ItemHeight = 16
        Me.lsSupportedFC.Location = New System.Drawing.Point(0, 380)
        Me.lsSupportedFC.Name = "lsSupportedFC"
        Me.lsSupportedFC.ScrollAlwaysVisible = True
        Me.lsSupportedFC.Size = New System.Drawing.Size(243, 84)
        Me.lsSupportedFC.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 360)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(99, 17)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Supported FC:"
        '
        'btnSaveResult
        '
        Me.btnSaveResult.Location = New System.Drawing.Point(512, 472)
        Me.btnSaveResult.Name = "btnSaveResult"
        Me.btnSaveResult.Size = New System.Drawing.Size(102, 28)
        Me.btnSaveResult.TabIndex = 12
        Me.btnSaveResult.Text = "Save Result"
        Me.btnSaveResult.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(238, 361)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(106, 17)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Discrete Inputs:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(460, 361)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(89, 17)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Output Coils:"
        '
        'lsDiscreteInputAddr
        '
        Me.lsDiscreteInputAddr.FormattingEnabled = True
        Me.lsDiscreteInputAddr.ItemHeight = 16
        Me.lsDiscreteInputAddr.Location = New System.Drawing.Point(241, 382)
        Me.lsDiscreteInputAddr.Name = "lsDiscreteInputAddr"
        Me.lsDiscreteInputAddr.ScrollAlwaysVisible = True
        Me.lsDiscreteInputAddr.Size = New System.Drawing.Size(216, 84)
        Me.lsDiscreteInputAddr.TabIndex = 11
        '
        'lsCoilsAddr
        '
        Me.lsCoilsAddr.FormattingEnabled = True
        Me.lsCoilsAddr.ItemHeight = 16
        Me.lsCoilsAddr.Location = New System.Drawing.Point(463, 381)
        Me.lsCoilsAddr.Name = "lsCoilsAddr"
        Me.lsCoilsAddr.ScrollAlwaysVisible = True
        Me.lsCoilsAddr.Size = New System.Drawing.Size(354, 84)
        Me.lsCoilsAddr.TabIndex = 11
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(362, 473)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(83, 27)
        Me.btnStop.TabIndex = 13
        Me.btnStop.Text = "Stop"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'lblSunSpec
        '
        Me.lblSunSpec.AutoSize = True
        Me.lblSunSpec.Location = New System.Drawing.Point(457, 18)
        Me.lblSunSpec.Name = "lblSunSpec"
        Me.lblSunSpec.Size = New System.Drawing.Size(175, 17)
        Me.lblSunSpec.TabIndex = 14
        Me.lblSunSpec.Text = "Support SunSpec Protocol"
        Me.lblSunSpec.Visible = False
        '
        'SearchResult
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(829, 555)
        Me.Controls.Add(Me.lblSunSpec)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnSaveResult)
        Me.Controls.Add(Me.lsCoilsAddr)
        Me.Controls.Add(Me.lsDiscreteInputAddr)
        Me.Controls.Add(Me.lsSupportedFC)
        Me.Controls.Add(Me.lblModbusType)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbWhichNode)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lsHoldingRegAdr)
        Me.Controls.Add(Me.lsInputRegAddr)
        Me.Controls.Add(Me.lstModbusIDSearchresult)
        Me.Controls.Add(Me.prgSearch)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblBaudRate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SearchResult"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SearchResult"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblBaudRate As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents prgSearch As System.Windows.Forms.ProgressBar
    Friend WithEvents lstModbusIDSearchresult As System.Windows.Forms.ListBox
    Friend WithEvents lsInputRegAddr As System.Windows.Forms.ListBox
    Friend WithEvents lsHoldingRegAdr As System.Windows.Forms.ListBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLbl1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmbWhichNode As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblModbusType As System.Windows.Forms.Label
    Friend WithEvents lsSupportedFC As System.Windows.Forms.ListBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnSaveResult As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lsDiscreteInputAddr As System.Windows.Forms.ListBox
    Friend WithEvents lsCoilsAddr As System.Windows.Forms.ListBox
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents lblSunSpec As System.Windows.Forms.Label
End Class
