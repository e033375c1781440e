Imports System.IO
Imports SymbolFactoryDotNet

Public Class CustomTankTests

    ''' <summary>
    ''' Picks a line of the CUSTOM_TANKS list and raises its double-click, then pumps messages so
    ''' the tank window that opens can settle before the caller inspects it.
    ''' </summary>
    Private Shared Sub DoubleClickTank(ByVal index As Integer)
        Dim list As ListBox = Ui.Find(Of ListBox)(Forms.CUSTOM_TANKS, "ListBox1")
        list.SelectedIndex = index
        Ui.Raise(list, "OnDoubleClick", EventArgs.Empty)
        Ui.Pump(30)
    End Sub

    <Fact>
    Public Sub SavedTanksAreListedOpenedInCustomModeUpdatedAndDeleted()
        Ui.Run(Sub()
                   Dim data As String = Ui.FreshData()
                   ' Saves three tanks from windows 1, 8 and 7. The list shows them as "NAME
                   ' ID=n" in the order saved.
                   TankTests.SaveAs(1, "ALPHA")
                   TankTests.SaveAs(8, "BETA")
                   TankTests.SaveAs(7, "HEAT D")
                   Forms.Form1.CUSTOMmenu.PerformClick()
                   Dim w As PROBE_GATEWAY.CUSTOM_TANKS = Forms.CUSTOM_TANKS
                   Assert.Equal({"ALPHA  ID=1", "BETA  ID=8", "HEAT D  ID=7"}, w.ListBox1.Items.Cast(Of String)())
                   Assert.Equal("ALPHA", w.GroupBox1.Text)
                   Assert.Equal("Tank ID 1", w.Label1.Text)
                   Assert.Equal("Material WATER", w.Label3.Text)
                   Assert.Equal("BETA", w.GroupBox2.Text)
                   ' With three tanks saved, the fourth panel stays hidden.
                   Assert.False(w.GroupBox4.Visible)

                   ' ALPHA opens in TANK_1 with its volume and mass from the calibration heights:
                   ' 36 and 12 inches give 3 feet, a cylinder 4 feet across holds 37.68 cubic feet.
                   SenFrq = 64 : switchP = 0 : f64a = 1 : f64b = 0 : ETCdist = 36 : FTCdist = 12
                   ' The test writes the sensor ID itself, and the opened window is checked for
                   ' volume and mass.
                   SensorID = 1
                   DoubleClickTank(0)
                   Dim t1 As Form = Forms.TANK_1
                   Assert.Equal(1, CUSTOM)
                   Assert.Equal("ALPHA", t1.Text)
                   ' A 20 ms timer fires several times within the 80 ms pump, so the labels hold
                   ' computed values when they are read.
                   Ui.Find(Of Timer)(t1, "Timer1").Interval = 20
                   Ui.Pump(80)
                   ' 37.68 cubic feet times 7.48052 US gallons per cubic foot gives 281.87
                   ' gallons, and times 62.4 pounds per cubic foot of water it gives 2351.23
                   ' pounds.
                   Assert.Equal("281.87 US gal", Ui.Find(Of Label)(t1, "VMETER").Text)
                   Assert.Equal("2351.23 pound", Ui.Find(Of Label)(t1, "QMASS").Text)
                   Assert.True(Ui.Find(Of Label)(t1, "QMASS").Visible)

                   ' UPDATE TANK DATA writes the edits back into ALPHA.txt.
                   Dim update As Button = Ui.Find(Of Button)(t1, "Button1")
                   Assert.Equal("UPDATE TANK DATA", update.Text)
                   ' In update mode the name box turns read-only, so the tank keeps the name its
                   ' file and list line are stored under.
                   update.PerformClick()
                   Assert.True(Ui.Find(Of TextBox)(t1, "T_NAME").ReadOnly)
                   Ui.Find(Of TextBox)(t1, "T_MATERIAL").Text = "OIL"
                   ' Saving with Button2 shows no message, and the material lands on the third
                   ' line (index 2) of ALPHA.txt.
                   Assert.Empty(Ui.Answering(Sub() Ui.Find(Of Button)(t1, "Button2").PerformClick()))
                   Assert.Equal("OIL", File.ReadAllLines(Path.Combine(data, "ALPHA.txt"))(2))

                   ' A tank saved from TANK_8 opens in TANK_8.
                   DoubleClickTank(1)
                   ' CUSTOM records which tank window the saved tank opened in.
                   Assert.Equal(8, CUSTOM)
                   Assert.Equal("BETA", Forms.TANK_8.Text)
                   Forms.TANK_8.Close()

                   ' A tank saved from TANK_7 opens in TANK_7, a horizontal cylinder 6 feet across
                   ' and 20 feet long: 3 feet of it is half full.
                   SensorID = 7
                   ' HEAT D was saved from TANK_7, so it opens there, using the same 36 and 12
                   ' inch heights as ALPHA.
                   DoubleClickTank(2)
                   Assert.Equal(7, CUSTOM)
                   Dim t7 As Form = Forms.TANK_7
                   Assert.Equal("HEAT D", t7.Text)
                   Ui.Find(Of Timer)(t7, "Timer1").Interval = 20
                   Ui.Pump(80)
                   ' Half of π·3²·20 is 282.74 cubic feet, and times 7.48052 that gives 2115.07 US
                   ' gallons.
                   Assert.Equal("2115.07 US gal", Ui.Find(Of Label)(t7, "VMETER").Text)
                   t7.Close()

                   ' Deleting BETA takes its line and its file.
                   w.ListBox1.SelectedIndex = 1
                   ' Button1 deletes the selected tank. TNK_IDX.TXT is rewritten without BETA's
                   ' line, BETA.txt is removed, and the list is reloaded from what remains.
                   w.Button1.PerformClick()
                   Assert.Equal({"ALPHA  ID=1", "HEAT D  ID=7"}, File.ReadAllLines(Path.Combine(data, "TNK_IDX.TXT")))
                   Assert.False(File.Exists(Path.Combine(data, "BETA.txt")))
                   Assert.Equal({"ALPHA  ID=1", "HEAT D  ID=7"}, w.ListBox1.Items.Cast(Of String)())
                   ' Two tanks remain, so the third panel is hidden as well.
                   Assert.False(w.GroupBox3.Visible)

                   ' With nothing selected, nothing is deleted.
                   w.ListBox1.SelectedIndex = -1
                   ' With no selection, Button1 only shows the prompt and leaves the files as they
                   ' are.
                   Assert.Equal({"Select the tank to delete in the list"}, Ui.Answering(Sub() w.Button1.PerformClick()))
                   Assert.True(File.Exists(Path.Combine(data, "ALPHA.txt")))
               End Sub)
    End Sub

    <Fact>
    Public Sub ACustomTankOpensInTheFirstFreeWindowOfItsLayout()
        Ui.Run(Sub()
                   Ui.FreshData()
                   TankTests.SaveAs(1, "ALPHA")
                   ' TANK_1 is already open, so ALPHA, saved from TANK_1, has to go to the next
                   ' free window, TANK_2.
                   TankTests.OpenFromTanksWindow(1)
                   Forms.CUSTOM_TANKS.Show()
                   DoubleClickTank(0)
                   Assert.Equal(2, CUSTOM)
                   Assert.Equal("ALPHA", Forms.TANK_2.Text)
                   ' With every upright window open, none is left for it: TANK_7 is a horizontal one.
                   For Each n As Integer In {3, 6}
                       TankTests.OpenFromTanksWindow(n)
                   Next
                   Forms.CUSTOM_TANKS.Show()
                   ' Windows 1, 2, 3 and 6 are now all open. Opening the tank only shows the
                   ' message, and CUSTOM keeps its last value of 2.
                   Assert.Equal({"Close a tank window to open ALPHA"}, Ui.Answering(Sub() DoubleClickTank(0)))
                   Assert.Equal(2, CUSTOM)
               End Sub)
    End Sub

    <Fact>
    Public Sub APanelFollowsTheLevelOfItsTanksSensorInTheShownUnits()
        Ui.Run(Sub()
                   Ui.FreshData()
                   TankTests.SaveAs(1, "ALPHA")
                   TankTests.SaveAs(7, "HEAT D")
                   ' SIUNITS 0 shows feet, and Button2 switches it to 1, metres.
                   SIUNITS = 0
                   Forms.CUSTOM_TANKS.Show()
                   Dim w As PROBE_GATEWAY.CUSTOM_TANKS = Forms.CUSTOM_TANKS
                   w.Timer1.Interval = 20
                   SensorID = 1
                   ' Setting the main chart's Data to "25" feeds a 25 % level to the panel of the
                   ' selected sensor's tank.
                   Forms.Form1.MSChart2.Data = "25"
                   Ui.Pump(80)
                   ' ALPHA is 10 feet high.
                   Assert.Equal("Level % 25.0", w.Label2.Text)
                   ' 25 % of ALPHA's 10 feet is 2.50 feet of level and 7.50 feet of space.
                   Assert.Equal("Level 2.50 feet", w.Label81.Text)
                   Assert.Equal("Space 7.50 feet", w.Label4.Text)
                   Assert.Equal(25.0F, w.GroupBox1.Controls.OfType(Of CutawayControl)().Single().Level)
                   Assert.Equal("Level %", w.Label7.Text)
                   w.Button2.PerformClick()
                   Ui.Pump(80)
                   Assert.Equal(1, SIUNITS)
                   ' In metres, 2.5 × 0.3048 = 0.762, shown as 0.76, and 7.5 × 0.3048 = 2.286,
                   ' shown as 2.29.
                   Assert.Equal("Level 0.76 m", w.Label81.Text)
                   Assert.Equal("Space 2.29 m", w.Label4.Text)
                   ' HEAT D lies on its side: its level is measured on its 6 feet diameter.
                   SensorID = 7
                   Ui.Pump(80)
                   ' Still at 25 %, 1.5 of HEAT D's 6 feet is 0.4572 m, shown as 0.46, and the 4.5
                   ' feet of space is 1.3716 m, shown as 1.37.
                   Assert.Equal("Level 0.46 m", w.Label82.Text)
                   Assert.Equal("Space 1.37 m", w.Label5.Text)
               End Sub)
    End Sub

End Class
