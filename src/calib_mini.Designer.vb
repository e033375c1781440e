<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class calib_mini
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(calib_mini))
        Me.Label1 = New System.Windows.Forms.Label
        Me.probenb = New System.Windows.Forms.Label
        Me.Sid = New System.Windows.Forms.Label
        Me.SID1 = New System.Windows.Forms.Label
        Me.FQR = New System.Windows.Forms.Label
        Me.FQR1 = New System.Windows.Forms.Label
        Me.ETD = New System.Windows.Forms.Label
        Me.ETD1 = New System.Windows.Forms.Label
        Me.FTD = New System.Windows.Forms.Label
        Me.FTD1 = New System.Windows.Forms.Label
        Me.Srev = New System.Windows.Forms.Label
        Me.Srev1 = New System.Windows.Forms.Label
        Me.PROTOC = New System.Windows.Forms.Label
        Me.sPROT = New System.Windows.Forms.Label
        Me.lecho = New System.Windows.Forms.Label
        Me.lsecho = New System.Windows.Forms.Label
        Me.TR = New System.Windows.Forms.Label
        Me.TR1 = New System.Windows.Forms.Label
        Me.FTBLANKI = New System.Windows.Forms.Label
        Me.ftbla = New System.Windows.Forms.Label
        Me.lossoflab = New System.Windows.Forms.Label
        Me.LOSSMA2 = New System.Windows.Forms.Label
        Me.MaxTmp = New System.Windows.Forms.Label
        Me.MaxTM = New System.Windows.Forms.Label
        Me.ALSETPN = New System.Windows.Forms.Label
        Me.ALSETP = New System.Windows.Forms.Label
        Me.PWburstN = New System.Windows.Forms.Label
        Me.PWburst = New System.Windows.Forms.Label
        Me.ReSize1 = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(14, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Serial Number:"
        '
        'probenb
        '
        Me.probenb.AutoSize = True
        Me.probenb.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.probenb.Location = New System.Drawing.Point(237, 26)
        Me.probenb.Name = "probenb"
        Me.probenb.Size = New System.Drawing.Size(16, 16)
        Me.probenb.TabIndex = 3
        Me.probenb.Text = "?"
        '
        'Sid
        '
        Me.Sid.AutoSize = True
        Me.Sid.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sid.Location = New System.Drawing.Point(14, 45)
        Me.Sid.Name = "Sid"
        Me.Sid.Size = New System.Drawing.Size(77, 16)
        Me.Sid.TabIndex = 4
        Me.Sid.Text = "Sensor ID: "
        '
        'SID1
        '
        Me.SID1.AutoSize = True
        Me.SID1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SID1.Location = New System.Drawing.Point(237, 45)
        Me.SID1.Name = "SID1"
        Me.SID1.Size = New System.Drawing.Size(74, 15)
        Me.SID1.TabIndex = 5
        Me.SID1.Text = "not selected"
        '
        'FQR
        '
        Me.FQR.AutoSize = True
        Me.FQR.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FQR.Location = New System.Drawing.Point(14, 64)
        Me.FQR.Name = "FQR"
        Me.FQR.Size = New System.Drawing.Size(134, 16)
        Me.FQR.TabIndex = 6
        Me.FQR.Text = "Current Frequency: "
        '
        'FQR1
        '
        Me.FQR1.AutoSize = True
        Me.FQR1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FQR1.Location = New System.Drawing.Point(237, 64)
        Me.FQR1.Name = "FQR1"
        Me.FQR1.Size = New System.Drawing.Size(16, 16)
        Me.FQR1.TabIndex = 7
        Me.FQR1.Text = "?"
        '
        'ETD
        '
        Me.ETD.AutoSize = True
        Me.ETD.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ETD.Location = New System.Drawing.Point(14, 83)
        Me.ETD.Name = "ETD"
        Me.ETD.Size = New System.Drawing.Size(110, 16)
        Me.ETD.TabIndex = 8
        Me.ETD.Text = "4 mA  Distance: "
        '
        'ETD1
        '
        Me.ETD1.AutoSize = True
        Me.ETD1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ETD1.Location = New System.Drawing.Point(237, 83)
        Me.ETD1.Name = "ETD1"
        Me.ETD1.Size = New System.Drawing.Size(16, 16)
        Me.ETD1.TabIndex = 25
        Me.ETD1.Text = "?"
        '
        'FTD
        '
        Me.FTD.AutoSize = True
        Me.FTD.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FTD.Location = New System.Drawing.Point(14, 102)
        Me.FTD.Name = "FTD"
        Me.FTD.Size = New System.Drawing.Size(117, 16)
        Me.FTD.TabIndex = 26
        Me.FTD.Text = "20 mA  Distance: "
        '
        'FTD1
        '
        Me.FTD1.AutoSize = True
        Me.FTD1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FTD1.Location = New System.Drawing.Point(237, 102)
        Me.FTD1.Name = "FTD1"
        Me.FTD1.Size = New System.Drawing.Size(16, 16)
        Me.FTD1.TabIndex = 27
        Me.FTD1.Text = "?"
        '
        'Srev
        '
        Me.Srev.AutoSize = True
        Me.Srev.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Srev.Location = New System.Drawing.Point(14, 124)
        Me.Srev.Name = "Srev"
        Me.Srev.Size = New System.Drawing.Size(147, 16)
        Me.Srev.TabIndex = 28
        Me.Srev.Text = "Probe Software Rev.: "
        '
        'Srev1
        '
        Me.Srev1.AutoSize = True
        Me.Srev1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Srev1.Location = New System.Drawing.Point(237, 124)
        Me.Srev1.Name = "Srev1"
        Me.Srev1.Size = New System.Drawing.Size(16, 16)
        Me.Srev1.TabIndex = 29
        Me.Srev1.Text = "?"
        '
        'PROTOC
        '
        Me.PROTOC.AutoSize = True
        Me.PROTOC.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PROTOC.Location = New System.Drawing.Point(14, 143)
        Me.PROTOC.Name = "PROTOC"
        Me.PROTOC.Size = New System.Drawing.Size(112, 16)
        Me.PROTOC.TabIndex = 30
        Me.PROTOC.Text = "D.Link protocol: "
        '
        'sPROT
        '
        Me.sPROT.AutoSize = True
        Me.sPROT.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sPROT.Location = New System.Drawing.Point(237, 143)
        Me.sPROT.Name = "sPROT"
        Me.sPROT.Size = New System.Drawing.Size(16, 16)
        Me.sPROT.TabIndex = 31
        Me.sPROT.Text = "?"
        '
        'lecho
        '
        Me.lecho.AutoSize = True
        Me.lecho.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lecho.Location = New System.Drawing.Point(14, 162)
        Me.lecho.Name = "lecho"
        Me.lecho.Size = New System.Drawing.Size(127, 16)
        Me.lecho.TabIndex = 32
        Me.lecho.Text = "Loss of Echo Time:"
        '
        'lsecho
        '
        Me.lsecho.AutoSize = True
        Me.lsecho.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsecho.Location = New System.Drawing.Point(237, 162)
        Me.lsecho.Name = "lsecho"
        Me.lsecho.Size = New System.Drawing.Size(16, 16)
        Me.lsecho.TabIndex = 33
        Me.lsecho.Text = "?"
        '
        'TR
        '
        Me.TR.AutoSize = True
        Me.TR.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TR.Location = New System.Drawing.Point(14, 181)
        Me.TR.Name = "TR"
        Me.TR.Size = New System.Drawing.Size(69, 16)
        Me.TR.TabIndex = 34
        Me.TR.Text = "Damping:"
        '
        'TR1
        '
        Me.TR1.AutoSize = True
        Me.TR1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TR1.Location = New System.Drawing.Point(237, 181)
        Me.TR1.Name = "TR1"
        Me.TR1.Size = New System.Drawing.Size(16, 16)
        Me.TR1.TabIndex = 35
        Me.TR1.Text = "?"
        '
        'FTBLANKI
        '
        Me.FTBLANKI.AutoSize = True
        Me.FTBLANKI.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FTBLANKI.Location = New System.Drawing.Point(14, 203)
        Me.FTBLANKI.Name = "FTBLANKI"
        Me.FTBLANKI.Size = New System.Drawing.Size(115, 16)
        Me.FTBLANKI.TabIndex = 36
        Me.FTBLANKI.Text = "20 mA  Blanking:"
        '
        'ftbla
        '
        Me.ftbla.AutoSize = True
        Me.ftbla.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ftbla.Location = New System.Drawing.Point(237, 203)
        Me.ftbla.Name = "ftbla"
        Me.ftbla.Size = New System.Drawing.Size(16, 16)
        Me.ftbla.TabIndex = 37
        Me.ftbla.Text = "?"
        '
        'lossoflab
        '
        Me.lossoflab.AutoSize = True
        Me.lossoflab.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lossoflab.Location = New System.Drawing.Point(14, 222)
        Me.lossoflab.Name = "lossoflab"
        Me.lossoflab.Size = New System.Drawing.Size(95, 16)
        Me.lossoflab.TabIndex = 38
        Me.lossoflab.Text = "Loss of Echo: "
        '
        'LOSSMA2
        '
        Me.LOSSMA2.AutoSize = True
        Me.LOSSMA2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LOSSMA2.Location = New System.Drawing.Point(237, 222)
        Me.LOSSMA2.Name = "LOSSMA2"
        Me.LOSSMA2.Size = New System.Drawing.Size(16, 16)
        Me.LOSSMA2.TabIndex = 39
        Me.LOSSMA2.Text = "?"
        '
        'MaxTmp
        '
        Me.MaxTmp.AutoSize = True
        Me.MaxTmp.Enabled = False
        Me.MaxTmp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaxTmp.Location = New System.Drawing.Point(14, 241)
        Me.MaxTmp.Name = "MaxTmp"
        Me.MaxTmp.Size = New System.Drawing.Size(79, 16)
        Me.MaxTmp.TabIndex = 40
        Me.MaxTmp.Text = "Max Temp:"
        '
        'MaxTM
        '
        Me.MaxTM.AutoSize = True
        Me.MaxTM.Enabled = False
        Me.MaxTM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaxTM.Location = New System.Drawing.Point(237, 241)
        Me.MaxTM.Name = "MaxTM"
        Me.MaxTM.Size = New System.Drawing.Size(16, 16)
        Me.MaxTM.TabIndex = 41
        Me.MaxTM.Text = "?"
        '
        'ALSETPN
        '
        Me.ALSETPN.AutoSize = True
        Me.ALSETPN.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ALSETPN.Location = New System.Drawing.Point(14, 260)
        Me.ALSETPN.Name = "ALSETPN"
        Me.ALSETPN.Size = New System.Drawing.Size(127, 16)
        Me.ALSETPN.TabIndex = 42
        Me.ALSETPN.Text = "Relay On Setpoint "
        '
        'ALSETP
        '
        Me.ALSETP.AutoSize = True
        Me.ALSETP.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ALSETP.Location = New System.Drawing.Point(237, 260)
        Me.ALSETP.Name = "ALSETP"
        Me.ALSETP.Size = New System.Drawing.Size(16, 16)
        Me.ALSETP.TabIndex = 43
        Me.ALSETP.Text = "?"
        '
        'PWburstN
        '
        Me.PWburstN.AutoSize = True
        Me.PWburstN.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PWburstN.Location = New System.Drawing.Point(14, 282)
        Me.PWburstN.Name = "PWburstN"
        Me.PWburstN.Size = New System.Drawing.Size(89, 16)
        Me.PWburstN.TabIndex = 44
        Me.PWburstN.Text = "ALARM FOR "
        '
        'PWburst
        '
        Me.PWburst.AutoSize = True
        Me.PWburst.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PWburst.Location = New System.Drawing.Point(237, 282)
        Me.PWburst.Name = "PWburst"
        Me.PWburst.Size = New System.Drawing.Size(16, 16)
        Me.PWburst.TabIndex = 45
        Me.PWburst.Text = "?"
        '
        'ReSize1
        '
        Me.ReSize1.About = Nothing
        Me.ReSize1.AutoCenterFormOnLoad = False
        Me.ReSize1.Enabled = True
        Me.ReSize1.HostContainer = Me
        Me.ReSize1.InitialHostContainerHeight = 373
        Me.ReSize1.InitialHostContainerWidth = 574
        Me.ReSize1.Tag = Nothing
        '
        'calib_mini
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(574, 373)
        Me.Controls.Add(Me.PWburst)
        Me.Controls.Add(Me.PWburstN)
        Me.Controls.Add(Me.ALSETP)
        Me.Controls.Add(Me.ALSETPN)
        Me.Controls.Add(Me.MaxTM)
        Me.Controls.Add(Me.MaxTmp)
        Me.Controls.Add(Me.LOSSMA2)
        Me.Controls.Add(Me.lossoflab)
        Me.Controls.Add(Me.ftbla)
        Me.Controls.Add(Me.FTBLANKI)
        Me.Controls.Add(Me.TR1)
        Me.Controls.Add(Me.TR)
        Me.Controls.Add(Me.lsecho)
        Me.Controls.Add(Me.lecho)
        Me.Controls.Add(Me.sPROT)
        Me.Controls.Add(Me.PROTOC)
        Me.Controls.Add(Me.Srev1)
        Me.Controls.Add(Me.Srev)
        Me.Controls.Add(Me.FTD1)
        Me.Controls.Add(Me.FTD)
        Me.Controls.Add(Me.ETD1)
        Me.Controls.Add(Me.ETD)
        Me.Controls.Add(Me.FQR1)
        Me.Controls.Add(Me.FQR)
        Me.Controls.Add(Me.SID1)
        Me.Controls.Add(Me.Sid)
        Me.Controls.Add(Me.probenb)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "calib_mini"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Calibration Data "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents probenb As System.Windows.Forms.Label
    Friend WithEvents Sid As System.Windows.Forms.Label
    Friend WithEvents SID1 As System.Windows.Forms.Label
    Friend WithEvents FQR As System.Windows.Forms.Label
    Friend WithEvents FQR1 As System.Windows.Forms.Label
    Friend WithEvents ETD As System.Windows.Forms.Label
    Friend WithEvents ETD1 As System.Windows.Forms.Label
    Friend WithEvents FTD As System.Windows.Forms.Label
    Friend WithEvents FTD1 As System.Windows.Forms.Label
    Friend WithEvents Srev As System.Windows.Forms.Label
    Friend WithEvents Srev1 As System.Windows.Forms.Label
    Friend WithEvents PROTOC As System.Windows.Forms.Label
    Friend WithEvents sPROT As System.Windows.Forms.Label
    Friend WithEvents lecho As System.Windows.Forms.Label
    Friend WithEvents lsecho As System.Windows.Forms.Label
    Friend WithEvents TR As System.Windows.Forms.Label
    Friend WithEvents TR1 As System.Windows.Forms.Label
    Friend WithEvents FTBLANKI As System.Windows.Forms.Label
    Friend WithEvents ftbla As System.Windows.Forms.Label
    Friend WithEvents lossoflab As System.Windows.Forms.Label
    Friend WithEvents LOSSMA2 As System.Windows.Forms.Label
    Friend WithEvents MaxTmp As System.Windows.Forms.Label
    Friend WithEvents MaxTM As System.Windows.Forms.Label
    Friend WithEvents ALSETPN As System.Windows.Forms.Label
    Friend WithEvents ALSETP As System.Windows.Forms.Label
    Friend WithEvents PWburstN As System.Windows.Forms.Label
    Friend WithEvents PWburst As System.Windows.Forms.Label
    Friend WithEvents ReSize1 As LarcomAndYoung.Windows.Forms.ReSize
End Class
