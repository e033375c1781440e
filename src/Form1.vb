''' <summary>
''' The main window: its menu opens every window of the program, Label11 tells the selected
''' sensor's state and MSChart2 holds its level in %.
''' </summary>
Public Class Form1

    Private Sub TANKSmenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TANKSmenu.Click
        tanks.Show()
        tanks.Activate()
    End Sub

    Private Sub CUSTOMmenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CUSTOMmenu.Click
        CUSTOM_TANKS.Show()
        CUSTOM_TANKS.Activate()
    End Sub

    Private Sub ECHOmenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ECHOmenu.Click
        ' Form3_FormClosing undoes this.
        EchoProfile = 0
        Label11.Visible = False
        Form3.Show()
        Form3.Activate()
    End Sub

    Private Sub CALIBmenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CALIBmenu.Click
        Calibration_Data.Show()
        Calibration_Data.Activate()
    End Sub

    Private Sub MINIprobe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MINIprobe.Click
        ' MINI_MAIN_FormClosing enables proflog again.
        proflog.Enabled = False
        MINI_MAIN.Show()
        MINI_MAIN.Activate()
    End Sub

    Private Sub MINIcalib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MINIcalib.Click
        calib_mini.Show()
        calib_mini.Activate()
    End Sub

    Private Sub STATUSmenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles STATUSmenu.Click
        ' EXIT restores Soffset from SaveSoffset.
        SaveSoffset = Soffset
        SensorStatusForm.Show()
        SensorStatusForm.Activate()
    End Sub

    ' The three side windows have no close box: their menu items show and hide them.
    Private Sub DIAGmenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DIAGmenu.Click
        diagnostic_form.Visible = DIAGmenu.Checked
    End Sub

    Private Sub ECHOCHARTmenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ECHOCHARTmenu.Click
        echo_form.Visible = ECHOCHARTmenu.Checked
    End Sub

    Private Sub TEMPmenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TEMPmenu.Click
        temp_form.Visible = TEMPmenu.Checked
    End Sub

End Class
