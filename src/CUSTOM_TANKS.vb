' Shows up to twenty stored tanks in panels and lets the user delete a tank or open one in a tank
' window. On load, each panel's labels are indexed once by their designer text, and then the tank
' index file is read into the list box. The first twenty listed tanks fill the panels from their
' own files, and each panel keeps that tank's ID, height and unit flag in parallel arrays. A timer
' then copies the main window's current level into every panel whose ID equals SensorID. Deleting
' a tank rewrites the index and reruns the listing, and the units button flips SIUNITS, which the
' timer reads on its next tick.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Imports SymbolFactoryDotNet
Imports System.IntPtr

Partial Class CUSTOM_TANKS
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Panels are looked up by the name "GroupBox" plus a number from 1 to 20, so all twenty of
    ''' those names must exist. Each panel's cutaway is found by its type, so its number need not
    ''' match the panel's (GroupBox6 holds CutawayControl1).
    ''' </summary>
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ReSize1 As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CutawayControl2 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents CutawayControl9 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents CutawayControl8 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents CutawayControl7 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents CutawayControl1 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CutawayControl6 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents CutawayControl5 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CutawayControl4 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CutawayControl3 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents CutawayControl20 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents CutawayControl19 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents CutawayControl18 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents CutawayControl10 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents CutawayControl11 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents CutawayControl12 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents CutawayControl13 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents CutawayControl14 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents CutawayControl15 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents CutawayControl16 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents CutawayControl17 As SymbolFactoryDotNet.CutawayControl
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    ''' <summary>
    ''' Runs only while the form is open: Load enables it and FormClosing disables it.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ' Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Only an explicit Dispose releases the designer's components; a finalizer call goes
        ' straight to the base class.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
#End Region

    ' The tank of each of the twenty panels: its ID (-1 for none), its height and the unit flag of
    ' its file; and the panel's labels, by the text the designer gives them (Tank ID, Level %,
    ' Material, Space, Level), as their numbers run in another order from GroupBox2 on.
    Private ReadOnly panelLabels(19) As Dictionary(Of String, Label)
    Private ReadOnly panelID(19) As Integer
    Private ReadOnly panelHeight(19) As Single
    Private ReadOnly panelUnits(19) As Integer

    Private Sub CUSTOM_TANKS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For n As Integer = 1 To 20
            ' The labels are keyed here, before ListTanks rewrites their texts to things like
            ' "Tank ID 12", so the keys stay on the designer's texts for the form's whole life.
            ' ToDictionary throws if two labels in one panel share a text.
            panelLabels(n - 1) = Panel(n).Controls.OfType(Of Label)().ToDictionary(Function(l) l.Text)
        Next
        ListTanks()
        Timer1.Enabled = True
        ' tanks_Load reads this to close this window first.
        custom_tanks_l = 1
    End Sub

    Private Sub CUSTOM_TANKS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Stopping the timer first keeps a tick from writing to labels of a closing form.
        Timer1.Enabled = False
        custom_tanks_l = 0
    End Sub

    ''' <summary>The tank name of an index line "NAME  ID=n".</summary>
    Private Shared Function TankName(ByVal line As String) As String
        ' LastIndexOf cuts at the last marker, so "BIN 3  ID=12" gives "BIN 3" even if the name
        ' itself holds "  ID=". A line with no marker is taken whole as the name.
        Dim i As Integer = line.LastIndexOf("  ID=")
        If i < 0 Then Return line
        Return line.Substring(0, i)
    End Function

    ''' <summary>Lists the tanks of TNK_IDX.TXT and shows the first twenty in the panels.</summary>
    Private Sub ListTanks()
        ' The list is rebuilt from scratch, so this is also the refresh after a deletion. If the
        ' index file is missing, the list stays empty and every panel is hidden below.
        ListBox1.Items.Clear()
        If IO.File.Exists(DataPath("TNK_IDX.TXT")) Then
            For Each line As String In IO.File.ReadAllLines(DataPath("TNK_IDX.TXT"))
                If line.Trim() <> "" Then ListBox1.Items.Add(line)
            Next
        End If
        ' Panel n shows list entry n, so tanks past the twentieth appear only in the list.
        For n As Integer = 1 To 20
            Dim group As Control = Panel(n)
            ' Reset to -1 first, so a hidden panel keeps no ID from an earlier listing and the
            ' timer skips it.
            panelID(n - 1) = -1
            Dim tfile As String = ""
            If n <= ListBox1.Items.Count Then tfile = DataPath(TankName(ListBox1.Items(n - 1)) & ".txt")
            ' A panel is shown only when there is an entry for it and that entry's file exists. An
            ' index line whose file is gone leaves its panel hidden but still listed.
            group.Visible = tfile <> "" AndAlso IO.File.Exists(tfile)
            If group.Visible Then
                Dim ss() As String = IO.File.ReadAllLines(tfile)
                group.Text = ss(0)
                panelID(n - 1) = CInt(ss(1))
                panelUnits(n - 1) = CInt(ss(3))
                ' A horizontal tank (TANK_7's, its eighth line HORIZONTAL) stands as high as its
                ' diameter, the line after its length.
                panelHeight(n - 1) = CSng(ss(If(ss.Length > 7 AndAlso ss(7) = "HORIZONTAL", 5, 4)))
                panelLabels(n - 1)("Tank ID").Text = "Tank ID " & ss(1)
                panelLabels(n - 1)("Material").Text = "Material " & ss(2)
            End If
        Next
    End Sub

    Private Function Panel(ByVal n As Integer) As GroupBox
        ' The search is recursive, so a panel nested in another container is still found. Indexing
        ' (0) throws if no control has that name.
        Return CType(Controls.Find("GroupBox" & n, True)(0), GroupBox)
    End Function

    ''' <summary>Refreshes the panels of the current sensor's tank from the main window's level.</summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The level is read once per tick and treated as a percentage from 0 to 100 for every
        ' matching panel.
        Dim level As Single = Form1.MSChart2.Data
        For n As Integer = 1 To 20
            ' Every panel showing the current sensor's tank is updated, so a tank listed twice
            ' updates in both panels.
            If panelID(n - 1) = SensorID Then
                ' The tank's height in the shown units: 0.3048 m a foot, 3.2808 feet a metre.
                Dim height As Single = panelHeight(n - 1)
                ' Converts only when the file's units differ from the shown units. For example, a
                ' 10 foot tank (flag 0) shown in metres becomes 3.048 m; at a level of 40 it shows
                ' Level 1.22 m and Space 1.83 m.
                If SIUNITS = 1 And panelUnits(n - 1) = 0 Then height = height * 0.3048
                If SIUNITS = 0 And panelUnits(n - 1) = 1 Then height = height * 3.2808
                ' Any SIUNITS value other than 1 is shown in feet.
                Dim unit As String = If(SIUNITS = 1, " m", " feet")
                panelLabels(n - 1)("Level %").Text = "Level % " & String.Format("{0:0.0}", level)
                panelLabels(n - 1)("Level").Text = "Level " & String.Format("{0:0.00}", height * level / 100) & unit
                panelLabels(n - 1)("Space").Text = "Space " & String.Format("{0:0.00}", height * (100 - level) / 100) & unit
                ' First throws if the panel holds no cutaway control.
                Panel(n).Controls.OfType(Of CutawayControl)().First().Level = level
            End If
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' SelectedIndex is -1 when nothing is selected.
        If ListBox1.SelectedIndex < 0 Then
            MsgBox("Select the tank to delete in the list")
            Exit Sub
        End If
        ' The tank's file goes, and with it every index line that names the tank.
        Dim name As String = TankName(ListBox1.SelectedItem)
        ' Blank lines, which ListTanks skips, are written back, because their name is empty and so
        ' never matches.
        Dim lines As String() = IO.File.ReadAllLines(DataPath("TNK_IDX.TXT"))
        IO.File.WriteAllLines(DataPath("TNK_IDX.TXT"), lines.Where(Function(l) TankName(l) <> name).ToArray())
        ' The index is rewritten before the file is deleted, and a missing file is simply skipped.
        If IO.File.Exists(DataPath(name & ".txt")) Then IO.File.Delete(DataPath(name & ".txt"))
        ' Relisting shifts later tanks into earlier panels and resets the IDs those panels hold.
        ListTanks()
    End Sub

    ''' <summary>
    ''' Opens the tank in custom mode in the first tank window that is not open and whose own file
    ''' has as many lines as the tank's, as the windows read different layouts.
    ''' </summary>
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        Dim name As String = TankName(ListBox1.SelectedItem)
        ' The line count tells one file layout from another. For example, a horizontal tank's file
        ' with eight lines matches only a window whose TANK_n.txt also has eight lines.
        Dim count As Integer = IO.File.ReadAllLines(DataPath(name & ".txt")).Length
        ' A flag of 0 marks a window as free to take the tank; windows are tried in order from 1
        ' to 8.
        Dim opened() As Integer = {TANK1_FL, TANK2_FL, TANK3_FL, TANK4_FL, TANK5_FL, TANK6_FL, TANK7_FL, TANK8_FL}
        For n As Integer = 1 To 8
            ' Each free window's own template file is read in turn, and a missing TANK_n.txt
            ' throws.
            If opened(n - 1) = 0 AndAlso IO.File.ReadAllLines(DataPath("TANK_" & n & ".txt")).Length = count Then
                ' The tank's name and the window's number are set before the window is shown.
                TNAME1 = name
                CUSTOM = n
                ' CallByName reads the My.Forms property for that name, which yields the form's
                ' default instance and creates it if needed.
                Dim w As Form = CType(CallByName(My.Forms, "TANK_" & n, CallType.Get), Form)
                w.Visible = True
                ' Restores the window if it was minimised, so the opened tank is in view.
                w.WindowState = FormWindowState.Normal
                Exit Sub
            End If
        Next
        ' Reached when no free window has a file with the tank's line count, as well as when all
        ' eight are open.
        MsgBox("Close a tank window to open " & name)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Toggles between 1 (metres) and 0 (feet); any other value becomes 1. The panels change on
        ' the next timer tick.
        If SIUNITS = 1 Then
            SIUNITS = 0
        Else
            SIUNITS = 1
        End If
    End Sub
End Class
