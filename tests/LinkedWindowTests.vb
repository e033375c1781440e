Imports System.IO

Public Class LinkedWindowTests

    ''' <summary>
    ''' Moves the chart's current row as a side effect, then reads that row's Data. Rows count from
    ''' 1, so with PROFILE=1,2,3,4 row 3 reads "3".
    ''' </summary>
    Private Shared Function RowData(ByVal chart As AxMSChart20Lib.AxMSChart, ByVal row As Integer) As String
        chart.Row = row
        Return chart.Data
    End Function

    ''' <summary>
    ''' FreshData comes first because the picture is saved under locpath. The echo chart keeps 350
    ''' rows for the three-value profile 5,10,20, so row 2 reads "10" and row 4, past the profile,
    ''' reads empty.
    ''' </summary>
    <Fact>
    Public Sub TheEchoProfileFollowsTheProbeUntilFrozenAndSavesItsPicture()
        Ui.Run(Sub()
                   Ui.FreshData()
                   Ui.Probe(1, "LEVEL=10", "SenFrq=80", "Radar=0", "PROFILE=5,10,20")
                   Dim main As PROBE_GATEWAY.Form1 = Ui.Link(1)
                   main.ECHOmenu.PerformClick()
                   Dim echo As PROBE_GATEWAY.Form3 = Forms.Form3
                   Ui.Pump(80)
                   Assert.Equal(350, echo.MSChart1.RowCount)
                   Assert.Equal("10", RowData(echo.MSChart1, 2))
                   Assert.Equal("", RowData(echo.MSChart1, 4))

                   ' The first click of command1 freezes the chart, so the 7,7,7 profile written
                   ' next must leave row 2 at "10". The second click releases it, and row 2
                   ' follows to "7".
                   echo.command1.PerformClick()
                   Ui.Probe(1, "LEVEL=10", "SenFrq=80", "Radar=0", "PROFILE=7,7,7")
                   Ui.Pump(80)
                   Assert.Equal("10", RowData(echo.MSChart1, 2))
                   echo.command1.PerformClick()
                   Ui.Pump(80)
                   Assert.Equal("7", RowData(echo.MSChart1, 2))

                   ' Bitmap.Save does not map the backslashes: the picture lands beside the folder.
                   echo.command2.PerformClick()
                   Dim picture As String = locpath & "\um_PROBE\PROBE_profile.bmp"
                   Assert.Contains(picture, Directory.GetFiles(Path.GetDirectoryName(locpath)))
                   ' GetFiles returns full paths, so the equality matches the expected name
                   ' exactly. Deleting the picture keeps it out of the temp folder, which Ui.Run
                   ' does not clear.
                   File.Delete(Directory.GetFiles(Path.GetDirectoryName(locpath)).First(Function(f) f = picture))
               End Sub)
    End Sub

    ''' <summary>
    ''' Only sensors 1 and 5 have records. Soffset is set to 7 beforehand so the test can show that
    ''' leaving through Button1 puts it back and leaves AllSensorsStatus at 0.
    ''' </summary>
    <Fact>
    Public Sub UpdateAllScansTheSensorsFromZeroAndExitRestoresTheOffset()
        Ui.Run(Sub()
                   Ui.Probe(1, "LEVEL=10")
                   Ui.Probe(5, "LEVEL=20")
                   Soffset = 7
                   Dim main As PROBE_GATEWAY.Form1 = Ui.Link(1)
                   main.STATUSmenu.PerformClick()
                   Dim status As PROBE_GATEWAY.SensorStatusForm = Forms.SensorStatusForm
                   status.Button14.PerformClick()
                   Ui.Pump(80)
                   ' The labels run from sensor 0. Index 0 has no record and reads DOWN, index 1
                   ' reads UP, 2 to 4 read DOWN and index 5 reads UP.
                   Assert.Equal({"DOWN", "UP", "DOWN", "DOWN", "DOWN", "UP"}, status.SENS_ST.Take(6).Select(Function(l) l.Text))
                   Assert.Equal("5", status.SID_5.Text)
                   Assert.Equal("DOWN", status.ST_53.Text)
                   status.Button1.PerformClick()
                   Assert.False(status.Visible)
                   Assert.Equal(0, AllSensorsStatus)
                   Assert.Equal(7, Soffset)
               End Sub)
    End Sub

    ''' <summary>
    ''' ERRORS is read bit by bit. 36 is 32 + 4, so ER5 and ER2 turn red while ER3 keeps the Info
    ''' color. Then 8 sets only bit 3, so ER3 turns red and ER2, no longer set, turns green.
    ''' </summary>
    <Fact>
    Public Sub TheErrorDiagnosticMarksTheBitsOfTheErrorStatus()
        Ui.Run(Sub()
                   Ui.Probe(1, "LEVEL=10", "ERRORS=36")
                   Dim main As PROBE_GATEWAY.Form1 = Ui.Link(1)
                   main.DIAGmenu.PerformClick()
                   Dim diag As PROBE_GATEWAY.diagnostic_form = Forms.diagnostic_form
                   Ui.Pump(80)
                   Assert.Equal(Drawing.Color.Red, diag.ER2.BackColor)
                   Assert.Equal(Drawing.Color.Red, diag.ER5.BackColor)
                   Assert.Equal(Drawing.SystemColors.Info, diag.ER3.BackColor)
                   Ui.Probe(1, "LEVEL=10", "ERRORS=8")
                   Ui.Pump(80)
                   Assert.Equal(Drawing.Color.Green, diag.ER2.BackColor)
                   Assert.Equal(Drawing.Color.Red, diag.ER3.BackColor)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheEchoChartAndTheTemperatureGraphFollowTheProbe()
        Ui.Run(Sub()
                   Ui.Probe(1, "LEVEL=10", "REFtemp=70", "PROFILE=1,2,3,4")
                   Dim main As PROBE_GATEWAY.Form1 = Ui.Link(1)
                   main.ECHOCHARTmenu.PerformClick()
                   main.TEMPmenu.PerformClick()
                   Ui.Pump(80)
                   Dim echo As AxMSChart20Lib.AxMSChart = Forms.echo_form.MSChart4
                   Dim temp As AxMSChart20Lib.AxMSChart = Forms.temp_form.MSChart3
                   Assert.Equal(4, echo.RowCount)
                   Assert.Equal("3", RowData(echo, 3))
                   ' The echo chart is resized to the profile's length (4 rows, then 2), while the
                   ' temperature graph gains rows. rows keeps the count before the new reading, so
                   ' the test can see a row added holding "75".
                   Dim rows As Integer = temp.RowCount
                   Assert.True(rows >= 1)
                   Assert.Equal("70", RowData(temp, 1))
                   Ui.Probe(1, "LEVEL=10", "REFtemp=75", "PROFILE=9,8")
                   Ui.Pump(80)
                   Assert.Equal(2, echo.RowCount)
                   Assert.Equal("8", RowData(echo, 2))
                   Assert.True(temp.RowCount > rows)
                   Assert.Equal("75", RowData(temp, temp.RowCount))
               End Sub)
    End Sub

End Class
