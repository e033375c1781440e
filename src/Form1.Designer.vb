<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.TANKSmenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CUSTOMmenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ECHOmenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CALIBmenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MINImenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MINIprobe = New System.Windows.Forms.ToolStripMenuItem()
        Me.MINIcalib = New System.Windows.Forms.ToolStripMenuItem()
        Me.STATUSmenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.VIEWmenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DIAGmenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ECHOCHARTmenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TEMPmenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.proflog = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SensorSelect = New System.Windows.Forms.NumericUpDown()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MSChart2 = New AxMSChart20Lib.AxMSChart()
        Me.ReSize1 = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.MenuStrip1.SuspendLayout()
        CType(Me.MSChart2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SensorSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TANKSmenu, Me.CUSTOMmenu, Me.ECHOmenu, Me.CALIBmenu, Me.MINImenu, Me.STATUSmenu, Me.VIEWmenu, Me.proflog})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1000, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'TANKSmenu
        '
        Me.TANKSmenu.Name = "TANKSmenu"
        Me.TANKSmenu.Text = "TANKS"
        '
        'CUSTOMmenu
        '
        Me.CUSTOMmenu.Name = "CUSTOMmenu"
        Me.CUSTOMmenu.Text = "CUSTOM TANKS"
        '
        'ECHOmenu
        '
        Me.ECHOmenu.Name = "ECHOmenu"
        Me.ECHOmenu.Text = "ECHO PROFILE"
        '
        'CALIBmenu
        '
        Me.CALIBmenu.Name = "CALIBmenu"
        Me.CALIBmenu.Text = "CALIBRATION DATA"
        '
        'MINImenu
        '
        Me.MINImenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MINIprobe, Me.MINIcalib})
        Me.MINImenu.Name = "MINImenu"
        Me.MINImenu.Text = "MINI PROBE"
        '
        'MINIprobe
        '
        Me.MINIprobe.Name = "MINIprobe"
        Me.MINIprobe.Text = "MINI PROBE"
        '
        'MINIcalib
        '
        Me.MINIcalib.Name = "MINIcalib"
        Me.MINIcalib.Text = "MINI PROBE CALIBRATION"
        '
        'STATUSmenu
        '
        Me.STATUSmenu.Name = "STATUSmenu"
        Me.STATUSmenu.Text = "SENSOR STATUS"
        '
        'VIEWmenu
        '
        Me.VIEWmenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DIAGmenu, Me.ECHOCHARTmenu, Me.TEMPmenu})
        Me.VIEWmenu.Name = "VIEWmenu"
        Me.VIEWmenu.Text = "VIEW"
        '
        'DIAGmenu
        '
        Me.DIAGmenu.CheckOnClick = True
        Me.DIAGmenu.Name = "DIAGmenu"
        Me.DIAGmenu.Text = "ERROR DIAGNOSTIC"
        '
        'ECHOCHARTmenu
        '
        Me.ECHOCHARTmenu.CheckOnClick = True
        Me.ECHOCHARTmenu.Name = "ECHOCHARTmenu"
        Me.ECHOCHARTmenu.Text = "ECHO CHART"
        '
        'TEMPmenu
        '
        Me.TEMPmenu.CheckOnClick = True
        Me.TEMPmenu.Name = "TEMPmenu"
        Me.TEMPmenu.Text = "TEMPERATURE GRAPH"
        '
        'proflog
        '
        Me.proflog.CheckOnClick = True
        Me.proflog.Name = "proflog"
        Me.proflog.Text = "PROFILE LOGGING"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(232, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(560, 30)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "no sensor selected"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "SENSOR ID"
        '
        'SensorSelect
        '
        Me.SensorSelect.Location = New System.Drawing.Point(90, 44)
        Me.SensorSelect.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.SensorSelect.Name = "SensorSelect"
        Me.SensorSelect.Size = New System.Drawing.Size(60, 20)
        Me.SensorSelect.TabIndex = 4
        Me.SensorSelect.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'MSChart2
        '
        Me.MSChart2.DataSource = Nothing
        Me.MSChart2.Location = New System.Drawing.Point(12, 80)
        Me.MSChart2.Name = "MSChart2"
        Me.MSChart2.OcxState = CType(resources.GetObject("MSChart2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSChart2.Size = New System.Drawing.Size(976, 440)
        Me.MSChart2.TabIndex = 2
        '
        'ReSize1
        '
        Me.ReSize1.About = Nothing
        Me.ReSize1.AutoCenterFormOnLoad = False
        Me.ReSize1.Enabled = True
        Me.ReSize1.HostContainer = Me
        Me.ReSize1.InitialHostContainerHeight = 532.0R
        Me.ReSize1.InitialHostContainerWidth = 1000.0R
        Me.ReSize1.Tag = Nothing
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 532)
        Me.Controls.Add(Me.SensorSelect)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MSChart2)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "PROBE GATEWAY"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.MSChart2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SensorSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents TANKSmenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CUSTOMmenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ECHOmenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CALIBmenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MINImenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MINIprobe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MINIcalib As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents STATUSmenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VIEWmenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DIAGmenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ECHOCHARTmenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TEMPmenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents proflog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SensorSelect As System.Windows.Forms.NumericUpDown
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MSChart2 As AxMSChart20Lib.AxMSChart
    Friend WithEvents ReSize1 As LarcomAndYoung.Windows.Forms.ReSize
End Class
