<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class temp_form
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(temp_form))
        Me.MSChart3 = New AxMSChart20Lib.AxMSChart
        Me.ReSize1 = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        CType(Me.MSChart3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MSChart3
        '
        Me.MSChart3.DataSource = Nothing
        Me.MSChart3.Location = New System.Drawing.Point(11, 6)
        Me.MSChart3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MSChart3.Name = "MSChart3"
        Me.MSChart3.OcxState = CType(resources.GetObject("MSChart3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSChart3.Size = New System.Drawing.Size(540, 413)
        Me.MSChart3.TabIndex = 23
        '
        'ReSize1
        '
        Me.ReSize1.About = Nothing
        Me.ReSize1.AutoCenterFormOnLoad = False
        Me.ReSize1.Enabled = True
        Me.ReSize1.HostContainer = Me
        Me.ReSize1.InitialHostContainerHeight = 464.0R
        Me.ReSize1.InitialHostContainerWidth = 567.0R
        Me.ReSize1.Tag = Nothing
        '
        'temp_form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(567, 464)
        Me.ControlBox = False
        Me.Controls.Add(Me.MSChart3)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "temp_form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "temperature graph"
        CType(Me.MSChart3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MSChart3 As AxMSChart20Lib.AxMSChart
    Friend WithEvents ReSize1 As LarcomAndYoung.Windows.Forms.ReSize
End Class
