''' <summary>
''' Shows the main window and clicks each of its ten menu items in turn. After a short pump it
''' checks that the paired default form is visible, naming the item's text if not. With every window
''' opened, it checks that the main window's Label11 is hidden and proflog disabled. It then checks
''' that a second click on DIAGmenu hides the diagnostic window again. Ui.Run closes all the windows
''' afterwards.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub EachMenuItemOpensItsWindow()
        Ui.Run(Sub()
                   Forms.Form1.Show()
                   Ui.Pump(100)
                   Dim windows As New Dictionary(Of ToolStripMenuItem, Form) From {
                       {Forms.Form1.TANKSmenu, Forms.tanks}, {Forms.Form1.CUSTOMmenu, Forms.CUSTOM_TANKS},
                       {Forms.Form1.ECHOmenu, Forms.Form3}, {Forms.Form1.CALIBmenu, Forms.Calibration_Data},
                       {Forms.Form1.MINIprobe, Forms.MINI_MAIN}, {Forms.Form1.MINIcalib, Forms.calib_mini},
                       {Forms.Form1.STATUSmenu, Forms.SensorStatusForm}, {Forms.Form1.DIAGmenu, Forms.diagnostic_form},
                       {Forms.Form1.ECHOCHARTmenu, Forms.echo_form}, {Forms.Form1.TEMPmenu, Forms.temp_form}}
                   For Each item As KeyValuePair(Of ToolStripMenuItem, Form) In windows
                       item.Key.PerformClick()
                       Ui.Pump(50)
                       Assert.True(item.Value.Visible, item.Key.Text)
                   Next
                   ' What each window's closing undoes.
                   Assert.False(Forms.Form1.Label11.Visible)
                   Assert.False(Forms.Form1.proflog.Enabled)
                   ' A side window hides from its menu item again.
                   Forms.Form1.DIAGmenu.PerformClick()
                   Assert.False(Forms.diagnostic_form.Visible)
               End Sub)
    End Sub

End Class
