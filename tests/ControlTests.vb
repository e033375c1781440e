''' <summary>
''' Drives the echo-profile window (Form3) and the resizable temp_form with simulated clicks and
''' size changes, inside Ui.Run. Each test first sets the program's shared globals (Radar, SenFrq,
''' f64a, f64b, r0a, the WindowOut timers, and others), because the window reads them when it turns
''' counts into distances. The two echo tests click the chart centre and compare the label texts
''' with feet, inches and metres worked out in the test. The resize test checks that doubling the
''' client size roughly doubles a chart's bounds.
''' </summary>
Public Class ControlTests

    <Fact>
    Public Sub EchoProfileClickGivesTheDistancesOfTheRowClicked()
        Ui.Run(Sub()
                   ' With f64b at 0 the click reads with no offset, so markerD is just point times
                   ' 72.
                   Radar = 0 : mini_flg = 0 : miniprobe = 0 : SenFrq = 64 : switchP = 0
                   f64a = 72 : f64b = 0 : WindowOutTimer = 0 : WindowOutTimerM = 0
                   Dim w As PROBE_GATEWAY.Form3 = Forms.Form3
                   w.Show()
                   Ui.Pump(50)
                   Dim point As Integer
                   AddHandler w.MSChart1.PointSelected, Sub(s, e) point = e.dataPoint
                   Ui.Raise(w.MSChart1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, w.MSChart1.Width \ 2, w.MSChart1.Height \ 2, 0))
                   ' A row is 72 counts, and a = 72 makes it one inch.
                   Assert.InRange(point, 300, 400)
                   Assert.Equal(point * 72, markerD)
                   ' The inches part is point mod 12, kept as a Double for the "0.0" format: point
                   ' 350 gives 29 feet 2.0 inches and 8.890 m.
                   Dim inches As Double = point - (point \ 12) * 12
                   Assert.Equal("distance to selected point = " & (point \ 12) & " feet " & inches.ToString("0.0") & " inches   " & (point * 0.0254).ToString("0.000") & " m ", w.Label1.Text)
                   ' Both WindowOut timers are 0, so the min and max labels show zero distance.
                   Assert.Equal("WindowOutMin: 0 feet 0.0 inches   0.000 m ", w.Label2.Text)
                   Assert.Equal("WindowOutMax: 0 feet 0.0 inches   0.000 m ", w.Label3.Text)
                   ' Whole feet are cut, not rounded: 0.3 inch short of a foot is 11.7 inches.
                   f64b = 72 * (point Mod 12) + 21.6F
                   Ui.Raise(w.MSChart1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, w.MSChart1.Width \ 2, w.MSChart1.Height \ 2, 0))
                   Assert.StartsWith("distance to selected point = " & (point \ 12 - 1) & " feet 11.7 inches", w.Label1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub RadarEchoProfileConvertsTheLimitsWithTheSegmentOfTheMarker()
        Ui.Run(Sub()
                   Radar = 1 : radarRflag = 1 : mini_flg = 0 : miniprobe = 0 : SoftRev = 10
                   ' With r0a 54 and r0b 0, the expected labels are 540/54 = 10 inches (0.254 m)
                   ' and 1080/54 = 20 inches, 1 foot 8 inches (0.508 m).
                   switchP = 100000 : r0a = 54 : r0b = 0 : ra = 0 : rb = 0
                   WindowOutTimer = 540 : WindowOutTimerM = 1080
                   Dim w As PROBE_GATEWAY.Form3 = Forms.Form3
                   w.Show()
                   Ui.Pump(50)
                   Ui.Raise(w.MSChart1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, w.MSChart1.Width \ 2, w.MSChart1.Height \ 2, 0))
                   Assert.Equal("WindowOutMin: 0 feet 10.0 inches   0.254 m ", w.Label2.Text)
                   Assert.Equal("WindowOutMax: 1 feet 8.0 inches   0.508 m ", w.Label3.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ResizingAWindowRescalesItsControls()
        Ui.Run(Sub()
                   Dim w As PROBE_GATEWAY.temp_form = Forms.temp_form
                   w.Show()
                   ' The size is set and pumped first, so the bounds read next are those at 567 by
                   ' 464, not at whatever size the form opened with.
                   w.ClientSize = New Drawing.Size(567, 464)
                   Ui.Pump(50)
                   Dim before As Drawing.Rectangle = w.MSChart3.Bounds
                   w.ClientSize = New Drawing.Size(567 * 2, 464 * 2)
                   Ui.Pump(50)
                   ' The ±2 pixel margin allows for rounding each bound to whole pixels at both
                   ' sizes.
                   Assert.InRange(w.MSChart3.Width, before.Width * 2 - 2, before.Width * 2 + 2)
                   Assert.InRange(w.MSChart3.Top, before.Top * 2 - 2, before.Top * 2 + 2)
               End Sub)
    End Sub

End Class
