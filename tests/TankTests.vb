Imports System.IO
Imports SymbolFactoryDotNet

Public Class TankTests

    ''' <summary>Opens TANK_n as a double click on its picture in the tanks window does.</summary>
    Friend Shared Function OpenFromTanksWindow(ByVal n As Integer) As Form
        Forms.tanks.Show()
        Ui.Raise(Ui.Find(Of StandardControl)(Forms.tanks, "StandardControl" & n), "OnDoubleClick", EventArgs.Empty)
        Ui.Pump(30)
        Return Ui.Window("TANK_" & n)
    End Function

    ''' <summary>Saves TANK_n's definition under a new name from its edit box.</summary>
    Friend Shared Sub SaveAs(ByVal n As Integer, ByVal name As String)
        Dim w As Form = OpenFromTanksWindow(n)
        Ui.Find(Of Button)(w, "Button1").PerformClick()
        Ui.Find(Of TextBox)(w, "T_NAME").Text = name
        Ui.Answering(Sub() Ui.Find(Of Button)(w, "Button2").PerformClick())
    End Sub

    ''' <summary>
    ''' Each of the eight tanks is saved under a new name. For n = 3, NEW3.txt has as many lines as
    ''' TANK_3.txt and starts NEW3, 3, BRINE, and TNK_IDX.TXT ends with "NEW3  ID=3". The window
    ''' hides after the save.
    ''' </summary>
    <Fact>
    Public Sub EachTankOpensShowsItsFileAndSavesANewTank()
        Ui.Run(Sub()
                   Dim data As String = Ui.FreshData()
                   CUSTOM = 0
                   For n As Integer = 1 To 8
                       Dim w As Form = OpenFromTanksWindow(n)
                       Assert.True(w.Visible)
                       Assert.False(Forms.tanks.Visible)
                       Ui.Find(Of Button)(w, "Button1").PerformClick()
                       Assert.Equal("TANK_" & n, Ui.Find(Of TextBox)(w, "T_NAME").Text)
                       Assert.Equal(CStr(n), Ui.Find(Of TextBox)(w, "T_ID").Text)
                       Ui.Find(Of TextBox)(w, "T_NAME").Text = "NEW" & n
                       Ui.Find(Of TextBox)(w, "T_MATERIAL").Text = "BRINE"
                       Dim said As List(Of String) = Ui.Answering(Sub() Ui.Find(Of Button)(w, "Button2").PerformClick())
                       Assert.Equal({"Tank data added to custom data base"}, said)
                       Dim saved() As String = File.ReadAllLines(Path.Combine(data, "NEW" & n & ".txt"))
                       Assert.Equal(File.ReadAllLines(Path.Combine(data, "TANK_" & n & ".txt")).Length, saved.Length)
                       Assert.Equal({"NEW" & n, CStr(n), "BRINE"}, saved.Take(3))
                       Assert.Equal("NEW" & n & "  ID=" & n, File.ReadAllLines(Path.Combine(data, "TNK_IDX.TXT")).Last())
                       Assert.False(w.Visible)

                       ' Opened in custom mode, its picture opens nothing, and UPDATE TANK DATA
                       ' writes the edits back.
                       CUSTOM = n : TNAME1 = "NEW" & n
                       w = Ui.Window("TANK_" & n)
                       w.Show()
                       OpenFromTanksWindow(n)
                       Assert.True(Forms.tanks.Visible)
                       Forms.tanks.Close()
                       Ui.Find(Of Button)(w, "Button1").PerformClick()
                       Ui.Find(Of TextBox)(w, "T_MATERIAL").Text = "OIL"
                       Assert.Empty(Ui.Answering(Sub() Ui.Find(Of Button)(w, "Button2").PerformClick()))
                       Assert.Equal("OIL", File.ReadAllLines(Path.Combine(data, "NEW" & n & ".txt"))(2))
                       Assert.False(w.Visible)

                       ' Once that window closed, the picture opens it on its own file again.
                       Assert.Equal(0, CUSTOM)
                       Assert.True(OpenFromTanksWindow(n).Visible)
                       Ui.Window("TANK_" & n).Close()
                   Next
               End Sub)
    End Sub

    ''' <summary>
    ''' Each bad name is refused with exactly one message while the window stays open: empty, blank,
    ''' and names holding / or :. NEW then passes the name check, so each numeric field can be tried
    ''' alone with "X".
    ''' </summary>
    <Fact>
    Public Sub ANameThatMakesNoFileNameOrAFieldThatIsNoNumberIsRefusedAndNothingIsWritten()
        Ui.Run(Sub()
                   Dim data As String = Ui.FreshData()
                   CUSTOM = 0
                   For n As Integer = 1 To 8
                       Dim w As Form = OpenFromTanksWindow(n)
                       Ui.Find(Of Button)(w, "Button1").PerformClick()
                       For Each name As String In {"", "  ", "A/B", "C:D"}
                           Ui.Find(Of TextBox)(w, "T_NAME").Text = name
                           Dim said As List(Of String) = Ui.Answering(Sub() Ui.Find(Of Button)(w, "Button2").PerformClick())
                           Assert.Single(said)
                           Assert.True(w.Visible)
                       Next
                       Ui.Find(Of TextBox)(w, "T_NAME").Text = "NEW"
                       For Each field As String In {"T_ID", "T_U", "T_DENSITY"}
                           Dim before As String = Ui.Find(Of TextBox)(w, field).Text
                           Ui.Find(Of TextBox)(w, field).Text = "X"
                           Assert.Single(Ui.Answering(Sub() Ui.Find(Of Button)(w, "Button2").PerformClick()))
                           Assert.True(w.Visible)
                           ' Restoring the field keeps one bad field at a time, so each single
                           ' message belongs to the field under test.
                           Ui.Find(Of TextBox)(w, field).Text = before
                       Next
                       w.Close()
                   Next
                   ' A tank file written by any refused save would raise the count above the eight
                   ' files FreshData copied.
                   Assert.Equal(8, Directory.GetFiles(data).Length)
               End Sub)
    End Sub

    ''' <summary>
    ''' Every tank reads its level from the main window's MSChart2, which need not be shown. Timer1
    ''' is cut to 20 ms so ticks fall inside each pump. With SensorID 0 the cutaway stays at 0. With
    ''' SensorID n it shows 40, and TANK_8 shows 60, the space above it.
    ''' </summary>
    <Fact>
    Public Sub EachTickSetsTheCutawayToTheLevelOfTheTanksSensor()
        Ui.Run(Sub()
                   Ui.FreshData()
                   CUSTOM = 0
                   Forms.Form1.MSChart2.Data = "40"
                   For n As Integer = 1 To 8
                       Dim w As Form = OpenFromTanksWindow(n)
                       Dim cutaway As CutawayControl = Ui.Find(Of CutawayControl)(w, "CutawayControl1")
                       Ui.Find(Of Timer)(w, "Timer1").Interval = 20
                       SensorID = 0
                       Ui.Pump(80)
                       Assert.Equal(0.0F, cutaway.Level)
                       SensorID = n
                       Ui.Pump(80)
                       ' TANK_8 shows the space above the level.
                       Assert.Equal(If(n = 8, 60.0F, 40.0F), cutaway.Level)
                   Next
               End Sub)
    End Sub

    ''' <summary>
    ''' SIUNITS is set to 1 before each open, because opening a tank must leave the chosen units as
    ''' they were. The window closes at once and the value is checked.
    ''' </summary>
    <Fact>
    Public Sub OpeningATankKeepsTheUnitsTheUserChose()
        Ui.Run(Sub()
                   Ui.FreshData()
                   CUSTOM = 0
                   For n As Integer = 1 To 8
                       SIUNITS = 1
                       OpenFromTanksWindow(n).Close()
                       Assert.Equal(1, SIUNITS)
                   Next
               End Sub)
    End Sub

    ''' <summary>
    ''' The distances are in inches and split into whole feet and the rest: 29.6 = 2 × 12 + 5.6 and
    ''' 35.8 = 2 × 12 + 11.8. The expected label text ends with a space. The other settings choose
    ''' the path the tank's timer takes to these labels.
    ''' </summary>
    <Fact>
    Public Sub CalibrationHeightsAreSplitIntoWholeFeetAndInches()
        Ui.Run(Sub()
                   Ui.FreshData()
                   CUSTOM = 0 : SIUNITS = 0 : SenFrq = 64 : switchP = 0 : f64a = 1 : f64b = 0
                   ETCdist = 29.6F : FTCdist = 35.8F
                   Dim w As Form = OpenFromTanksWindow(3)
                   Ui.Find(Of Timer)(w, "Timer1").Interval = 20
                   SensorID = 3
                   Ui.Pump(80)
                   Assert.Equal("2 feet 5.6 inches ", Ui.Find(Of Label)(w, "ET_CALIB").Text)
                   Assert.Equal("2 feet 11.8 inches ", Ui.Find(Of Label)(w, "FT_CALIB").Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub AFailedConversionIsWrittenToTheErrorLog()
        Ui.Run(Sub()
                   Dim data As String = Ui.FreshData()
                   CUSTOM = 0 : SIUNITS = 0 : SenFrq = 64 : switchP = 0
                   f64a = 0 : f64b = 0 : ETCdist = 10 : FTCdist = 10
                   Dim w As Form = OpenFromTanksWindow(1)
                   SensorID = 1
                   ' Timer1 keeps its designed interval here, so the pump runs far longer than
                   ' elsewhere. With f64a and f64b both 0 the conversion fails, and "error 3" is
                   ' written to ERR_LOG.TXT in the fresh data folder.
                   Ui.Pump(1200)
                   Assert.Contains("error 3", File.ReadAllText(Path.Combine(data, "ERR_LOG.TXT")))
               End Sub)
    End Sub

End Class
