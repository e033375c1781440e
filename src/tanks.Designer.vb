<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class tanks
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(tanks))
        Me.StandardControl1 = New SymbolFactoryDotNet.StandardControl()
        Me.StandardControl2 = New SymbolFactoryDotNet.StandardControl()
        Me.StandardControl3 = New SymbolFactoryDotNet.StandardControl()
        Me.StandardControl4 = New SymbolFactoryDotNet.StandardControl()
        Me.StandardControl5 = New SymbolFactoryDotNet.StandardControl()
        Me.StandardControl6 = New SymbolFactoryDotNet.StandardControl()
        Me.StandardControl7 = New SymbolFactoryDotNet.StandardControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ReSize1 = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.StandardControl8 = New SymbolFactoryDotNet.StandardControl()
        CType(Me.StandardControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StandardControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StandardControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StandardControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StandardControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StandardControl6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StandardControl7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StandardControl8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StandardControl1
        '
        Me.StandardControl1.AnalogIntValue1 = CType(0, Short)
        Me.StandardControl1.AnalogValue1 = 0
        Me.StandardControl1.BackColor = System.Drawing.Color.Transparent
        Me.StandardControl1.BackStyle = SymbolFactoryNetEngine.BackStyleOptions.Transparent
        Me.StandardControl1.BandsCollection.Add(New SymbolFactoryNetEngine.Band(90.0R, 90, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Red, "Band1"))
        Me.StandardControl1.BandsCollection.Add(New SymbolFactoryNetEngine.Band(80.0R, 80, False, SymbolFactoryNetEngine.BandStyleOptions.HighlightText, System.Drawing.Color.Yellow, "Band2"))
        Me.StandardControl1.BandsCollection.Add(New SymbolFactoryNetEngine.Band(70.0R, 70, False, SymbolFactoryNetEngine.BandStyleOptions.Darker, System.Drawing.Color.Green, "Band3"))
        Me.StandardControl1.BandsCollection.Add(New SymbolFactoryNetEngine.Band(50.0R, 50, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Yellow, "Band4"))
        Me.StandardControl1.BandsCollection.Add(New SymbolFactoryNetEngine.Band(30.0R, 30, False, SymbolFactoryNetEngine.BandStyleOptions.Highlight, System.Drawing.Color.Red, "Band5"))
        Me.StandardControl1.BandsCollection.Add(New SymbolFactoryNetEngine.Band(20.0R, 20, False, SymbolFactoryNetEngine.BandStyleOptions.OutsideFrameHighlight, System.Drawing.Color.Yellow, "Band6"))
        Me.StandardControl1.BandsCollection.Add(New SymbolFactoryNetEngine.Band(0.0R, 0, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Red, "Band7"))
        Me.StandardControl1.BlinkColor = System.Drawing.Color.Red
        Me.StandardControl1.Category = "1TANK.cat2"
        Me.StandardControl1.DebugData = New SymbolFactoryDotNet.DebugClass(resources.GetString("StandardControl1.DebugData"))
        Me.StandardControl1.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.StandardControl1.Location = New System.Drawing.Point(14, 55)
        Me.StandardControl1.Name = "StandardControl1"
        Me.StandardControl1.Size = New System.Drawing.Size(285, 186)
        Me.StandardControl1.SymbolHandle = CType(349796136, Long)
        Me.StandardControl1.TabIndex = 0
        '
        'StandardControl2
        '
        Me.StandardControl2.AnalogIntValue1 = CType(0, Short)
        Me.StandardControl2.AnalogValue1 = 0
        Me.StandardControl2.BackColor = System.Drawing.Color.Transparent
        Me.StandardControl2.BackStyle = SymbolFactoryNetEngine.BackStyleOptions.Transparent
        Me.StandardControl2.BandsCollection.Add(New SymbolFactoryNetEngine.Band(90.0R, 90, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Red, "Band1"))
        Me.StandardControl2.BandsCollection.Add(New SymbolFactoryNetEngine.Band(80.0R, 80, False, SymbolFactoryNetEngine.BandStyleOptions.HighlightText, System.Drawing.Color.Yellow, "Band2"))
        Me.StandardControl2.BandsCollection.Add(New SymbolFactoryNetEngine.Band(70.0R, 70, False, SymbolFactoryNetEngine.BandStyleOptions.Darker, System.Drawing.Color.Green, "Band3"))
        Me.StandardControl2.BandsCollection.Add(New SymbolFactoryNetEngine.Band(50.0R, 50, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Yellow, "Band4"))
        Me.StandardControl2.BandsCollection.Add(New SymbolFactoryNetEngine.Band(30.0R, 30, False, SymbolFactoryNetEngine.BandStyleOptions.Highlight, System.Drawing.Color.Red, "Band5"))
        Me.StandardControl2.BandsCollection.Add(New SymbolFactoryNetEngine.Band(20.0R, 20, False, SymbolFactoryNetEngine.BandStyleOptions.OutsideFrameHighlight, System.Drawing.Color.Yellow, "Band6"))
        Me.StandardControl2.BandsCollection.Add(New SymbolFactoryNetEngine.Band(0.0R, 0, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Red, "Band7"))
        Me.StandardControl2.BlinkColor = System.Drawing.Color.Red
        Me.StandardControl2.Category = "1TANK.cat2"
        Me.StandardControl2.DebugData = New SymbolFactoryDotNet.DebugClass(resources.GetString("StandardControl2.DebugData"))
        Me.StandardControl2.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.StandardControl2.Location = New System.Drawing.Point(305, 24)
        Me.StandardControl2.Name = "StandardControl2"
        Me.StandardControl2.Size = New System.Drawing.Size(141, 217)
        Me.StandardControl2.SymbolHandle = CType(696850515, Long)
        Me.StandardControl2.TabIndex = 2
        '
        'StandardControl3
        '
        Me.StandardControl3.AnalogIntValue1 = CType(0, Short)
        Me.StandardControl3.AnalogValue1 = 0
        Me.StandardControl3.BackColor = System.Drawing.Color.Transparent
        Me.StandardControl3.BackStyle = SymbolFactoryNetEngine.BackStyleOptions.Transparent
        Me.StandardControl3.BandsCollection.Add(New SymbolFactoryNetEngine.Band(90.0R, 90, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Red, "Band1"))
        Me.StandardControl3.BandsCollection.Add(New SymbolFactoryNetEngine.Band(80.0R, 80, False, SymbolFactoryNetEngine.BandStyleOptions.HighlightText, System.Drawing.Color.Yellow, "Band2"))
        Me.StandardControl3.BandsCollection.Add(New SymbolFactoryNetEngine.Band(70.0R, 70, False, SymbolFactoryNetEngine.BandStyleOptions.Darker, System.Drawing.Color.Green, "Band3"))
        Me.StandardControl3.BandsCollection.Add(New SymbolFactoryNetEngine.Band(50.0R, 50, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Yellow, "Band4"))
        Me.StandardControl3.BandsCollection.Add(New SymbolFactoryNetEngine.Band(30.0R, 30, False, SymbolFactoryNetEngine.BandStyleOptions.Highlight, System.Drawing.Color.Red, "Band5"))
        Me.StandardControl3.BandsCollection.Add(New SymbolFactoryNetEngine.Band(20.0R, 20, False, SymbolFactoryNetEngine.BandStyleOptions.OutsideFrameHighlight, System.Drawing.Color.Yellow, "Band6"))
        Me.StandardControl3.BandsCollection.Add(New SymbolFactoryNetEngine.Band(0.0R, 0, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Red, "Band7"))
        Me.StandardControl3.BlinkColor = System.Drawing.Color.Red
        Me.StandardControl3.Category = "1TANK.cat2"
        Me.StandardControl3.DebugData = New SymbolFactoryDotNet.DebugClass(resources.GetString("StandardControl3.DebugData"))
        Me.StandardControl3.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.StandardControl3.Location = New System.Drawing.Point(462, 55)
        Me.StandardControl3.Name = "StandardControl3"
        Me.StandardControl3.Size = New System.Drawing.Size(171, 173)
        Me.StandardControl3.SymbolHandle = CType(981481207, Long)
        Me.StandardControl3.TabIndex = 4
        '
        'StandardControl4
        '
        Me.StandardControl4.AnalogIntValue1 = CType(0, Short)
        Me.StandardControl4.AnalogValue1 = 0
        Me.StandardControl4.BackColor = System.Drawing.Color.Transparent
        Me.StandardControl4.BackStyle = SymbolFactoryNetEngine.BackStyleOptions.Transparent
        Me.StandardControl4.BandsCollection.Add(New SymbolFactoryNetEngine.Band(90.0R, 90, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Red, "Band1"))
        Me.StandardControl4.BandsCollection.Add(New SymbolFactoryNetEngine.Band(80.0R, 80, False, SymbolFactoryNetEngine.BandStyleOptions.HighlightText, System.Drawing.Color.Yellow, "Band2"))
        Me.StandardControl4.BandsCollection.Add(New SymbolFactoryNetEngine.Band(70.0R, 70, False, SymbolFactoryNetEngine.BandStyleOptions.Darker, System.Drawing.Color.Green, "Band3"))
        Me.StandardControl4.BandsCollection.Add(New SymbolFactoryNetEngine.Band(50.0R, 50, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Yellow, "Band4"))
        Me.StandardControl4.BandsCollection.Add(New SymbolFactoryNetEngine.Band(30.0R, 30, False, SymbolFactoryNetEngine.BandStyleOptions.Highlight, System.Drawing.Color.Red, "Band5"))
        Me.StandardControl4.BandsCollection.Add(New SymbolFactoryNetEngine.Band(20.0R, 20, False, SymbolFactoryNetEngine.BandStyleOptions.OutsideFrameHighlight, System.Drawing.Color.Yellow, "Band6"))
        Me.StandardControl4.BandsCollection.Add(New SymbolFactoryNetEngine.Band(0.0R, 0, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Red, "Band7"))
        Me.StandardControl4.BlinkColor = System.Drawing.Color.Red
        Me.StandardControl4.Category = "1TANK.cat2"
        Me.StandardControl4.DebugData = New SymbolFactoryDotNet.DebugClass(resources.GetString("StandardControl4.DebugData"))
        Me.StandardControl4.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.StandardControl4.Location = New System.Drawing.Point(640, 55)
        Me.StandardControl4.Name = "StandardControl4"
        Me.StandardControl4.Size = New System.Drawing.Size(141, 140)
        Me.StandardControl4.SymbolHandle = CType(1910091724, Long)
        Me.StandardControl4.TabIndex = 6
        '
        'StandardControl5
        '
        Me.StandardControl5.AnalogIntValue1 = CType(0, Short)
        Me.StandardControl5.AnalogValue1 = 0
        Me.StandardControl5.BackColor = System.Drawing.Color.Transparent
        Me.StandardControl5.BackStyle = SymbolFactoryNetEngine.BackStyleOptions.Transparent
        Me.StandardControl5.BandsCollection.Add(New SymbolFactoryNetEngine.Band(90.0R, 90, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Red, "Band1"))
        Me.StandardControl5.BandsCollection.Add(New SymbolFactoryNetEngine.Band(80.0R, 80, False, SymbolFactoryNetEngine.BandStyleOptions.HighlightText, System.Drawing.Color.Yellow, "Band2"))
        Me.StandardControl5.BandsCollection.Add(New SymbolFactoryNetEngine.Band(70.0R, 70, False, SymbolFactoryNetEngine.BandStyleOptions.Darker, System.Drawing.Color.Green, "Band3"))
        Me.StandardControl5.BandsCollection.Add(New SymbolFactoryNetEngine.Band(50.0R, 50, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Yellow, "Band4"))
        Me.StandardControl5.BandsCollection.Add(New SymbolFactoryNetEngine.Band(30.0R, 30, False, SymbolFactoryNetEngine.BandStyleOptions.Highlight, System.Drawing.Color.Red, "Band5"))
        Me.StandardControl5.BandsCollection.Add(New SymbolFactoryNetEngine.Band(20.0R, 20, False, SymbolFactoryNetEngine.BandStyleOptions.OutsideFrameHighlight, System.Drawing.Color.Yellow, "Band6"))
        Me.StandardControl5.BandsCollection.Add(New SymbolFactoryNetEngine.Band(0.0R, 0, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Red, "Band7"))
        Me.StandardControl5.BlinkColor = System.Drawing.Color.Red
        Me.StandardControl5.Category = "1TANK.cat2"
        Me.StandardControl5.DebugData = New SymbolFactoryDotNet.DebugClass(resources.GetString("StandardControl5.DebugData"))
        Me.StandardControl5.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.StandardControl5.Location = New System.Drawing.Point(847, 61)
        Me.StandardControl5.Name = "StandardControl5"
        Me.StandardControl5.Size = New System.Drawing.Size(175, 167)
        Me.StandardControl5.SymbolHandle = CType(1646648943, Long)
        Me.StandardControl5.TabIndex = 8
        '
        'StandardControl6
        '
        Me.StandardControl6.AnalogIntValue1 = CType(0, Short)
        Me.StandardControl6.AnalogValue1 = 0
        Me.StandardControl6.BackColor = System.Drawing.Color.Transparent
        Me.StandardControl6.BackStyle = SymbolFactoryNetEngine.BackStyleOptions.Transparent
        Me.StandardControl6.BandsCollection.Add(New SymbolFactoryNetEngine.Band(90.0R, 90, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Red, "Band1"))
        Me.StandardControl6.BandsCollection.Add(New SymbolFactoryNetEngine.Band(80.0R, 80, False, SymbolFactoryNetEngine.BandStyleOptions.HighlightText, System.Drawing.Color.Yellow, "Band2"))
        Me.StandardControl6.BandsCollection.Add(New SymbolFactoryNetEngine.Band(70.0R, 70, False, SymbolFactoryNetEngine.BandStyleOptions.Darker, System.Drawing.Color.Green, "Band3"))
        Me.StandardControl6.BandsCollection.Add(New SymbolFactoryNetEngine.Band(50.0R, 50, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Yellow, "Band4"))
        Me.StandardControl6.BandsCollection.Add(New SymbolFactoryNetEngine.Band(30.0R, 30, False, SymbolFactoryNetEngine.BandStyleOptions.Highlight, System.Drawing.Color.Red, "Band5"))
        Me.StandardControl6.BandsCollection.Add(New SymbolFactoryNetEngine.Band(20.0R, 20, False, SymbolFactoryNetEngine.BandStyleOptions.OutsideFrameHighlight, System.Drawing.Color.Yellow, "Band6"))
        Me.StandardControl6.BandsCollection.Add(New SymbolFactoryNetEngine.Band(0.0R, 0, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Red, "Band7"))
        Me.StandardControl6.BlinkColor = System.Drawing.Color.Red
        Me.StandardControl6.Category = "1TANK.cat2"
        Me.StandardControl6.DebugData = New SymbolFactoryDotNet.DebugClass(resources.GetString("StandardControl6.DebugData"))
        Me.StandardControl6.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.StandardControl6.Location = New System.Drawing.Point(77, 305)
        Me.StandardControl6.Name = "StandardControl6"
        Me.StandardControl6.Size = New System.Drawing.Size(141, 140)
        Me.StandardControl6.SymbolHandle = CType(2083937706, Long)
        Me.StandardControl6.TabIndex = 10
        '
        'StandardControl7
        '
        Me.StandardControl7.AnalogIntValue1 = CType(0, Short)
        Me.StandardControl7.AnalogValue1 = 0
        Me.StandardControl7.BackColor = System.Drawing.Color.Transparent
        Me.StandardControl7.BackStyle = SymbolFactoryNetEngine.BackStyleOptions.Transparent
        Me.StandardControl7.BandsCollection.Add(New SymbolFactoryNetEngine.Band(90.0R, 90, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Red, "Band1"))
        Me.StandardControl7.BandsCollection.Add(New SymbolFactoryNetEngine.Band(80.0R, 80, False, SymbolFactoryNetEngine.BandStyleOptions.HighlightText, System.Drawing.Color.Yellow, "Band2"))
        Me.StandardControl7.BandsCollection.Add(New SymbolFactoryNetEngine.Band(70.0R, 70, False, SymbolFactoryNetEngine.BandStyleOptions.Darker, System.Drawing.Color.Green, "Band3"))
        Me.StandardControl7.BandsCollection.Add(New SymbolFactoryNetEngine.Band(50.0R, 50, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Yellow, "Band4"))
        Me.StandardControl7.BandsCollection.Add(New SymbolFactoryNetEngine.Band(30.0R, 30, False, SymbolFactoryNetEngine.BandStyleOptions.Highlight, System.Drawing.Color.Red, "Band5"))
        Me.StandardControl7.BandsCollection.Add(New SymbolFactoryNetEngine.Band(20.0R, 20, False, SymbolFactoryNetEngine.BandStyleOptions.OutsideFrameHighlight, System.Drawing.Color.Yellow, "Band6"))
        Me.StandardControl7.BandsCollection.Add(New SymbolFactoryNetEngine.Band(0.0R, 0, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Red, "Band7"))
        Me.StandardControl7.BlinkColor = System.Drawing.Color.Red
        Me.StandardControl7.Category = "1TANK.cat2"
        Me.StandardControl7.DebugData = New SymbolFactoryDotNet.DebugClass(resources.GetString("StandardControl7.DebugData"))
        Me.StandardControl7.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.StandardControl7.Location = New System.Drawing.Point(262, 303)
        Me.StandardControl7.Name = "StandardControl7"
        Me.StandardControl7.Size = New System.Drawing.Size(141, 140)
        Me.StandardControl7.SymbolHandle = CType(557447170, Long)
        Me.StandardControl7.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(358, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(288, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "SELECT TANK / DOUBLE CLICK ON PICTURE"
        '
        'ReSize1
        '
        Me.ReSize1.About = Nothing
        Me.ReSize1.AutoCenterFormOnLoad = False
        Me.ReSize1.Enabled = True
        Me.ReSize1.HostContainer = Me
        Me.ReSize1.InitialHostContainerHeight = 703.0R
        Me.ReSize1.InitialHostContainerWidth = 1097.0R
        Me.ReSize1.Tag = Nothing
        '
        'StandardControl8
        '
        Me.StandardControl8.AnalogIntValue1 = CType(0, Short)
        Me.StandardControl8.AnalogValue1 = 0
        Me.StandardControl8.BackColor = System.Drawing.Color.Transparent
        Me.StandardControl8.BackStyle = SymbolFactoryNetEngine.BackStyleOptions.Transparent
        Me.StandardControl8.BandsCollection.Add(New SymbolFactoryNetEngine.Band(90.0R, 90, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Red, "Band1"))
        Me.StandardControl8.BandsCollection.Add(New SymbolFactoryNetEngine.Band(80.0R, 80, False, SymbolFactoryNetEngine.BandStyleOptions.HighlightText, System.Drawing.Color.Yellow, "Band2"))
        Me.StandardControl8.BandsCollection.Add(New SymbolFactoryNetEngine.Band(70.0R, 70, False, SymbolFactoryNetEngine.BandStyleOptions.Darker, System.Drawing.Color.Green, "Band3"))
        Me.StandardControl8.BandsCollection.Add(New SymbolFactoryNetEngine.Band(50.0R, 50, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Yellow, "Band4"))
        Me.StandardControl8.BandsCollection.Add(New SymbolFactoryNetEngine.Band(30.0R, 30, False, SymbolFactoryNetEngine.BandStyleOptions.Highlight, System.Drawing.Color.Red, "Band5"))
        Me.StandardControl8.BandsCollection.Add(New SymbolFactoryNetEngine.Band(20.0R, 20, False, SymbolFactoryNetEngine.BandStyleOptions.OutsideFrameHighlight, System.Drawing.Color.Yellow, "Band6"))
        Me.StandardControl8.BandsCollection.Add(New SymbolFactoryNetEngine.Band(0.0R, 0, False, SymbolFactoryNetEngine.BandStyleOptions.Line, System.Drawing.Color.Red, "Band7"))
        Me.StandardControl8.BlinkColor = System.Drawing.Color.Red
        Me.StandardControl8.Category = "1TANK.cat2"
        Me.StandardControl8.DebugData = New SymbolFactoryDotNet.DebugClass(resources.GetString("StandardControl8.DebugData"))
        Me.StandardControl8.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.StandardControl8.Location = New System.Drawing.Point(471, 285)
        Me.StandardControl8.Name = "StandardControl8"
        Me.StandardControl8.Size = New System.Drawing.Size(121, 160)
        Me.StandardControl8.SymbolHandle = CType(568890629, Long)
        Me.StandardControl8.TabIndex = 14
        '
        'tanks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1097, 703)
        Me.Controls.Add(Me.StandardControl8)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.StandardControl7)
        Me.Controls.Add(Me.StandardControl6)
        Me.Controls.Add(Me.StandardControl5)
        Me.Controls.Add(Me.StandardControl4)
        Me.Controls.Add(Me.StandardControl3)
        Me.Controls.Add(Me.StandardControl2)
        Me.Controls.Add(Me.StandardControl1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "tanks"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "TANKS"
        Me.TopMost = True
        CType(Me.StandardControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StandardControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StandardControl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StandardControl4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StandardControl5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StandardControl6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StandardControl7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StandardControl8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StandardControl1 As SymbolFactoryDotNet.StandardControl
    Friend WithEvents StandardControl2 As SymbolFactoryDotNet.StandardControl
    Friend WithEvents StandardControl3 As SymbolFactoryDotNet.StandardControl
    Friend WithEvents StandardControl4 As SymbolFactoryDotNet.StandardControl
    Friend WithEvents StandardControl5 As SymbolFactoryDotNet.StandardControl
    Friend WithEvents StandardControl6 As SymbolFactoryDotNet.StandardControl
    Friend WithEvents StandardControl7 As SymbolFactoryDotNet.StandardControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ReSize1 As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents StandardControl8 As SymbolFactoryDotNet.StandardControl
End Class
