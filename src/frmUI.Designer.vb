<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUI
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUI))
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SerialPortRT = New System.IO.Ports.SerialPort(Me.components)
        Me.lblRvalue = New System.Windows.Forms.Label()
        Me.lblOhms = New System.Windows.Forms.Label()
        Me.lblDegreesC = New System.Windows.Forms.Label()
        Me.lblTvalue = New System.Windows.Forms.Label()
        Me.sfdFileName = New System.Windows.Forms.SaveFileDialog()
        Me.btnStartLogging = New System.Windows.Forms.Button()
        Me.btnStopLogging = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblElapsedTime = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblGraph = New System.Windows.Forms.Label()
        Me.btnPortNames = New System.Windows.Forms.Button()
        Me.lblBIO = New System.Windows.Forms.Label()
        Me.GroupBoxBIO = New System.Windows.Forms.GroupBox()
        Me.lblBIOmax = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblTimePredict = New System.Windows.Forms.Label()
        Me.lblTargetOhms = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblRlayer = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnResetGraph = New System.Windows.Forms.Button()
        Me.txtTargetOhms = New System.Windows.Forms.TextBox()
        Me.btnTargetOhmsChange = New System.Windows.Forms.Button()
        Me.btnLogFileName = New System.Windows.Forms.Button()
        Me.lblTestCurrent = New System.Windows.Forms.Label()
        Me.lblGvalue = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbbLoggingSeperator = New System.Windows.Forms.ComboBox()
        Me.cbbPICversion = New System.Windows.Forms.ComboBox()
        Me.cbbReloadGraph = New System.Windows.Forms.ComboBox()
        Me.cbbReloadDisk = New System.Windows.Forms.ComboBox()
        Me.cbbCOMPortsRT = New System.Windows.Forms.ComboBox()
        Me.GroupBoxBIO.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnConnect
        '
        Me.btnConnect.Location = New System.Drawing.Point(229, 47)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(65, 40)
        Me.btnConnect.TabIndex = 9
        Me.btnConnect.Text = "Connect" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to port"
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.White
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMessage.Location = New System.Drawing.Point(3, 62)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(220, 25)
        Me.lblMessage.TabIndex = 8
        Me.lblMessage.Text = "COM port status display"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Resistance/Temp. Port"
        '
        'lblRvalue
        '
        Me.lblRvalue.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRvalue.ForeColor = System.Drawing.Color.Blue
        Me.lblRvalue.Location = New System.Drawing.Point(303, 2)
        Me.lblRvalue.Name = "lblRvalue"
        Me.lblRvalue.Size = New System.Drawing.Size(95, 19)
        Me.lblRvalue.TabIndex = 12
        Me.lblRvalue.Text = "UNKNOWN"
        Me.lblRvalue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOhms
        '
        Me.lblOhms.AutoSize = True
        Me.lblOhms.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOhms.Location = New System.Drawing.Point(400, 4)
        Me.lblOhms.Name = "lblOhms"
        Me.lblOhms.Size = New System.Drawing.Size(43, 16)
        Me.lblOhms.TabIndex = 18
        Me.lblOhms.Text = "Ohms"
        Me.lblOhms.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDegreesC
        '
        Me.lblDegreesC.AutoSize = True
        Me.lblDegreesC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDegreesC.Location = New System.Drawing.Point(400, 40)
        Me.lblDegreesC.Name = "lblDegreesC"
        Me.lblDegreesC.Size = New System.Drawing.Size(70, 16)
        Me.lblDegreesC.TabIndex = 20
        Me.lblDegreesC.Text = "DegreesC"
        Me.lblDegreesC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTvalue
        '
        Me.lblTvalue.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTvalue.ForeColor = System.Drawing.Color.Red
        Me.lblTvalue.Location = New System.Drawing.Point(302, 38)
        Me.lblTvalue.Name = "lblTvalue"
        Me.lblTvalue.Size = New System.Drawing.Size(95, 19)
        Me.lblTvalue.TabIndex = 19
        Me.lblTvalue.Text = "0"
        Me.lblTvalue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'sfdFileName
        '
        Me.sfdFileName.DefaultExt = "csv"
        Me.sfdFileName.Filter = "CSV|*.CSV|All files|*.*"
        Me.sfdFileName.OverwritePrompt = False
        '
        'btnStartLogging
        '
        Me.btnStartLogging.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartLogging.ForeColor = System.Drawing.Color.Green
        Me.btnStartLogging.Location = New System.Drawing.Point(599, 4)
        Me.btnStartLogging.Name = "btnStartLogging"
        Me.btnStartLogging.Size = New System.Drawing.Size(73, 40)
        Me.btnStartLogging.TabIndex = 103
        Me.btnStartLogging.Text = "START" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "LOGGING"
        Me.btnStartLogging.UseVisualStyleBackColor = True
        '
        'btnStopLogging
        '
        Me.btnStopLogging.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStopLogging.ForeColor = System.Drawing.Color.Red
        Me.btnStopLogging.Location = New System.Drawing.Point(599, 47)
        Me.btnStopLogging.Name = "btnStopLogging"
        Me.btnStopLogging.Size = New System.Drawing.Size(73, 40)
        Me.btnStopLogging.TabIndex = 104
        Me.btnStopLogging.Text = "STOP LOGGING"
        Me.btnStopLogging.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        '
        'lblElapsedTime
        '
        Me.lblElapsedTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblElapsedTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblElapsedTime.Location = New System.Drawing.Point(303, 65)
        Me.lblElapsedTime.Name = "lblElapsedTime"
        Me.lblElapsedTime.Size = New System.Drawing.Size(95, 19)
        Me.lblElapsedTime.TabIndex = 108
        Me.lblElapsedTime.Text = "00:00.0"
        Me.lblElapsedTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(401, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 26)
        Me.Label4.TabIndex = 109
        Me.Label4.Text = "ELAPSED" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "MIN:SEC"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGraph
        '
        Me.lblGraph.BackColor = System.Drawing.Color.White
        Me.lblGraph.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGraph.Location = New System.Drawing.Point(3, 92)
        Me.lblGraph.Name = "lblGraph"
        Me.lblGraph.Size = New System.Drawing.Size(1012, 480)
        Me.lblGraph.TabIndex = 21
        '
        'btnPortNames
        '
        Me.btnPortNames.Location = New System.Drawing.Point(229, 4)
        Me.btnPortNames.Name = "btnPortNames"
        Me.btnPortNames.Size = New System.Drawing.Size(65, 40)
        Me.btnPortNames.TabIndex = 114
        Me.btnPortNames.Text = "Find Ports"
        Me.btnPortNames.UseVisualStyleBackColor = True
        '
        'lblBIO
        '
        Me.lblBIO.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBIO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblBIO.Location = New System.Drawing.Point(6, 15)
        Me.lblBIO.Name = "lblBIO"
        Me.lblBIO.Size = New System.Drawing.Size(33, 23)
        Me.lblBIO.TabIndex = 115
        Me.lblBIO.Text = "0"
        Me.lblBIO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBoxBIO
        '
        Me.GroupBoxBIO.Controls.Add(Me.lblBIOmax)
        Me.GroupBoxBIO.Controls.Add(Me.lblBIO)
        Me.GroupBoxBIO.Location = New System.Drawing.Point(678, 47)
        Me.GroupBoxBIO.Name = "GroupBoxBIO"
        Me.GroupBoxBIO.Size = New System.Drawing.Size(83, 40)
        Me.GroupBoxBIO.TabIndex = 116
        Me.GroupBoxBIO.TabStop = False
        Me.GroupBoxBIO.Text = "BufferStatus"
        '
        'lblBIOmax
        '
        Me.lblBIOmax.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBIOmax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblBIOmax.Location = New System.Drawing.Point(45, 15)
        Me.lblBIOmax.Name = "lblBIOmax"
        Me.lblBIOmax.Size = New System.Drawing.Size(32, 23)
        Me.lblBIOmax.TabIndex = 117
        Me.lblBIOmax.Text = "0"
        Me.lblBIOmax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(733, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 39)
        Me.Label2.TabIndex = 118
        Me.Label2.Text = "Disk logging rate." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "#0.1seconds." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Graphing rate."
        '
        'lblTimePredict
        '
        Me.lblTimePredict.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimePredict.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTimePredict.Location = New System.Drawing.Point(859, 68)
        Me.lblTimePredict.Name = "lblTimePredict"
        Me.lblTimePredict.Size = New System.Drawing.Size(150, 19)
        Me.lblTimePredict.TabIndex = 122
        Me.lblTimePredict.Text = "00:00"
        Me.lblTimePredict.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTargetOhms
        '
        Me.lblTargetOhms.AutoSize = True
        Me.lblTargetOhms.Location = New System.Drawing.Point(947, 29)
        Me.lblTargetOhms.Name = "lblTargetOhms"
        Me.lblTargetOhms.Size = New System.Drawing.Size(69, 13)
        Me.lblTargetOhms.TabIndex = 124
        Me.lblTargetOhms.Text = "Target(ohms)"
        Me.lblTargetOhms.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(947, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 26)
        Me.Label6.TabIndex = 126
        Me.Label6.Text = "Predict time" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "min:sec"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRlayer
        '
        Me.lblRlayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRlayer.ForeColor = System.Drawing.Color.Blue
        Me.lblRlayer.Location = New System.Drawing.Point(859, 2)
        Me.lblRlayer.Name = "lblRlayer"
        Me.lblRlayer.Size = New System.Drawing.Size(150, 19)
        Me.lblRlayer.TabIndex = 127
        Me.lblRlayer.Text = "UNKNOWN"
        Me.lblRlayer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(947, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 13)
        Me.Label5.TabIndex = 128
        Me.Label5.Text = "Layer(ohms)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnResetGraph
        '
        Me.btnResetGraph.Location = New System.Drawing.Point(481, 63)
        Me.btnResetGraph.Name = "btnResetGraph"
        Me.btnResetGraph.Size = New System.Drawing.Size(112, 23)
        Me.btnResetGraph.TabIndex = 137
        Me.btnResetGraph.Text = "Reset graph"
        Me.btnResetGraph.UseVisualStyleBackColor = True
        '
        'txtTargetOhms
        '
        Me.txtTargetOhms.Location = New System.Drawing.Point(861, 26)
        Me.txtTargetOhms.Name = "txtTargetOhms"
        Me.txtTargetOhms.ShortcutsEnabled = False
        Me.txtTargetOhms.Size = New System.Drawing.Size(80, 20)
        Me.txtTargetOhms.TabIndex = 139
        Me.txtTargetOhms.WordWrap = False
        '
        'btnTargetOhmsChange
        '
        Me.btnTargetOhmsChange.Location = New System.Drawing.Point(818, 26)
        Me.btnTargetOhmsChange.Name = "btnTargetOhmsChange"
        Me.btnTargetOhmsChange.Size = New System.Drawing.Size(39, 20)
        Me.btnTargetOhmsChange.TabIndex = 140
        Me.btnTargetOhmsChange.Text = "SET"
        Me.btnTargetOhmsChange.UseVisualStyleBackColor = True
        '
        'btnLogFileName
        '
        Me.btnLogFileName.ForeColor = System.Drawing.Color.Green
        Me.btnLogFileName.Location = New System.Drawing.Point(481, 4)
        Me.btnLogFileName.Name = "btnLogFileName"
        Me.btnLogFileName.Size = New System.Drawing.Size(112, 40)
        Me.btnLogFileName.TabIndex = 142
        Me.btnLogFileName.Text = "ENTER LOGGING" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FILE NAME"
        Me.btnLogFileName.UseVisualStyleBackColor = True
        '
        'lblTestCurrent
        '
        Me.lblTestCurrent.AutoSize = True
        Me.lblTestCurrent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTestCurrent.Location = New System.Drawing.Point(400, 22)
        Me.lblTestCurrent.Name = "lblTestCurrent"
        Me.lblTestCurrent.Size = New System.Drawing.Size(80, 16)
        Me.lblTestCurrent.TabIndex = 144
        Me.lblTestCurrent.Text = "Test Current"
        Me.lblTestCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGvalue
        '
        Me.lblGvalue.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGvalue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblGvalue.Location = New System.Drawing.Point(303, 20)
        Me.lblGvalue.Name = "lblGvalue"
        Me.lblGvalue.Size = New System.Drawing.Size(95, 19)
        Me.lblGvalue.TabIndex = 143
        Me.lblGvalue.Text = "UNKNOWN"
        Me.lblGvalue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(132, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 26)
        Me.Label3.TabIndex = 146
        Me.Label3.Text = "PIC" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "version"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(79, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 26)
        Me.Label7.TabIndex = 148
        Me.Label7.Text = "Logging" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Separator"
        '
        'cbbLoggingSeperator
        '
        Me.cbbLoggingSeperator.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "cbbLoggingSeperator", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cbbLoggingSeperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbLoggingSeperator.FormattingEnabled = True
        Me.cbbLoggingSeperator.Location = New System.Drawing.Point(3, 33)
        Me.cbbLoggingSeperator.Name = "cbbLoggingSeperator"
        Me.cbbLoggingSeperator.Size = New System.Drawing.Size(73, 21)
        Me.cbbLoggingSeperator.TabIndex = 147
        Me.cbbLoggingSeperator.Text = My.MySettings.Default.cbbLoggingSeperator
        '
        'cbbPICversion
        '
        Me.cbbPICversion.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "cbbPICversion", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cbbPICversion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbPICversion.FormattingEnabled = True
        Me.cbbPICversion.Location = New System.Drawing.Point(174, 33)
        Me.cbbPICversion.Name = "cbbPICversion"
        Me.cbbPICversion.Size = New System.Drawing.Size(49, 21)
        Me.cbbPICversion.TabIndex = 145
        Me.cbbPICversion.Text = My.MySettings.Default.cbbPICversion
        '
        'cbbReloadGraph
        '
        Me.cbbReloadGraph.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "cbbReloadGraph", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cbbReloadGraph.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbReloadGraph.FormattingEnabled = True
        Me.cbbReloadGraph.Location = New System.Drawing.Point(678, 22)
        Me.cbbReloadGraph.MaxDropDownItems = 4
        Me.cbbReloadGraph.Name = "cbbReloadGraph"
        Me.cbbReloadGraph.Size = New System.Drawing.Size(49, 21)
        Me.cbbReloadGraph.TabIndex = 138
        Me.cbbReloadGraph.Text = My.MySettings.Default.cbbReloadGraph
        '
        'cbbReloadDisk
        '
        Me.cbbReloadDisk.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "cbbReloadDisk", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cbbReloadDisk.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbReloadDisk.FormattingEnabled = True
        Me.cbbReloadDisk.Location = New System.Drawing.Point(678, 4)
        Me.cbbReloadDisk.MaxDropDownItems = 4
        Me.cbbReloadDisk.Name = "cbbReloadDisk"
        Me.cbbReloadDisk.Size = New System.Drawing.Size(49, 21)
        Me.cbbReloadDisk.TabIndex = 117
        Me.cbbReloadDisk.Text = My.MySettings.Default.cbbReloadDisk
        '
        'cbbCOMPortsRT
        '
        Me.cbbCOMPortsRT.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "cbbCOMPortRT", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cbbCOMPortsRT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbCOMPortsRT.FormattingEnabled = True
        Me.cbbCOMPortsRT.Location = New System.Drawing.Point(135, 6)
        Me.cbbCOMPortsRT.Name = "cbbCOMPortsRT"
        Me.cbbCOMPortsRT.Size = New System.Drawing.Size(88, 21)
        Me.cbbCOMPortsRT.TabIndex = 7
        Me.cbbCOMPortsRT.Text = My.MySettings.Default.cbbCOMPortRT
        '
        'frmUI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 575)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cbbLoggingSeperator)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbbPICversion)
        Me.Controls.Add(Me.lblTestCurrent)
        Me.Controls.Add(Me.lblGvalue)
        Me.Controls.Add(Me.btnLogFileName)
        Me.Controls.Add(Me.btnTargetOhmsChange)
        Me.Controls.Add(Me.txtTargetOhms)
        Me.Controls.Add(Me.cbbReloadGraph)
        Me.Controls.Add(Me.btnResetGraph)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblRlayer)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblTargetOhms)
        Me.Controls.Add(Me.lblTimePredict)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbbReloadDisk)
        Me.Controls.Add(Me.GroupBoxBIO)
        Me.Controls.Add(Me.btnPortNames)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblElapsedTime)
        Me.Controls.Add(Me.btnStopLogging)
        Me.Controls.Add(Me.btnStartLogging)
        Me.Controls.Add(Me.lblGraph)
        Me.Controls.Add(Me.lblDegreesC)
        Me.Controls.Add(Me.lblTvalue)
        Me.Controls.Add(Me.lblOhms)
        Me.Controls.Add(Me.lblRvalue)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnConnect)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.cbbCOMPortsRT)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmUI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SRM"
        Me.GroupBoxBIO.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents cbbCOMPortsRT As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SerialPortRT As System.IO.Ports.SerialPort
    Friend WithEvents lblRvalue As System.Windows.Forms.Label
    Friend WithEvents lblOhms As System.Windows.Forms.Label
    Friend WithEvents lblDegreesC As System.Windows.Forms.Label
    Friend WithEvents lblTvalue As System.Windows.Forms.Label
    Friend WithEvents sfdFileName As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnStartLogging As System.Windows.Forms.Button
    Friend WithEvents btnStopLogging As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblElapsedTime As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblGraph As System.Windows.Forms.Label
    Friend WithEvents btnPortNames As System.Windows.Forms.Button
    Friend WithEvents lblBIO As System.Windows.Forms.Label
    Friend WithEvents GroupBoxBIO As System.Windows.Forms.GroupBox
    Friend WithEvents lblBIOmax As System.Windows.Forms.Label
    Friend WithEvents cbbReloadDisk As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTimePredict As System.Windows.Forms.Label
    Friend WithEvents lblTargetOhms As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblRlayer As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnResetGraph As System.Windows.Forms.Button
    Friend WithEvents cbbReloadGraph As System.Windows.Forms.ComboBox
    Friend WithEvents txtTargetOhms As System.Windows.Forms.TextBox
    Friend WithEvents btnTargetOhmsChange As System.Windows.Forms.Button
    Friend WithEvents btnLogFileName As System.Windows.Forms.Button
    Friend WithEvents lblTestCurrent As System.Windows.Forms.Label
    Friend WithEvents lblGvalue As System.Windows.Forms.Label
    Friend WithEvents cbbPICversion As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbbLoggingSeperator As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label

End Class
