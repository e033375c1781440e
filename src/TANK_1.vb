' Shows the live fill state of one cylindrical tank. On load it reads a seven-line tank file
' (name, ID, material, unit flag, height, diameter, density), converts the dimensions and density
' to the unit system in SIUNITS, and starts Timer1. On each tick whose SensorID matches the tank's
' ID, it turns the two distances ETCdist and FTCdist into inches with the calibration picked by
' SenFrq, then shows them as feet and inches or as metres. It then derives liquid volume and mass
' from the higher reading. Button1 and Button2 edit and save the same file fields, and closing the
' form stops the timer and clears TANK1_FL and CUSTOM.
Imports System.IO

Public Class TANK_1
    ''' <summary>
    ''' Last volume computed by Timer1_Tick, in cubic feet or cubic metres to match SIUNITS; the
    ''' display multiplies it by 7.48052 or 1000 for capacity and by QM for mass.
    ''' </summary>
    Public volume As Single
    ''' <summary>
    ''' Tank diameter, held in the unit system recorded in SIUNITA.
    ''' </summary>
    Public srednica As Single
    ''' <summary>
    ''' Tank height in the SIUNITA unit system; it is read only by Button5_Click's full-volume
    ''' formula and the unit conversions.
    ''' </summary>
    Public wysokosc As Single
    ''' <summary>
    ''' Unit flag of the values now held in wysokosc, srednica and QM; each conversion sets it to
    ''' SIUNITS, so a later tick converts again only if SIUNITS changes.
    ''' </summary>
    Public SIUNITA As Integer
    ''' <summary>
    ''' Scratch value, used both while reading file numbers and as the whole-feet part of a
    ''' displayed reading.
    ''' </summary>
    Public feet As Single
    Public inch As Single
    Public flag As Integer
    ''' <summary>
    ''' Set to 3.14 in Load, so volumes come out about 0.05 percent below those from Math.PI.
    ''' </summary>
    Public PI As Single
    ''' <summary>
    ''' Density: volume times QM gives the mass shown in QMASS, in pounds per cubic foot or
    ''' kilograms per cubic metre, as the 16.01846 conversion factor shows.
    ''' </summary>
    Public QM As Single
    Public tankid As Integer
    Public SR As IO.StreamReader
    Public SW As IO.StreamWriter

    Private Sub tank1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PI = 3.14

        Dim line As String()

        Dim ltank As Object

        ' With CUSTOM = 1 the file named by TNAME1 is read instead of TANK_1.txt.
        If CUSTOM <> 1 Then

            ltank = locpath & "\um_PROBE\GatewayPC_NET\TANK_1.txt"
        Else
            ltank = locpath & "\um_PROBE\GatewayPC_NET\" & TNAME1 & ".txt"

        End If


        line = File.ReadAllLines(ltank)

        ' Only custom mode shows the volume, mass and calibration controls and relabels Button1.
        If CUSTOM = 1 Then

            Me.Text = line(0)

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
        '***************************************************************
        tankid = CInt(line(1))
        SIUNITA = CInt(line(3))
        If SIUNITS = SIUNITA Then
            feet = CSng(line(4))
            wysokosc = feet
            feet = CSng(line(5))
            srednica = feet
            QM = CSng(line(6))

        ElseIf SIUNITS = 1 And SIUNITA = 0 Then
            ' Example: an imperial height of 10 ft becomes 10 × 0.3048 = 3.048 m, and density in
            ' pounds per cubic foot times 16.01846 gives kilograms per cubic metre.
            feet = CSng(line(4))
            wysokosc = CSng(feet * 0.3048)
            feet = CSng(line(5))
            srednica = CSng(feet * 0.3048)
            QM = CSng(CSng(line(6)) * 16.01846)
        ElseIf SIUNITS = 0 And SIUNITA = 1 Then

            ' Reverse case: 3 m becomes 3 × 3.2808 = 9.8424 ft, and density is multiplied by
            ' 0.062427.
            feet = CSng(line(4))
            wysokosc = CSng(3.2808 * feet)
            feet = CSng(line(5))
            srednica = CSng(3.2808 * feet)
            QM = CSng(CSng(line(6)) * 0.062427)

        End If
        ' Marks the held values as being in SIUNITS, so Timer1_Tick does not convert them a second
        ' time.
        SIUNITA = SIUNITS


        ' The array written is the one read above; converted values live only in the fields, so
        ' the file keeps its stored unit flag and numbers.
        File.WriteAllLines(ltank, line)

        Timer1.Enabled = True
        ' Marks the form as open; FormClosing sets it back to 0.
        TANK1_FL = 1
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim ttr As Single
        Dim temper As Integer
        Dim eint As Single
        Dim metty As Single
        Dim meter As Single
        '******************************************************************************************

        Dim ETCdistunit As Single

        Dim FTCdistunit As Single

        ' Readings from other sensors are skipped, so the display only follows the tank whose ID
        ' is in the loaded file.
        If tankid <> SensorID Then
            Exit Sub
        End If

        ' The cutaway level is set before the conversion, so it still updates when the Try block
        ' below fails.
        CutawayControl1.Level = Form1.MSChart2.Data
        Try

            ' Each case subtracts one coefficient from the distance and divides by another, with
            ' the pair chosen by comparing the distance to switchP; for example, hypothetical
            ' values 20 and 12 turn a distance of 500 into (500 − 20) / 12 = 40 inches. A SenFrq
            ' not listed leaves both results at 0, shown as 0 feet 0.0 inches or 0.000 m.
            Select Case SenFrq
                Case 0
                    ' Above SoftRev 10, case 0 splits at switchP0 as well, giving three ranges; at
                    ' 10 or below it uses two.
                    If SoftRev > 10 Then
                        If ETCdist > switchP Then
                            ETCdistunit = (ETCdist - rb) / ra
                        ElseIf ETCdist > switchP0 And ETCdist <= switchP Then
                            ETCdistunit = (ETCdist - r1b) / r1a
                        Else
                            ETCdistunit = (ETCdist - r0b) / r0a
                        End If
                        If FTCdist > switchP Then
                            FTCdistunit = (FTCdist - rb) / ra
                        ElseIf FTCdist > switchP0 And FTCdist <= switchP Then
                            FTCdistunit = (FTCdist - r1b) / r1a
                        Else
                            FTCdistunit = (FTCdist - r0b) / r0a
                        End If
                    End If

                    If SoftRev <= 10 Then
                        If ETCdist > switchP Then
                            ETCdistunit = (ETCdist - rb) / ra
                        Else
                            ETCdistunit = (ETCdist - r0b) / r0a
                        End If
                        If FTCdist > switchP Then
                            FTCdistunit = (FTCdist - rb) / ra
                        Else
                            FTCdistunit = (FTCdist - r0b) / r0a
                        End If

                    End If
                    '********************************************************************
                Case 64
                    If ETCdist > switchP Then
                        ETCdistunit = (ETCdist - f64b) / f64a
                    Else
                        ETCdistunit = (ETCdist - f64d) / f64c
                    End If

                    If FTCdist > switchP Then
                        FTCdistunit = (FTCdist - f64b) / f64a
                    Else
                        ' Unlike ETCdist, an FTCdist of 0 or less is forced to 0 rather than
                        ' calibrated; every other case does the same.
                        If FTCdist > 0 Then
                            FTCdistunit = (FTCdist - f64d) / f64c
                        Else
                            FTCdistunit = 0
                        End If

                    End If
                    '********************************************************************
                Case 69
                    If ETCdist > switchP Then

                        ETCdistunit = (ETCdist - f69b) / f69a
                    Else
                        ETCdistunit = (ETCdist - f69d) / f69c
                    End If
                    If FTCdist > switchP Then

                        FTCdistunit = (FTCdist - f69b) / f69a
                    Else
                        If FTCdist > 0 Then
                            FTCdistunit = (FTCdist - f69d) / f69c
                        Else
                            FTCdistunit = 0
                        End If

                    End If

                    '********************************************************************
                Case 80
                    If ETCdist > switchP Then
                        ETCdistunit = (ETCdist - f80b) / f80a
                    Else
                        ETCdistunit = (ETCdist - f80d) / f80c
                    End If

                    If FTCdist > switchP Then
                        FTCdistunit = (FTCdist - f80b) / f80a
                    Else
                        If FTCdist > 0 Then
                            FTCdistunit = (FTCdist - f80d) / f80c
                        Else
                            FTCdistunit = 0
                        End If

                    End If
                    '******************************************************************
                Case 148
                    If ETCdist > switchP Then
                        ETCdistunit = (ETCdist - f140b) / f140a
                    Else
                        ETCdistunit = (ETCdist - f140d) / f140c
                    End If

                    If FTCdist > switchP Then

                        FTCdistunit = (FTCdist - f140b) / f140a
                    Else
                        If FTCdist > 0 Then
                            FTCdistunit = (FTCdist - f140d) / f140c
                        Else
                            FTCdistunit = 0
                        End If

                    End If
                    '********************************************************************
                Case 51
                    If ETCdist > switchP Then
                        ETCdistunit = (ETCdist - f52b) / f52a
                    Else
                        ETCdistunit = (ETCdist - f52d) / f52c
                    End If

                    If FTCdist > switchP Then
                        FTCdistunit = (FTCdist - f52b) / f52a
                    Else
                        If FTCdist > 0 Then
                            FTCdistunit = (FTCdist - f52d) / f52c
                        Else
                            FTCdistunit = 0
                        End If

                    End If
                    '********************************************************************
                Case 45
                    If ETCdist > switchP Then
                        ETCdistunit = (ETCdist - f45b) / f45a
                    Else
                        ETCdistunit = (ETCdist - f45d) / f45c
                    End If

                    If FTCdist > switchP Then
                        FTCdistunit = (FTCdist - f45b) / f45a
                    Else
                        If FTCdist > 0 Then
                            FTCdistunit = (FTCdist - f45d) / f45c
                        Else
                            FTCdistunit = 0
                        End If

                    End If
                    '********************************************************************
                Case 25
                    If ETCdist > switchP Then
                        ETCdistunit = (ETCdist - f25b) / f25a
                    Else
                        ETCdistunit = (ETCdist - f25d) / f25c
                    End If
                    If FTCdist > switchP Then
                        FTCdistunit = (FTCdist - f25b) / f25a
                    Else
                        If FTCdist > 0 Then
                            FTCdistunit = (FTCdist - f25d) / f25c
                        Else
                            FTCdistunit = 0
                        End If

                    End If
                    '********************************************************************
            End Select

            ' This splits inches into feet and inches. Int keeps the whole inches, so 40.3 gives
            ' feet = 40 \ 12 = 3 and inch = 40.3 - 36 = 4.3, shown as "3 feet 4.3 inches".
            If SIUNITS = 0 Then
                ' Non-positive readings display as 0 feet 0.0 inches, yet metty below is still
                ' derived from the raw value.
                If ETCdistunit > 0 Then
                    inch = ETCdistunit - (Int(ETCdistunit) \ 12) * 12
                    feet = Int(ETCdistunit) \ 12

                    If -0.9 > inch Then
                        inch = 12 - Math.Abs(inch)
                        If feet >= 1 Then
                            feet -= 1
                        End If
                    End If
                Else
                    inch = 0
                    feet = 0
                End If

                ET_CALIB.Text = String.Format("{0:0}", feet) & " feet " & String.Format("{0:0.0}", inch) & " inches "

                ' metty and meter hold the two readings in feet for the volume step.
                metty = ETCdistunit / 12

                If FTCdistunit > 0 Then
                    inch = FTCdistunit - (Int(FTCdistunit) \ 12) * 12
                    feet = Int(FTCdistunit) \ 12

                    If -0.9 > inch Then
                        inch = 12 - Math.Abs(inch)
                        If feet >= 1 Then
                            feet -= 1
                        Else
                            inch = 0
                        End If
                    End If
                Else

                    inch = 0
                    feet = 0
                End If

                FT_CALIB.Text = String.Format("{0:0}", feet) & " feet " & String.Format("{0:0.0}", inch) & " inches "

                meter = FTCdistunit / 12

            Else

                ' Inches * 2.54 gives centimetres, and the fraction is snapped down to a quarter.
                ' For example, 40.3 in gives 102.362 cm, Int gives 102, and ttr 0.362 becomes
                ' 0.25, so the result is 102.25 cm = 1.0225 m.
                ETCdistunit = ETCdistunit * 2.54
                temper = Int(ETCdistunit)
                ttr = ETCdistunit - temper

                If 0 <= ttr And ttr < 0.25 Then
                    ttr = 0
                ElseIf 0.25 <= ttr And ttr < 0.5 Then
                    ttr = 0.25
                ElseIf 0.5 <= ttr And ttr < 0.75 Then
                    ttr = 0.5
                ElseIf 0.75 <= ttr And ttr < 1 Then
                    ttr = 0.75
                End If


                inch = temper + ttr
                ' Dividing centimetres by 100 gives metres, shown to three decimals and kept in
                ' metty for the volume.
                eint = inch / 100
                ET_CALIB.Text = String.Format("{0:0.000}", eint) & " m "

                metty = eint


                FTCdistunit = FTCdistunit * 2.54
                temper = Int(FTCdistunit)
                ttr = FTCdistunit - temper

                If 0 <= ttr And ttr < 0.25 Then
                    ttr = 0
                ElseIf 0.25 <= ttr And ttr < 0.5 Then
                    ttr = 0.25
                ElseIf 0.5 <= ttr And ttr < 0.75 Then
                    ttr = 0.5
                ElseIf 0.75 <= ttr And ttr < 1 Then
                    ttr = 0.75
                End If

                inch = temper + ttr
                eint = inch / 100
                FT_CALIB.Text = String.Format("{0:0.000}", eint) & " m "

                meter = eint

            End If


        Catch ex As Exception

            ' Any exception in conversion or formatting is logged with code 3 and the tick carries
            ' on; the volume step then uses whatever metty and meter reached, 0 if never assigned.
            ErrNum = 3

            ErrLog(ErrNum, ex.Message)

        End Try


        '******************************************************************************


        If SIUNITA <> SIUNITS Then

            ' If SIUNITS changed while the form is open, the held dimensions and density are
            ' converted once here, with the same factors as Load.
            If SIUNITS = 1 And SIUNITA = 0 Then

                wysokosc = CSng(wysokosc * 0.3048)

                srednica = CSng(srednica * 0.3048)

                QM = CSng(QM * 16.01846)

            ElseIf SIUNITS = 0 And SIUNITA = 1 Then

                wysokosc = CSng(3.28084 * wysokosc)

                srednica = CSng(3.28084 * srednica)

                QM = CSng(QM * 0.062427)

            End If

            ' Recording the new unit system stops later ticks from converting the same values
            ' again.
            SIUNITA = SIUNITS

        End If


        ' Volume is π × d² / 4 times the liquid height, taken as the larger reading minus an
        ' offset (T_FEET / 12 in feet mode, T_METER in metric mode); when that height is negative,
        ' the labels keep their previous text.
        If SIUNITS = 0 Then
            If metty >= meter Then
                If (metty - T_FEET / 12) >= 0 Then
                    ' Example: srednica 4 ft, metty 5 and T_FEET 12 give 3.14 × 4 × (5 − 1) =
                    ' 50.24 cubic feet, shown as 375.82 US gal; the round trip through "0.00000"
                    ' rounds the volume to five decimals.
                    volume = CSng(String.Format("{0:0.00000}", (PI * (srednica ^ 2 / 4) * (metty - T_FEET / 12))))
                    ' 7.48052 US gallons make one cubic foot; mass is volume times QM in pounds.
                    VMETER.Text = String.Format("{0:0.00}", volume * 7.48052) & " US gal"
                    QMASS.Text = String.Format("{0:0.00}", volume * QM) & " pound"
                End If
            ElseIf metty < meter Then
                If (meter - T_FEET / 12) >= 0 Then
                    volume = CSng(String.Format("{0:0.00000}", (PI * (srednica ^ 2 / 4) * (meter - T_FEET / 12))))
                    VMETER.Text = String.Format("{0:0.00}", volume * 7.48052) & " US gal"
                    QMASS.Text = String.Format("{0:0.00}", volume * QM) & " pound"
                End If
            End If
        Else
            If metty >= meter Then
                If (metty - T_METER) >= 0 Then
                    ' Example: srednica 2 m, metty 1.5 and T_METER 0.5 give 3.14 × 1 × 1 = 3.14
                    ' cubic metres, shown as 3140.00 liter and, with QM 1000, 3140.00 kg.
                    volume = CSng(String.Format("{0:0.00000}", (PI * (srednica ^ 2 / 4) * (metty - T_METER))))
                    VMETER.Text = String.Format("{0:0.00}", volume * 1000) & " liter"
                    QMASS.Text = String.Format("{0:0.00}", volume * QM) & " kg"
                End If
            ElseIf metty < meter Then
                If (meter - T_METER) >= 0 Then
                    volume = CSng(String.Format("{0:0.00000}", (PI * (srednica ^ 2 / 4) * (meter - T_METER))))
                    VMETER.Text = String.Format("{0:0.00}", volume * 1000) & " liter"
                    QMASS.Text = String.Format("{0:0.00}", volume * QM) & " kg"
                End If
            End If
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Full-tank volume from the held dimensions; for example, diameter 2 and height 3 give
        ' 3.14 × 1 × 3 = 9.42.
        volume = PI * (srednica * srednica / 4) * wysokosc

    End Sub

    Private Sub TANK_1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Enabled = False
        TANK1_FL = 0
        ' Clearing CUSTOM makes the next opening of the form read TANK_1.txt again.
        If CUSTOM = 1 Then CUSTOM = 0
    End Sub
    ''' <summary>
    ''' Fills the editor from the same file Load chose; the raw file text is shown, so the values
    ''' appear in their stored units, not the converted ones.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        GroupBox1.Visible = True

        Dim line As String()
        Dim ltank As Object

        If CUSTOM <> 1 Then

            ltank = locpath & "\um_PROBE\GatewayPC_NET\TANK_1.txt"
        Else
            ltank = locpath & "\um_PROBE\GatewayPC_NET\" & TNAME1 & ".txt"

        End If

        line = File.ReadAllLines(ltank)

        T_NAME.Text = line(0)
        T_ID.Text = line(1)
        T_MATERIAL.Text = line(2)

        T_U.Text = line(3)
        T_H.Text = line(4)
        T_D.Text = line(5)
        T_DENSITY.Text = line(6)

        ' In custom mode the save path is built from T_NAME.Text, so locking name and ID keeps the
        ' save tied to the file that was loaded.
        If CUSTOM = 1 Then


            T_NAME.ReadOnly = True
            T_ID.ReadOnly = True

        Else
            T_NAME.ReadOnly = False
            T_ID.ReadOnly = False

        End If

    End Sub
    ''' <summary>
    ''' Nothing is written unless CheckTank_name and CheckTank_numbers return 1.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim line As String()
        Dim ltank As Object
        If CheckTank_name(T_NAME.Text) <> 1 OrElse CheckTank_numbers(T_ID.Text, T_U.Text, T_H.Text, T_D.Text, T_DENSITY.Text) <> 1 Then

            Exit Sub

        End If

        ' In non-custom mode TANK_1.txt serves as a template: its first seven lines are replaced
        ' and the result is saved under the tank name, leaving TANK_1.txt itself unchanged.
        If CUSTOM <> 1 Then

            ltank = locpath & "\um_PROBE\GatewayPC_NET\TANK_1.txt"

            line = File.ReadAllLines(ltank)

            line(0) = T_NAME.Text
            line(1) = T_ID.Text
            line(2) = T_MATERIAL.Text
            line(3) = T_U.Text
            line(4) = T_H.Text
            line(5) = T_D.Text
            line(6) = T_DENSITY.Text

            ltank = locpath & "\um_PROBE\GatewayPC_NET\" & T_NAME.Text & ".txt"

            ' A file with the same name is overwritten; lines past the seventh are copied from the
            ' template unchanged.
            File.WriteAllLines(ltank, line)

            tankid = CInt(line(1))

            ' Every save appends a "name  ID=n" line to TNK_IDX.TXT, so saving the same name twice
            ' adds a second entry.
            ltank = locpath & "\um_PROBE\GatewayPC_NET\TNK_IDX.TXT"

            SW = File.AppendText(ltank)
            SW.WriteLine(T_NAME.Text & "  ID=" & tankid)
            SW.Close()
            ' The global SIUNITS is switched to the unit flag just saved, so both branches load
            ' the raw numbers the same way, with no conversion.
            SIUNITS = CInt(line(3))
            If SIUNITS = 0 Then
                feet = CSng(line(4))
                wysokosc = feet
                feet = CSng(line(5))
                srednica = feet
                QM = CSng(line(6))

            ElseIf SIUNITS = 1 Then
                feet = CSng(line(4))
                wysokosc = feet
                feet = CSng(line(5))
                srednica = feet
                QM = CSng(line(6))

            End If

            MsgBox("Tank data added to custom data base")

        ElseIf CUSTOM = 1 Then

            ' Custom mode rereads and rewrites the file named by T_NAME.Text in place, so that
            ' file must already exist with at least seven lines.
            ltank = locpath & "\um_PROBE\GatewayPC_NET\" & T_NAME.Text & ".txt"
            line = File.ReadAllLines(ltank)

            line(0) = T_NAME.Text
            line(1) = T_ID.Text
            line(2) = T_MATERIAL.Text
            line(3) = T_U.Text
            line(4) = T_H.Text
            line(5) = T_D.Text
            line(6) = T_DENSITY.Text

            File.WriteAllLines(ltank, line)

            tankid = CInt(line(1))
            SIUNITS = CInt(line(3))
            If SIUNITS = 0 Then
                feet = CSng(line(4))
                wysokosc = feet
                feet = CSng(line(5))
                srednica = feet
                QM = CSng(line(6))

            ElseIf SIUNITS = 1 Then
                feet = CSng(line(4))
                wysokosc = feet
                feet = CSng(line(5))
                srednica = feet
                QM = CSng(line(6))

            End If

        End If

        ' Closing runs FormClosing, which stops the timer and clears TANK1_FL and CUSTOM.
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Hides the editor without writing anything.
        GroupBox1.Visible = False
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
