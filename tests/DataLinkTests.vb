Imports System.IO
Imports SymbolFactoryDotNet

Public Class DataLinkTests

    <Fact>
    Public Sub TheSelectedProbesLevelReachesTheWindowsUntilItIsDown()
        Ui.Run(Sub()
                   Ui.FreshData()
                   ' Ui.Probe writes the probe's NAME=VALUE record. Ui.Link then connects to probe
                   ' 1 and returns the main window.
                   Ui.Probe(1, "LEVEL=42.5", "SenFrq=64")
                   Dim main As PROBE_GATEWAY.Form1 = Ui.Link(1)
                   Assert.Equal("SENSOR 1   LEVEL 42.5 %", main.Label11.Text)
                   Assert.Equal(1, SensorID)
                   Assert.Equal(64, SenFrq)
                   ' The tank window opens on the sensor now selected, and its cutaway follows the
                   ' linked level.
                   Dim tank As Form = TankTests.OpenFromTanksWindow(1)
                   Ui.Find(Of Timer)(tank, "Timer1").Interval = 20
                   Ui.Pump(80)
                   Assert.Equal(42.5F, Ui.Find(Of CutawayControl)(tank, "CutawayControl1").Level)

                   ' Rewriting the record while linked changes the level the window shows on its
                   ' next timer ticks.
                   Ui.Probe(1, "LEVEL=60", "SenFrq=64")
                   Ui.Pump(80)
                   Assert.Equal(60.0F, Ui.Find(Of CutawayControl)(tank, "CutawayControl1").Level)

                   ' No record exists for probe 3, so it does not answer. The main window reports
                   ' it down, but keeps SensorID at 1 and the last level, 60, on MSChart2.
                   main.SensorSelect.Value = 3
                   Ui.Pump(80)
                   Assert.Equal("SENSOR 3 IS DOWN", main.Label11.Text)
                   Assert.Equal(1, SensorID)
                   Assert.Equal("60", main.MSChart2.Data)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheCalibrationWindowsShowTheProbesValues()
        Ui.Run(Sub()
                   ' These values reach the calibration windows without extra steps, apart from
                   ' the probe number and the distance conversion.
                   Ui.Probe(1, "LEVEL=10", "SenFrq=64", "SoftRev=12", "PROTflag=1", "REFtemp=71.5",
                            "p_day=15", "p_month=12", "p_year=26", "p_srnb=0417", "ETCdist=1320", "FTCdist=752")
                   Dim main As PROBE_GATEWAY.Form1 = Ui.Link(1)
                   main.CALIBmenu.PerformClick()
                   Dim c As PROBE_GATEWAY.Calibration_Data = Forms.Calibration_Data
                   Assert.Equal("1", c.SID1.Text)
                   Assert.Equal("64 kHz", c.FQR1.Text)
                   Assert.Equal("12", c.Srev1.Text)
                   Assert.Equal("RS-485/232 protocol", c.sPROT.Text)
                   ' The probe number is the day, month, year and serial fields joined as text:
                   ' 15, 12, 26 and 0417.
                   Assert.Equal("1512260417", c.probenb.Text)
                   ' The 4 mA and 20 mA distances.
                   Assert.Equal("1 feet 3.0 inches ", c.ETD1.Text)
                   Assert.Equal("10.0 inches", c.FTD1.Text)
                   main.MINIcalib.PerformClick()
                   Assert.Equal("1", Forms.calib_mini.SID1.Text)
                   Assert.Equal("71.5 F deg", Forms.calib_mini.TR1.Text)

                   ' Whole feet and metres are cut, not rounded; the 20 mA distance in cm is its
                   ' inches times 2.54.
                   c.Close()
                   Ui.Probe(1, "LEVEL=10", "ETCdist=2458")
                   Ui.Pump(80)
                   main.CALIBmenu.PerformClick()
                   Assert.Equal("1 feet 11.7 inches ", Forms.Calibration_Data.ETD1.Text)
                   Forms.Calibration_Data.Close()
                   ' SIUNITS 1 switches the calibration distances to metres and centimetres.
                   SIUNITS = 1
                   Ui.Probe(1, "LEVEL=10", "ETCdist=4486")
                   Ui.Pump(80)
                   main.CALIBmenu.PerformClick()
                   ' Under a metre, the whole-metre part is 0 and all of the distance goes into
                   ' the centimetre part.
                   Assert.Equal("0 m 99.6 cm ", Forms.Calibration_Data.ETD1.Text)
                   Assert.Equal("25.4 cm", Forms.Calibration_Data.FTD1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub MiniProbeCommandsAreHandedOnToTheProbe()
        Ui.Run(Sub()
                   Ui.FreshData()
                   Ui.Probe(1, "LEVEL=10", "Radar=0")
                   Dim main As PROBE_GATEWAY.Form1 = Ui.Link(1)
                   main.MINIprobe.PerformClick()
                   Dim mini As PROBE_GATEWAY.MINI_MAIN = Forms.MINI_MAIN
                   ' "50" is answered to the setpoint prompt. Nothing is sent until a pump lets
                   ' the queued commands go out to the probe.
                   Assert.Equal({"Enter Relay On Setpoint (1%-100% of Span)"}, Ui.Answering(Sub() mini.zonesetpoint.PerformClick(), "50"))
                   mini.SELALR.PerformClick()
                   Ui.Pump(80)
                   ' Ui.Commands gives the COMMANDS.LOG lines without their time, in the order
                   ' sent. The setpoint is followed by a 0 value, and setpointFlag is cleared once
                   ' it is sent.
                   Assert.Equal({"ID=1  RELAY SETPOINT 50 0", "ID=1  SELECT ALARM"}, Ui.Commands())
                   Assert.Equal(0, setpointFlag)

                   ' Both 0 and a word fall outside 1 to 100 and are rejected, so no third command
                   ' is logged.
                   Dim said As List(Of String) = Ui.Answering(Sub() mini.zonesetpoint.PerformClick(), "0")
                   Assert.Equal("Wrong data, out of range", said.Last())
                   said = Ui.Answering(Sub() mini.zonesetpoint.PerformClick(), "fifty")
                   Assert.Equal("Wrong data, out of range", said.Last())
                   Ui.Pump(80)
                   Assert.Equal(2, Ui.Commands().Length)

                   ' Closing asks for the record again, and gives profile logging back.
                   mini.Close()
                   ' UploadFlag is set on close and cleared by the next pump, once the record has
                   ' been read again.
                   Assert.Equal(1, UploadFlag)
                   Assert.True(main.proflog.Enabled)
                   Ui.Pump(80)
                   Assert.Equal(0, UploadFlag)

                   ' With profile logging on, no command is queued.
                   main.proflog.PerformClick()
                   main.MINIprobe.PerformClick()
                   ' With logging on, SELALR only shows the prompt and the command log stays at
                   ' two lines.
                   Assert.Equal({"start data link and turn off profile logging "}, Ui.Answering(Sub() Forms.MINI_MAIN.SELALR.PerformClick()))
                   Ui.Pump(80)
                   Assert.Equal(2, Ui.Commands().Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub EchoProfileWindowOutIsHandedOnToTheProbe()
        Ui.Run(Sub()
                   Ui.Probe(1, "LEVEL=10", "SenFrq=64", "Radar=0", "miniprobe=0")
                   Dim main As PROBE_GATEWAY.Form1 = Ui.Link(1)
                   main.ECHOmenu.PerformClick()
                   Dim echo As PROBE_GATEWAY.Form3 = Forms.Form3
                   ' command3 and command5 send the current markerD as the min and max limits.
                   ' command4 then sends a min of 0.
                   markerD = 720
                   echo.command3.PerformClick()
                   Ui.Pump(80)
                   markerD = 1440
                   echo.command5.PerformClick()
                   Ui.Pump(80)
                   echo.command4.PerformClick()
                   Ui.Pump(80)
                   ' The log keeps the order of the clicks, each line tagged with the probe ID.
                   Assert.Equal({"ID=1  WINDOW OUT MIN 720", "ID=1  WINDOW OUT MAX 1440", "ID=1  WINDOW OUT MIN 0"}, Ui.Commands())
               End Sub)
    End Sub

    <Fact>
    Public Sub ProfileLoggingLogsEachReadingOnlyWhileOn()
        Ui.Run(Sub()
                   Dim data As String = Ui.FreshData()
                   Ui.Probe(1, "LEVEL=33")
                   Dim main As PROBE_GATEWAY.Form1 = Ui.Link(1)
                   Dim log As String = Path.Combine(data, "PROFILE_LOG.TXT")
                   ' No log file exists before logging is first switched on.
                   Assert.False(File.Exists(log))
                   main.proflog.PerformClick()
                   Ui.Pump(100)
                   main.proflog.PerformClick()
                   Dim lines() As String = File.ReadAllLines(log)
                   Assert.NotEmpty(lines)
                   ' Each logged line ends with the probe ID and level read, after any prefix.
                   Assert.EndsWith("ID=1  LEVEL=33", lines(0))
                   Ui.Pump(100)
                   ' Once logging is off, further pumping adds no lines.
                   Assert.Equal(lines.Length, File.ReadAllLines(log).Length)
               End Sub)
    End Sub

End Class
