' Shows one tank's level, volume and mass, and lets the user edit that tank's data file. Load
' reads a seven-line text file: name, ID, material, unit flag, then two dimensions and a density.
' It converts those values to the current unit system and starts Timer1. On each tick, if the
' current sensor matches the tank ID, the tick turns two raw distances into calibrated heights and
' takes the liquid level from the larger one. It then fills the volume and mass labels. Button1
' loads the file into the edit group, Button2 writes it back and closes the form, and closing
' stops the timer and resets the shared flags.
Imports System.IO
Public Class TANK_6
    Public volume, srednica, wysokosc As Single
    ''' <summary>
    ''' Unit flag (0 or 1) that the dimension and density fields are currently expressed in; the
    ''' code compares it with SIUNITS to decide whether to rescale them.
    ''' </summary>
    Public SIUNITA As Integer
    Public feet, inch As Single
    Public flag As Integer
    ''' <summary>
    ''' QM is a density: the tick multiplies it by volume to show mass in pounds or kilograms.
    ''' </summary>
    Public PI, QM As Single
    Public tankid As Integer
    Public SR As StreamReader
    Public SW As StreamWriter

    Private Sub TANK_6_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PI = 3.14
        Dim TK6BUF(), TK6B As Object
        ' When CUSTOM is 6 the file is named after TNAME1; otherwise the fixed TANK_6.txt is used.
        ' Any missing file or one with fewer than seven lines throws here or at the indexing
        ' below.
        If CUSTOM <> 6 Then
            TK6B = locpath + "\um_PROBE\GatewayPC_NET\TANK_6.txt"
        Else
            TK6B = locpath + "\um_PROBE\GatewayPC_NET\" + TNAME1 + ".txt"
        End If
        TK6BUF = File.ReadAllLines(TK6B)
        If CUSTOM = 6 Then
            Me.Text = TK6BUF(0)
            Me.TANK_VOLUME.Visible = True
            Me.VMETER.Visible = True
            Me.MASS.Visible = True
            Me.QMASS.Visible = True
            Me.Label10.Visible = True
            Me.Label11.Visible = True
            Me.FT_CALIB.Visible = True
            Me.ET_CALIB.Visible = True
            Me.Button1.Text = "UPDATE TANK DATA"
        End If
        ' Implicit conversion from the file's text, so a non-numeric ID or unit line throws during
        ' Load.
        tankid = TK6BUF(1)
        SIUNITA = TK6BUF(3)
        If SIUNITS = SIUNITA Then
            feet = TK6BUF(4)
            wysokosc = feet
            feet = TK6BUF(5)
            srednica = feet
            QM = TK6BUF(6)
        ElseIf SIUNITS = 1 And SIUNITA = 0 Then
            feet = TK6BUF(4)
            wysokosc = feet * (0.3048)
            feet = TK6BUF(5)
            srednica = feet * (0.3048)
            QM = CSng(TK6BUF(6)) * 16.01846
        ElseIf SIUNITS = 0 And SIUNITA = 1 Then
            feet = TK6BUF(4)
            wysokosc = 3.2808 * feet
            feet = TK6BUF(5)
            srednica = 3.2808 * feet
            QM = CSng(TK6BUF(6)) * 0.062427
        End If
        ' The fields now match SIUNITS, so the tick rescales only if SIUNITS changes while the
        ' form is open.
        SIUNITA = SIUNITS
        ' The buffer is written back as read; the conversions above change only the fields, not
        ' the file.
        File.WriteAllLines(TK6B, CType(TK6BUF, String()))
        Me.Timer1.Enabled = True
        ' TANK6_FL marks the form as open; FormClosing clears it.
        TANK6_FL = 1
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Nothing is saved and the form stays open unless CheckTank_name and CheckTank_numbers
        ' return 1.
        If CheckTank_name(Me.T_NAME.Text) = 1 AndAlso CheckTank_numbers(Me.T_ID.Text, Me.T_U.Text, Me.T_H.Text, Me.T_D.Text, Me.T_DENSITY.Text) = 1 Then
            Dim TK6BUF(), TK6B As Object
            If CUSTOM <> 6 Then
                ' The non-custom branch uses TANK_6.txt as a template and saves the edited copy
                ' under a new file named after the tank name box.
                TK6B = locpath + "\um_PROBE\GatewayPC_NET\TANK_6.txt"
                TK6BUF = File.ReadAllLines(TK6B)
                TK6BUF(0) = Me.T_NAME.Text
                TK6BUF(1) = Me.T_ID.Text
                TK6BUF(2) = Me.T_MATERIAL.Text
                TK6BUF(3) = Me.T_U.Text
                TK6BUF(4) = Me.T_H.Text
                TK6BUF(5) = Me.T_D.Text
                TK6BUF(6) = Me.T_DENSITY.Text
                TK6B = locpath + "\um_PROBE\GatewayPC_NET\" + T_NAME.Text + ".txt"
                File.WriteAllLines(TK6B, CType(TK6BUF, String()))
                tankid = TK6BUF(1)
                ' Each save appends a "name  ID=n" line to TNK_IDX.TXT, so saving the same tank
                ' twice gives duplicate index lines.
                TK6B = locpath + "\um_PROBE\GatewayPC_NET\TNK_IDX.TXT"
                SW = File.AppendText(TK6B)
                SW.WriteLine(Me.T_NAME.Text & "  ID=" & tankid)
                SW.Close()
                ' The unit flag just entered becomes the global SIUNITS, and the fields take the
                ' entered numbers without conversion in either unit branch.
                SIUNITS = CType(TK6BUF(3), Integer)
                If SIUNITS = 0 Then
                    feet = TK6BUF(4)
                    wysokosc = feet
                    feet = TK6BUF(5)
                    srednica = feet
                    QM = TK6BUF(6)
                ElseIf SIUNITS = 1 Then
                    feet = TK6BUF(4)
                    wysokosc = feet
                    feet = TK6BUF(5)
                    srednica = feet
                    QM = TK6BUF(6)
                End If
                MsgBox("Tank data added to custom data base")
            ElseIf CUSTOM = 6 Then
                TK6B = locpath + "\um_PROBE\GatewayPC_NET\" + T_NAME.Text + ".txt"
                TK6BUF = File.ReadAllLines(TK6B)
                TK6BUF(0) = Me.T_NAME.Text
                TK6BUF(1) = Me.T_ID.Text
                TK6BUF(2) = Me.T_MATERIAL.Text
                TK6BUF(3) = Me.T_U.Text
                TK6BUF(4) = Me.T_H.Text
                TK6BUF(5) = Me.T_D.Text
                TK6BUF(6) = Me.T_DENSITY.Text
                File.WriteAllLines(TK6B, CType(TK6BUF, String()))
                tankid = TK6BUF(1)
                SIUNITS = CType(TK6BUF(3), Integer)
                If SIUNITS = 0 Then
                    feet = TK6BUF(4)
                    wysokosc = feet
                    feet = TK6BUF(5)
                    srednica = feet
                    QM = TK6BUF(6)
                ElseIf SIUNITS = 1 Then
                    feet = TK6BUF(4)
                    wysokosc = feet
                    feet = TK6BUF(5)
                    srednica = feet
                    QM = TK6BUF(6)
                End If
            End If
            ' Closing runs TANK_6_FormClosing, which stops the timer before the form goes away.
            Me.Close()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.GroupBox1.Visible = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.GroupBox1.Visible = True
        ' Fills the edit group from the same file that Load chose, so the boxes show the stored
        ' text rather than the unit-converted fields.
        Dim TK6B, TK6BUF() As Object
        If CUSTOM <> 6 Then
            TK6B = locpath + "\um_PROBE\GatewayPC_NET\TANK_6.txt"
        Else
            TK6B = locpath + "\um_PROBE\GatewayPC_NET\" + TNAME1 + ".txt"
        End If
        TK6BUF = File.ReadAllLines(TK6B)
        Me.T_NAME.Text = TK6BUF(0)
        Me.T_ID.Text = TK6BUF(1)
        Me.T_MATERIAL.Text = TK6BUF(2)
        Me.T_U.Text = TK6BUF(3)
        Me.T_H.Text = TK6BUF(4)
        Me.T_D.Text = TK6BUF(5)
        Me.T_DENSITY.Text = TK6BUF(6)
        ' For a custom tank the name and ID are locked, because Button2's custom branch uses the
        ' name box as the file name.
        If CUSTOM = 6 Then
            Me.T_NAME.ReadOnly = True
            Me.T_ID.ReadOnly = True
        Else
            Me.T_NAME.ReadOnly = False
            Me.T_ID.ReadOnly = False
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Ticks do nothing unless this tank's ID equals the global SensorID.
        If tankid = SensorID Then
            ' The cutaway drawing takes its level straight from Form1's chart value, independent
            ' of the calculation below.
            Me.CutawayControl1.Level = Form1.MSChart2.Data
            Dim tnk As Single
            Dim ini As Integer
            Dim inc As Single
            Dim et, ft1, ett, fttf As Single
            Dim lvl As Single

            Try
                ' SenFrq picks the calibration coefficients. Each reading is inverted from a
                ' linear fit, height = (distance - offset) / slope, and switchP selects which
                ' segment applies. An SenFrq value without a Case leaves et and ft1 at 0.
                Select Case SenFrq
                    Case 0
                        ' Newer SoftRev values use three segments split at switchP0 and switchP;
                        ' SoftRev 10 or below uses only two.
                        If SoftRev > 10 Then
                            If ETCdist > switchP Then
                                et = ((ETCdist - rb) / ra)
                            Else
                                If ETCdist > switchP0 And ETCdist <= switchP Then
                                    et = ((ETCdist - r1b) / r1a)
                                Else
                                    et = ((ETCdist - r0b) / r0a)
                                End If
                            End If
                            If FTCdist > switchP Then
                                ft1 = ((FTCdist - rb) / ra)
                            Else
                                If FTCdist > switchP0 And FTCdist <= switchP Then
                                    ft1 = ((FTCdist - r1b) / r1a)
                                Else
                                    ft1 = ((FTCdist - r0b) / r0a)
                                End If
                            End If
                        End If
                        If SoftRev <= 10 Then
                            If ETCdist > switchP Then
                                et = ((ETCdist - rb) / ra)
                            Else
                                et = ((ETCdist - r0b) / r0a)
                            End If
                            If FTCdist > switchP Then
                                ft1 = ((FTCdist - rb) / ra)
                            Else
                                ft1 = ((FTCdist - r0b) / r0a)
                            End If
                        End If
                    ' In the SenFrq cases, a non-positive FTCdist below switchP gives ft1 = 0
                    ' instead of a value from the fit; ETCdist has no such guard.
                    Case 64
                        If ETCdist > switchP Then
                            et = ((ETCdist - f64b) / f64a)
                        Else
                            et = ((ETCdist - f64d) / f64c)
                        End If
                        If FTCdist > switchP Then
                            ft1 = ((FTCdist - f64b) / f64a)
                        Else
                            If FTCdist > 0 Then
                                ft1 = ((FTCdist - f64d) / f64c)
                            Else
                                ft1 = 0.0
                            End If
                        End If
                    Case 69
                        If ETCdist > switchP Then
                            et = ((ETCdist - f69b) / f69a)
                        Else
                            et = ((ETCdist - f69d) / f69c)
                        End If
                        If FTCdist > switchP Then
                            ft1 = ((FTCdist - f69b) / f69a)
                        Else
                            If FTCdist > 0 Then
                                ft1 = ((FTCdist - f69d) / f69c)
                            Else
                                ft1 = 0.0
                            End If
                        End If
                    Case 80
                        If ETCdist > switchP Then
                            et = ((ETCdist - f80b) / f80a)
                        Else
                            et = ((ETCdist - f80d) / f80c)
                        End If
                        If FTCdist > switchP Then
                            ft1 = ((FTCdist - f80b) / f80a)
                        Else
                            If FTCdist > 0 Then
                                ft1 = ((FTCdist - f80d) / f80c)
                            Else
                                ft1 = 0.0
                            End If
                        End If
                    ' SenFrq 148 uses the f140 coefficient set.
                    Case 148
                        If ETCdist > switchP Then
                            et = ((ETCdist - f140b) / f140a)
                        Else
                            et = ((ETCdist - f140d) / f140c)
                        End If
                        If FTCdist > switchP Then
                            ft1 = ((FTCdist - f140b) / f140a)
                        Else
                            If FTCdist > 0 Then
                                ft1 = ((FTCdist - f140d) / f140c)
                            Else
                                ft1 = 0.0
                            End If
                        End If
                    Case 51
                        If ETCdist > switchP Then
                            et = ((ETCdist - f52b) / f52a)
                        Else
                            et = ((ETCdist - f52d) / f52c)
                        End If
                        If FTCdist > switchP Then
                            ft1 = ((FTCdist - f52b) / f52a)
                        Else
                            If FTCdist > 0 Then
                                ft1 = ((FTCdist - f52d) / f52c)
                            Else
                                ft1 = 0.0
                            End If
                        End If
                    Case 45
                        If ETCdist > switchP Then
                            et = ((ETCdist - f45b) / f45a)
                        Else
                            et = ((ETCdist - f45d) / f45c)
                        End If
                        If FTCdist > switchP Then
                            ft1 = ((FTCdist - f45b) / f45a)
                        Else
                            If FTCdist > 0 Then
                                ft1 = ((FTCdist - f45d) / f45c)
                            Else
                                ft1 = 0.0
                            End If
                        End If
                    Case 25
                        If ETCdist > switchP Then
                            et = ((ETCdist - f25b) / f25a)
                        Else
                            et = ((ETCdist - f25d) / f25c)
                        End If
                        If FTCdist > switchP Then
                            ft1 = ((FTCdist - f25b) / f25a)
                        Else
                            If FTCdist > 0 Then
                                ft1 = ((FTCdist - f25d) / f25c)
                            Else
                                ft1 = 0.0
                            End If
                        End If
                End Select
                ' Unit flag 0 shows feet and inches and keeps ett and fttf in feet; otherwise
                ' metres are shown and stored.
                If SIUNITS = 0 Then
                    If et > 0 Then
                        ' Int keeps the whole inches before dividing. Example: 35.8 in gives 2
                        ' feet and 11.8 inches.
                        inch = et - (Int(et) \ 12) * 12
                        feet = Int(et) \ 12
                        ' If inch came out below -0.9, it wraps to 12 minus its size and a foot is
                        ' borrowed when one is available.
                        If -0.9 > inch Then
                            inch = 12 - Math.Abs(inch)
                            If feet >= 1 Then
                                feet = feet - 1
                            End If
                        End If
                    Else
                        inch = 0.0
                        feet = 0.0
                    End If
                    Me.ET_CALIB.Text = String.Format("{0:0}", feet) & " feet " & String.Format("{0:0.0}", inch) & " inches "
                    ' Heights in inches become feet for the level step. Example: 35.8 in gives
                    ' 2.983 ft.
                    ett = et / 12
                    If ft1 > 0 Then
                        inch = ft1 - (Int(ft1) \ 12) * 12
                        feet = Int(ft1) \ 12
                        If -0.9 > inch Then
                            inch = 12 - Math.Abs(inch)
                            If feet >= 1 Then
                                feet = feet - 1
                            Else
                                ' Unlike the et branch, a wrap with no foot to borrow sets the
                                ' inches to zero.
                                inch = 0.0
                            End If
                        End If
                    Else
                        inch = 0.0
                        feet = 0.0
                    End If
                    Me.FT_CALIB.Text = String.Format("{0:0}", feet) & " feet " & String.Format("{0:0.0}", inch) & " inches "
                    fttf = ft1 / 12
                Else
                    ' Inches go to centimetres, keep the whole centimetre, snap the fraction down
                    ' to a quarter, then divide by 100 for metres. Example: 10 in = 25.4 cm, which
                    ' becomes 25.25 and shows as 0.253 m.
                    et = (et * 2.54)
                    ini = Int(et)
                    inc = et - ini
                    If 0.0 <= inc And inc < 0.25 Then
                        inc = 0.0
                    ElseIf 0.25 <= inc And inc < 0.5 Then
                        inc = 0.25
                    ElseIf 0.5 <= inc And inc < 0.75 Then
                        inc = 0.5
                    ElseIf 0.75 <= inc And inc < 1.0 Then
                        inc = 0.75
                    End If
                    inch = ini + inc
                    tnk = inch / 100
                    Me.ET_CALIB.Text = String.Format("{0:0.000}", tnk) & " m "
                    ett = tnk
                    ' Same quarter-centimetre snapping for the second reading. Example: 40 in =
                    ' 101.6 cm, which becomes 101.5 and shows 1.015 m.
                    ft1 = (ft1 * 2.54)
                    ini = Int(ft1)
                    inc = ft1 - ini
                    If 0.0 <= inc And inc < 0.25 Then
                        inc = 0.0
                    ElseIf 0.25 <= inc And inc < 0.5 Then
                        inc = 0.25
                    ElseIf 0.5 <= inc And inc < 0.75 Then
                        inc = 0.5
                    ElseIf 0.75 <= inc And inc < 1.0 Then
                        inc = 0.75
                    End If
                    inch = ini + inc
                    tnk = inch / 100
                    Me.FT_CALIB.Text = String.Format("{0:0.000}", tnk) & " m "
                    fttf = tnk
                End If
            Catch ex As Exception
                ErrNum = 3
                ErrLog(ErrNum, ex.Message)
            End Try
            ' Rescales the tank fields if SIUNITS changed after Load, for example through Button2.
            ' This uses 3.28084 where Load uses 3.2808.
            If SIUNITA <> SIUNITS Then
                If SIUNITS = 1 And SIUNITA = 0 Then
                    wysokosc = wysokosc * (0.3048)
                    srednica = srednica * (0.3048)
                    QM = QM * 16.01846
                ElseIf SIUNITS = 0 And SIUNITA = 1 Then
                    wysokosc = 3.28084 * wysokosc
                    srednica = 3.28084 * srednica
                    QM = QM * 0.062427
                End If
                SIUNITA = SIUNITS
            End If
            If SIUNITS = 0 Then
                ' The level is the larger of the two heights minus the T_FEET offset (in inches,
                ' hence /12) or T_METER. Example: ett 3.0, fttf 2.5, T_FEET 6 gives 3.0 - 0.5 =
                ' 2.5 ft. If the chosen height is below the offset, lvl stays 0.
                If ett >= fttf And ett - T_FEET / 12 >= 0 Then
                    lvl = ett - T_FEET / 12
                ElseIf ett < fttf And fttf - T_FEET / 12 >= 0 Then
                    lvl = fttf - T_FEET / 12
                End If
            Else
                If ett >= fttf And ett - T_METER >= 0 Then
                    lvl = ett - T_METER
                ElseIf ett < fttf And fttf - T_METER >= 0 Then
                    lvl = fttf - T_METER
                End If
            End If
            ' Cylinder volume is the circle area (π·d²/4, with PI set to 3.14 in Load) times the
            ' level, rounded to five decimals through the string. Example: d = 2 ft, level 1.5 ft
            ' gives 4.71 ft³.
            volume = String.Format("{0:0.00000}", PI * ((srednica ^ 2) / 4) * lvl)
            If SIUNITS = 0 Then
                ' 7.48052 US gallons per cubic foot; 4.71 ft³ shows as 35.23 US gal. Mass is
                ' volume times QM in lb/ft³.
                Me.VMETER.Text = String.Format("{0:0.00}", volume * 7.48052) & " US gal"
                Me.QMASS.Text = String.Format("{0:0.00}", volume * QM) & " pound"
            Else
                ' 1000 litres per cubic metre, and mass is volume times QM in kg/m³.
                Me.VMETER.Text = String.Format("{0:0.00}", volume * 1000.0) & " liter"
                Me.QMASS.Text = String.Format("{0:0.00}", volume * QM) & " kg"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stops the ticks, clears the open flag and drops custom mode, so the next open reads
    ''' TANK_6.txt unless CUSTOM is set to 6 again.
    ''' </summary>
    Private Sub TANK_6_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Timer1.Enabled = False
        TANK6_FL = 0
        If CUSTOM = 6 Then CUSTOM = 0
    End Sub
End Class
