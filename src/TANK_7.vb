' Displays a tank's fill state. On load it reads the tank's settings file, converts its stored
' dimensions to the unit system in use and starts Timer1. On each tick, when the tank's id matches
' the active sensor, two distances are turned into levels through piecewise-linear calibration
' chosen by SenFrq and shown in feet and inches or in metres. The higher level, less an offset,
' becomes the fill depth that gives volume and mass. Button1 and Button2 let the user view and
' save the seven settings lines, either as a new named file or over the current custom one.
' TANK7_FL is raised while the form is open.
Imports System.Math
Imports System.IO
Public Class TANK_7

    ''' <summary>
    ''' srednica enters the circle-segment formula as the diameter, and wysokosc multiplies the
    ''' segment area. Both are kept in the unit system recorded in SIUNITA.
    ''' </summary>
    Public volume, srednica, wysokosc As Single
    ''' <summary>
    ''' SIUNITA is the unit flag of the values now held in the fields, and is compared with the
    ''' shared SIUNITS to decide when to convert. feet and inch are reused as scratch for parsing
    ''' file lines and for display.
    ''' </summary>
    Public SIUNITA As Integer, feet, inch As Single, flag As Integer
    ''' <summary>
    ''' QM multiplies the volume to give the mass text.
    ''' </summary>
    Public PI, QM As Single
    Public tankid As Integer
    Public SR As StreamReader
    Public SW As StreamWriter

    ''' <summary>
    ''' The settings file must have at least seven lines: name, id, material, unit flag, two
    ''' dimensions and the mass factor. Fewer lines throw on indexing.
    ''' </summary>
    Private Sub TANK_7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PI = 3.14
        Dim xpath$, ln$()
        ' CUSTOM 7 selects a user-defined tank whose file is named by TNAME1; otherwise the fixed
        ' TANK_7.txt is used.
        If CUSTOM <> 7 Then
            xpath = locpath & "\um_PROBE\GatewayPC_NET\TANK_7.txt"
        Else
            xpath = locpath & "\um_PROBE\GatewayPC_NET\" & TNAME1 & ".txt"
        End If
        ln = System.IO.File.ReadAllLines(xpath)
        If CUSTOM = 7 Then
            Me.Text = ln(0)
            TANK_VOLUME.Visible = True
            VMETER.Visible = True
            MASS.Visible = True
            QMASS.Visible = True
            Label10.Visible = True
            Label11.Visible = True
            FT_CALIB.Visible = True
            ET_CALIB.Visible = True
            Button1.Text = "UPDATE TANK DATA"
        End If
        tankid = ln(1)
        SIUNITA = ln(3)
        ' When the file's unit flag matches SIUNITS, the values are taken as stored; otherwise
        ' they are scaled by the factor for that direction. A flag pair outside 0/1 sets nothing,
        ' leaving srednica at 0, so Timer1_Tick skips the volume.
        If SIUNITS = SIUNITA Then
            feet = ln(4)
            wysokosc = feet
            feet = ln(5)
            srednica = feet
            QM = ln(6)
        ElseIf (SIUNITS = 1 And SIUNITA = 0) Then
            feet = ln(4)
            wysokosc = (feet * 0.3048)
            feet = ln(5)
            srednica = (feet * 0.3048)
            QM = (CSng(ln(6)) * 16.01846)
        ElseIf (SIUNITS = 0 And SIUNITA = 1) Then
            feet = ln(4)
            wysokosc = (3.2808 * feet)
            feet = ln(5)
            srednica = (3.2808 * feet)
            QM = (CSng(ln(6)) * 0.062427)
        End If
        ' From here the fields are in SIUNITS, which Timer1_Tick relies on to detect later unit
        ' changes.
        SIUNITA = SIUNITS
        ' The lines are written back as read, so the file keeps its own unit flag and values.
        System.IO.File.WriteAllLines(xpath, ln)


        Timer1.Enabled = True
        ' Shared flag marking this form as open; FormClosing clears it.
        TANK7_FL = 1
    End Sub

    ''' <summary>
    ''' Saves the seven edited settings lines only when both checks return 1; otherwise nothing is
    ''' written and the form stays open.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim xpath$, ln$()
        If CheckTank_name(T_NAME.Text) = 1 AndAlso CheckTank_numbers(T_ID.Text, T_U.Text, T_H.Text, T_D.Text, T_DENSITY.Text) = 1 Then


        ' TANK_7.txt serves as a template: its first seven lines are replaced, any later lines are
        ' carried over, and the result is saved under the typed name. For example, entering "T2"
        ' with id 5 writes T2.txt and appends "T2  ID=5" to TNK_IDX.TXT.
        If CUSTOM <> 7 Then
            xpath = locpath & "\um_PROBE\GatewayPC_NET\TANK_7.txt"
            ln = System.IO.File.ReadAllLines(xpath)
            ln(0) = T_NAME.Text
            ln(1) = T_ID.Text
            ln(2) = T_MATERIAL.Text
            ln(3) = T_U.Text
            ln(4) = T_H.Text
            ln(5) = T_D.Text
            ln(6) = T_DENSITY.Text
            xpath = locpath & "\um_PROBE\GatewayPC_NET\" & T_NAME.Text & ".txt"
            System.IO.File.WriteAllLines(xpath, ln)
            tankid = ln(1)
            xpath = locpath & "\um_PROBE\GatewayPC_NET\TNK_IDX.TXT"
            ' AppendText creates TNK_IDX.TXT if it is missing; each save adds one more line, even
            ' for a name already listed.
            SW = File.AppendText(xpath)
            SW.WriteLine(T_NAME.Text & "  ID=" & tankid)
            SW.Close()

            ' The shared SIUNITS takes the typed unit flag, and either flag value, 0 or 1, loads
            ' the fields as typed with no conversion.
            SIUNITS = ln(3)
            If SIUNITS = 0 Then
                feet = ln(4)
                wysokosc = feet
                feet = ln(5)
                srednica = feet
                QM = ln(6)
            ElseIf SIUNITS = 1 Then
                feet = ln(4)
                wysokosc = feet
                feet = ln(5)
                srednica = feet
                QM = ln(6)
            End If
            MsgBox("Tank data added to custom data base")
        ElseIf CUSTOM = 7 Then
            xpath = locpath & "\um_PROBE\GatewayPC_NET\" & T_NAME.Text & ".txt"
            ln = System.IO.File.ReadAllLines(xpath)
            ln(0) = T_NAME.Text
            ln(1) = T_ID.Text
            ln(2) = T_MATERIAL.Text
            ln(3) = T_U.Text
            ln(4) = T_H.Text
            ln(5) = T_D.Text
            ln(6) = T_DENSITY.Text
            System.IO.File.WriteAllLines(xpath, ln)
            tankid = ln(1)
            SIUNITS = ln(3)
            If SIUNITS = 0 Then
                feet = ln(4)
                wysokosc = feet
                feet = ln(5)
                srednica = feet
                QM = ln(6)
            ElseIf SIUNITS = 1 Then
                feet = ln(4)
                wysokosc = feet
                feet = ln(5)
                srednica = feet
                QM = ln(6)
            End If
        End If
        ' Closing runs FormClosing, which stops the timer and resets CUSTOM.
        Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Hides the edit group without saving; the boxes keep their text.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        GroupBox1.Visible = False

    End Sub

    ''' <summary>
    ''' Fills the edit boxes from the same file Load used, line by line in file order.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        GroupBox1.Visible = True
        Dim xpath$, ln$()
        If CUSTOM <> 7 Then
            xpath = locpath & "\um_PROBE\GatewayPC_NET\TANK_7.txt"
        Else
            xpath = locpath & "\um_PROBE\GatewayPC_NET\" & TNAME1 & ".txt"
        End If
        ln = System.IO.File.ReadAllLines(xpath)
        T_NAME.Text = ln(0)
        T_ID.Text = ln(1)
        T_MATERIAL.Text = ln(2)
        T_U.Text = ln(3)
        T_H.Text = ln(4)
        T_D.Text = ln(5)
        T_DENSITY.Text = ln(6)
        ' For a custom tank the name and id are locked, so Button2 rewrites the existing file;
        ' otherwise they are editable to create a new entry.
        If CUSTOM = 7 Then
            T_NAME.ReadOnly = True
            T_ID.ReadOnly = True
        Else
            T_NAME.ReadOnly = False
            T_ID.ReadOnly = False
        End If


    End Sub
    ''' <summary>
    ''' Turns the shared distances ETCdist and FTCdist into readings ETR and FTR, displays them,
    ''' then computes fill volume and mass from the larger one.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim ETR, FTR, ETC, FTC, a1, a2 As Single
        Dim calib, DL As Single
        Dim A1T As Single
        Dim I1 As Integer
        ' Ticks for any other sensor leave the display untouched.
        If tankid = SensorID Then
            CutawayControl1.Level = Form1.MSChart2.Data
            Try
                ' Each SenFrq value has its own coefficients, and a reading is (distance - b) / a
                ' on the segment picked by comparing the distance with switchP. For example, with
                ' b = 20 and a = 40, a distance of 500 gives 12. An unlisted SenFrq leaves both
                ' readings at 0.
                Select Case SenFrq
                    Case 0
                        ' Above revision 10, switchP0 adds a third segment between switchP0 and
                        ' switchP; at 10 or below only two segments exist.
                        If SoftRev > 10 Then
                            If ETCdist > switchP Then
                                ETR = (ETCdist - rb) / ra
                            ElseIf ETCdist > switchP0 And ETCdist <= switchP Then
                                ETR = (ETCdist - r1b) / r1a
                            Else
                                ETR = (ETCdist - r0b) / r0a
                            End If
                            If FTCdist > switchP Then
                                FTR = (FTCdist - rb) / ra
                            ElseIf FTCdist > switchP0 And FTCdist <= switchP Then
                                FTR = (FTCdist - r1b) / r1a
                            Else
                                FTR = (FTCdist - r0b) / r0a
                            End If
                        End If
                        If SoftRev <= 10 Then
                            If ETCdist > switchP Then
                                ETR = (ETCdist - rb) / ra
                            Else
                                ETR = (ETCdist - r0b) / r0a
                            End If
                            If FTCdist > switchP Then
                                FTR = (FTCdist - rb) / ra
                            Else
                                FTR = (FTCdist - r0b) / r0a
                            End If
                        End If

                    Case 64
                        If ETCdist > switchP Then
                            ETR = (ETCdist - f64b) / f64a
                        Else
                            ETR = (ETCdist - f64d) / f64c
                        End If
                        If FTCdist > switchP Then
                            FTR = (FTCdist - f64b) / f64a
                        ElseIf FTCdist > 0 Then
                            FTR = (FTCdist - f64d) / f64c
                        Else
                            FTR = 0
                        End If
                    Case 69
                        If ETCdist > switchP Then
                            ETR = (ETCdist - f69b) / f69a
                        Else
                            ETR = (ETCdist - f69d) / f69c
                        End If
                        If FTCdist > switchP Then
                            FTR = (FTCdist - f69b) / f69a
                        ElseIf FTCdist > 0 Then
                            FTR = (FTCdist - f69d) / f69c
                        Else
                            FTR = 0
                        End If
                    Case 80
                        If ETCdist > switchP Then
                            ETR = (ETCdist - f80b) / f80a
                        Else
                            ETR = (ETCdist - f80d) / f80c
                        End If
                        If FTCdist > switchP Then
                            FTR = (FTCdist - f80b) / f80a
                        ElseIf FTCdist > 0 Then
                            FTR = (FTCdist - f80d) / f80c
                        Else
                            FTR = 0
                        End If
                    Case 148
                        If ETCdist > switchP Then
                            ETR = (ETCdist - f140b) / f140a
                        Else
                            ETR = (ETCdist - f140d) / f140c
                        End If
                        If FTCdist > switchP Then
                            FTR = (FTCdist - f140b) / f140a
                        ElseIf FTCdist > 0 Then
                            FTR = (FTCdist - f140d) / f140c
                        Else
                            FTR = 0
                        End If
                    Case 51
                        If ETCdist > switchP Then
                            ETR = (ETCdist - f52b) / f52a
                        Else
                            ETR = (ETCdist - f52d) / f52c
                        End If
                        If FTCdist > switchP Then
                            FTR = (FTCdist - f52b) / f52a
                        ElseIf FTCdist > 0 Then
                            FTR = (FTCdist - f52d) / f52c
                        Else
                            FTR = 0
                        End If
                    Case 45
                        If ETCdist > switchP Then
                            ETR = (ETCdist - f45b) / f45a
                        Else
                            ETR = (ETCdist - f45d) / f45c
                        End If
                        If FTCdist > switchP Then
                            FTR = (FTCdist - f45b) / f45a
                        ElseIf FTCdist > 0 Then
                            FTR = (FTCdist - f45d) / f45c
                        Else
                            FTR = 0
                        End If
                    Case 25
                        If ETCdist > switchP Then
                            ETR = (ETCdist - f25b) / f25a
                        Else
                            ETR = (ETCdist - f25d) / f25c
                        End If
                        If FTCdist > switchP Then
                            FTR = (FTCdist - f25b) / f25a
                        ElseIf FTCdist > 0 Then
                            FTR = (FTCdist - f25d) / f25c
                        Else
                            FTR = 0
                        End If
                End Select
                ' Flag 0 shows readings in feet and inches, and a1 and a2 keep them as decimal
                ' values divided by 12 for the depth.
                If SIUNITS = 0 Then
                    If ETR > 0 Then
                        ' Int keeps the whole inches before dividing. For example, 23.6 gives
                        ' feet 1 and inch 11.6.
                        inch = ETR - ((Int(ETR) \ 12) * 12)
                        feet = (Int(ETR) \ 12)
                        If -0.9 > inch Then
                            inch = 12 - Abs(inch)
                            If feet >= 1 Then feet = feet - 1
                        End If
                    Else
                        inch = 0
                        feet = 0
                    End If
                    ET_CALIB.Text = String.Format("{0:0}", feet) & " feet " & String.Format("{0:0.0}", inch) & " inches "
                    ' Keeps the fraction, so 23.6 gives about 1.967.
                    a1 = ETR / 12
                    If FTR > 0 Then
                        inch = FTR - ((Int(FTR) \ 12) * 12)
                        feet = (Int(FTR) \ 12)
                        If -0.9 > inch Then
                            inch = 12 - Abs(inch)
                            If feet >= 1 Then
                                feet = feet - 1
                            Else
                                inch = 0
                            End If
                        End If
                    Else
                        inch = 0
                        feet = 0
                    End If
                    FT_CALIB.Text = String.Format("{0:0}", feet) & " feet " & String.Format("{0:0.0}", inch) & " inches "
                    a2 = FTR / 12
                Else
                    ' Any other flag shows metres, and ETC and FTC keep the quarter-centimetre
                    ' values for the depth.
                    ETR = ETR * 2.54
                    ' Int keeps the whole centimetres, so A1T lies in 0..1 and snaps down to a
                    ' quarter centimetre: 101.3 cm gives 101.25 cm, or 1.0125 m.
                    I1 = Int(ETR)
                    A1T = ETR - I1
                    If 0 <= A1T And A1T < 0.25 Then
                        A1T = 0
                    ElseIf 0.25 <= A1T And A1T < 0.5 Then
                        A1T = 0.25
                    ElseIf 0.5 <= A1T And A1T < 0.75 Then
                        A1T = 0.5
                    ElseIf 0.75 <= A1T And A1T < 1 Then
                        A1T = 0.75
                    End If
                    inch = I1 + A1T
                    calib = inch / 100
                    ET_CALIB.Text = String.Format("{0:0.000}", calib) & " m "
                    ETC = calib
                    FTR = FTR * 2.54
                    I1 = Int(FTR)
                    A1T = FTR - I1
                    If 0 <= A1T And A1T < 0.25 Then
                        A1T = 0
                    ElseIf 0.25 <= A1T And A1T < 0.5 Then
                        A1T = 0.25
                    ElseIf 0.5 <= A1T And A1T < 0.75 Then
                        A1T = 0.5
                    ElseIf 0.75 <= A1T And A1T < 1 Then
                        A1T = 0.75
                    End If
                    inch = I1 + A1T
                    calib = inch / 100
                    FT_CALIB.Text = String.Format("{0:0.000}", calib) & " m "
                    FTC = calib
                End If
            Catch ex As Exception
                ' Any error during conversion is logged as error 3, and the tick goes on with
                ' whatever readings were set before the failure.
                ErrNum = 3
                ErrLog(ErrNum, ex.Message)
            End Try
            ' SIUNITS is shared and can change while the form is open. The stored dimensions and
            ' QM are converted once, and SIUNITA is updated so later ticks do not convert again.
            If SIUNITA <> SIUNITS Then
                If SIUNITS = 1 And SIUNITA = 0 Then
                    wysokosc = (wysokosc * 0.3048)
                    srednica = (srednica * 0.3048)
                    QM = (QM * 16.01846)
                ElseIf SIUNITS = 0 And SIUNITA = 1 Then
                    wysokosc = (3.28084 * wysokosc)
                    srednica = (3.28084 * srednica)
                    QM = (QM * 0.062427)
                End If
                SIUNITA = SIUNITS
            End If
            ' The depth DL is the larger reading less the offset, T_FEET / 12 under flag 0 or
            ' T_METER otherwise. If that would be negative, DL stays 0. For example, a1 = 2.5, a2
            ' = 1.8 and T_FEET = 6 give DL = 2.0.
            If SIUNITS = 0 Then
                If a1 >= a2 And (a1 - (T_FEET / 12)) >= 0 Then
                    DL = (a1 - (T_FEET / 12))
                ElseIf a1 < a2 And (a2 - (T_FEET / 12)) >= 0 Then
                    DL = a2 - (T_FEET / 12)
                End If
            Else
                If ETC >= FTC And (ETC - T_METER) >= 0 Then
                    DL = ETC - T_METER
                ElseIf ETC < FTC And (FTC - T_METER) >= 0 Then
                    DL = FTC - T_METER
                End If
            End If
            ' Computes the area of the segment of a circle of diameter srednica filled to depth
            ' DL, then multiplies it by wysokosc. For srednica 2 and DL 1 this is (4/4)·acos(0) −
            ' 0 ≈ 1.5708, half the circle. A DL above srednica pushes the Acos argument below −1
            ' and yields NaN.
            If srednica <> 0 Then
                calib = ((srednica ^ 2 / 4) * Acos(1 - 2 * DL / srednica)) - (srednica / 2 - DL) * Math.Sqrt(srednica * DL - DL ^ 2)
                ' Assigning the formatted string back to the Single rounds the volume to five
                ' decimals.
                volume = String.Format("{0:0.00000}", calib * wysokosc)
                ' The same volume is scaled to the labelled unit, by 7.48052 for US gallons under
                ' flag 0 or by 1000 for litres otherwise. QM times volume gives the mass.
                If SIUNITS = 0 Then
                    VMETER.Text = String.Format("{0:0.00}", volume * 7.48052) & " US gal"
                    QMASS.Text = String.Format("{0:0.00}", volume * QM) & " pound"
                Else
                    VMETER.Text = String.Format("{0:0.00}", volume * 1000) & " liter"
                    QMASS.Text = String.Format("{0:0.00}", volume * QM) & " kg"


                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stops updates and clears the open flag. It also returns a custom session to CUSTOM 0, so the
    ''' next open reads TANK_7.txt.
    ''' </summary>
    Private Sub TANK_7_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Timer1.Enabled = False
        TANK7_FL = 0
        If CUSTOM = 7 Then CUSTOM = 0
    End Sub
End Class
