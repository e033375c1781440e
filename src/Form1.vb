''' <summary>
''' The main window: its menu opens every window of the program, Label11 tells the selected
''' sensor's state and MSChart2 holds its level in %.
''' </summary>
Public Class Form1

    ' The probes on the RS-485 line: the folder that PROBE_LINE names, else probes beside the
    ' program.
    Friend ReadOnly probes As New RS485.ProbeLine(If(Environment.GetEnvironmentVariable("PROBE_LINE"), IO.Path.Combine(locpath, "probes")))

    ' The values of a probe's record that go into the shared module under the same names.
    Private Shared ReadOnly RecordNames() As String = {"SenFrq", "RFRQ", "Radar", "miniprobe", "SoftRev", "PROTflag", "REFtemp",
        "p_day", "p_month", "p_year", "p_srnb", "MaxT", "BURSTsav", "FILTERsav", "oilapplication", "radarRflag",
        "ETCdist", "FTCdist", "T_FEET", "T_METER",
        "f25a", "f25b", "f25c", "f25d", "f45a", "f45b", "f45c", "f45d", "f52a", "f52b", "f52c", "f52d",
        "f64a", "f64b", "f64c", "f64d", "f69a", "f69b", "f69c", "f69d", "f80a", "f80b", "f80c", "f80d",
        "f140a", "f140b", "f140c", "f140d", "ra", "rb", "r0a", "r0b", "r1a", "r1b", "switchP", "switchP0"}

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SelSID0 = CInt(SensorSelect.Value)
        Timer1.Enabled = True
    End Sub

    Private Sub SensorSelect_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SensorSelect.ValueChanged
        SelSID0 = CInt(SensorSelect.Value)
    End Sub

    Private Sub proflog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles proflog.Click
        logprof = If(proflog.Checked, 1, 0)
    End Sub

    ''' <summary>Writes an echo profile into a chart's rows; the rows past its end are blank.</summary>
    Private Sub ShowProfile(ByVal chart As AxMSChart20Lib.AxMSChart, ByVal profile() As String)
        For i As Integer = 1 To chart.RowCount
            chart.Row = i
            chart.Data = If(i <= profile.Length, profile(i - 1).Trim(), "")
        Next
    End Sub

    ''' <summary>
    ''' The data link: reads the selected probe's record into the shared module and hands on the
    ''' commands that the windows queued for it.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The sensor status scan: "Update All" asks each sensor ID from Soffset on.
        If AllSensorsStatus = 1 Then
            For i As Integer = 0 To 53
                SensorStatusForm.SENS_ID(i).Text = Soffset + i
                SensorStatusForm.SENS_ST(i).Text = If(probes.Read(Soffset + i) Is Nothing, "DOWN", "UP")
            Next
        End If

        Dim record As Dictionary(Of String, String) = probes.Read(SelSID0)
        If record Is Nothing Then
            ' The values of the last reading stay.
            Label11.Text = "SENSOR " & SelSID0 & " IS DOWN"
            Exit Sub
        End If
        SensorID = SelSID0
        For Each name As String In RecordNames
            If record.ContainsKey(name) Then
                Dim field As Reflection.FieldInfo = GetType(Module1).GetField(name)
                field.SetValue(Nothing, Convert.ChangeType(record(name), field.FieldType, Globalization.CultureInfo.InvariantCulture))
            End If
        Next
        Dim level As String = Nothing
        If record.TryGetValue("LEVEL", level) Then MSChart2.Data = level
        Label11.Text = "SENSOR " & SensorID & "   LEVEL " & MSChart2.Data & " %"
        UploadFlag = 0
        If logprof = 1 Then
            IO.File.AppendAllText(DataPath("PROFILE_LOG.TXT"), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "  ID=" & SensorID & "  LEVEL=" & MSChart2.Data & Environment.NewLine)
        End If

        ' The windows that show the record: the echo profile (unless frozen), the echo chart, the
        ' error diagnostic and the temperature graph.
        Dim profile() As String = Nothing
        If record.ContainsKey("PROFILE") Then profile = record("PROFILE").Split(","c)
        If profile IsNot Nothing AndAlso form3fl = 1 AndAlso FreezeProfile = 0 Then ShowProfile(Form3.MSChart1, profile)
        If profile IsNot Nothing AndAlso echo_form.Visible Then
            echo_form.MSChart4.RowCount = profile.Length
            ShowProfile(echo_form.MSChart4, profile)
        End If
        If diagnostic_form.Visible AndAlso record.ContainsKey("ERRORS") Then diagnostic_form.ShowErrors(CInt(record("ERRORS")))
        If temp_form.Visible Then
            With temp_form.MSChart3
                .RowCount = .RowCount + 1
                .Row = .RowCount
                .RowLabel = DateTime.Now.ToString("HH:mm:ss")
                .Data = REFtemp.ToString()
            End With
        End If

        If setpointFlag = 1 Then
            probes.Send(SensorID, "RELAY SETPOINT", PICbuf(1), PICbuf(2))
            setpointFlag = 0
        End If
        If SELEALR = 1 Then
            probes.Send(SensorID, "SELECT ALARM")
            SELEALR = 0
        End If
        If WindowOutFlag <> 0 Then
            probes.Send(SensorID, "WINDOW OUT MIN", WindowOutTimer)
            WindowOutFlag = 0
        End If
        If WindowOutFlagM <> 0 Then
            probes.Send(SensorID, "WINDOW OUT MAX", WindowOutTimerM)
            WindowOutFlagM = 0
        End If
    End Sub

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
