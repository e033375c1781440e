''' <summary>
''' Shows a cylindrical tank's level, volume and mass from live probe readings, and lets the user
''' edit and save the tank's seven-line data file. Load reads the file into T_NAME, T_ID,
''' T_MATERIAL, T_U, T_H, T_D and T_DENSITY order, converts the figures into the units of the global
''' SIUNITS flag and starts Timer1. On each tick where tankid matches SensorID, the code turns the
''' probe distances ETCdist and FTCdist into calibrated levels and shows them in feet and inches or
''' in metres. It then computes volume and mass from the larger of the two levels. Button1 opens an
''' edit panel filled from the file, Button2 validates and saves it and then closes the form, and
''' FormClosing stops the timer and clears TANK2_FL and CUSTOM. CUSTOM = 2 switches between the
''' fixed TANK_2.txt file and a file named by TNAME1.
''' </summary>
Public Class TANK_2

    Public volume, srednica, wysokosc As Single
    ''' <summary>
    ''' Unit flag of the values now held in wysokosc, srednica and QM (0 feet, 1 metres, as the
    ''' comments below label them); when it differs from the global SIUNITS, the next tick converts
    ''' those values.
    ''' </summary>
    Public SIUNITA As Integer
    ''' <summary>
    ''' Scratch values: feet carries raw file numbers before they are stored, and both hold the
    ''' feet/inches split for display (inch holds centimetres on the metric path).
    ''' </summary>
    Public feet, inch As Single
    Public flag As Integer
    ''' <summary>
    ''' Set to 3.14 in Load and used in every volume formula.
    ''' </summary>
    Public PI As Single
    ''' <summary>
    ''' Multiplied by the volume to give the mass, so it is a density per cubic foot or per cubic
    ''' metre; conversions use 16.01846 (lb/ft³ to kg/m³) and its inverse 0.062427.
    ''' </summary>
    Public QM As Single
    Public tankid As Integer
    Public SR As System.IO.StreamReader
    ''' <summary>
    ''' Used only to append a name and ID line to TNK_IDX.TXT when a new tank is saved.
    ''' </summary>
    Public SW As System.IO.StreamWriter


    Private Sub TANK_2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tmp As Object
        PI = 3.14
        ' With CUSTOM = 2, a tank chosen by the name TNAME1 is shown and its own file is edited in
        ' place; otherwise the fixed TANK_2.txt is the source.
        If CUSTOM <> 2 Then
            tmp = locpath & "\um_PROBE\GatewayPC_NET\TANK_2.txt"
        Else
            tmp = locpath & "\um_PROBE\GatewayPC_NET\" & TNAME1 & ".txt"
        End If

        ' Lines come back as strings in an Object array, so the assignments below convert them at
        ' run time; a missing line or a non-numeric entry throws here in Load, before the timer
        ' starts.
        Dim strArrayLine() As Object = System.IO.File.ReadAllLines(tmp)

        ' Only the named-tank mode shows the volume, mass and calibrated-level controls and
        ' relabels Button1.
        If CUSTOM = 2 Then
            Me.Text = strArrayLine(0)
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

        tankid = strArrayLine(1)
        SIUNITA = strArrayLine(3)
        If SIUNITS = SIUNITA Then

            feet = strArrayLine(4)
            wysokosc = feet
            feet = strArrayLine(5)
            srednica = feet
        
            QM = strArrayLine(6)
        ElseIf SIUNITS = 1 And SIUNITA = 0 Then

            feet = strArrayLine(4)
            wysokosc = feet * 0.3048
            feet = strArrayLine(5)
            srednica = feet * 0.3048

            QM = strArrayLine(6) * 16.01846

        ElseIf SIUNITS = 0 And SIUNITA = 1 Then
            feet = strArrayLine(4)
            wysokosc = 3.2808 * feet
            feet = strArrayLine(5)
            srednica = 3.2808 * feet

            QM = strArrayLine(6) * 0.062427

        End If
        ' Records that the held values are now in SIUNITS units, so the first tick does not
        ' convert them a second time.
        SIUNITA = SIUNITS


        ' Writes back the same lines that were read; nothing above changes strArrayLine.
        System.IO.File.WriteAllLines(tmp, CType(strArrayLine, String()))
        ' TANK2_FL = 1 marks the form as open; FormClosing resets it to 0.
        Timer1.Enabled = True
        TANK2_FL = 1

       
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim tmp1 As Single
        Dim tmp2 As Single
        Dim ETCD As Single
        Dim FTCD As Single
        Dim cal1 As Single
        Dim cal2 As Single
        Dim ST1 As Integer

        Dim srednia As Single
        Dim plast As Single

        ' Nothing updates unless this tank's ID equals SensorID; otherwise the controls keep their
        ' last values.
        If tankid = SensorID Then
            CutawayControl1.Level = Form1.MSChart2.Data
            '=========================================================================================
            '                                        SOFTWARE CONSTANTS - CABLE LENGTH
            '=========================================================================================
            Try
                ' Each SenFrq value selects straight-line calibration pairs, and a raw distance d
                ' is inverted as (d - b) / a, so with a = 2 and b = 10 a reading of 70 gives 30.
                ' The code below treats the results as inches, dividing by 12 and multiplying by
                ' 2.54. A SenFrq with no Case leaves ETCD and FTCD at 0.
                Select Case SenFrq

                    Case 0

                        ' With SoftRev above 10 the curve has three segments split at switchP0 and
                        ' switchP (r0, r1 and r pairs); at 10 or below only switchP splits it.
                        ' Case 0 never forces a non-positive FTCdist to 0.
                        If SoftRev > 10 Then
                            If ETCdist > switchP Then
                                ETCD = (ETCdist - rb) / ra

                            ElseIf ETCdist > switchP0 And ETCdist <= switchP Then
                                ETCD = (ETCdist - r1b) / r1a
                            Else
                                ETCD = (ETCdist - r0b) / r0a
                            End If

                            If FTCdist > switchP Then
                                FTCD = (FTCdist - rb) / ra

                            ElseIf FTCdist > switchP0 And FTCdist <= switchP Then
                                FTCD = (FTCdist - r1b) / r1a
                            Else
                                FTCD = (FTCdist - r0b) / r0a
                            End If
                         End If

                         
                        If SoftRev <= 10 Then
                            If ETCdist > switchP Then
                                ETCD = (ETCdist - rb) / ra

                            Else
                                ETCD = (ETCdist - r0b) / r0a
                            End If
                            If FTCdist > switchP Then
                                FTCD = (FTCdist - rb) / ra

                            Else
                                FTCD = (FTCdist - r0b) / r0a
                            End If
                        End If


                    Case 64

                        ' Above switchP the a/b pair applies, and at or below it the c/d pair
                        ' applies. An FTCdist of 0 or less gives FTCD = 0, while ETCdist has no
                        ' such guard. The remaining cases repeat this pattern with their own
                        ' pairs.
                        If ETCdist > switchP Then
                            ETCD = (ETCdist - f64b) / f64a

                        Else
                            ETCD = (ETCdist - f64d) / f64c
                        End If
                        If FTCdist > switchP Then
                            FTCD = (FTCdist - f64b) / f64a
                        ElseIf FTCdist > 0 Then
                            FTCD = (FTCdist - f64d) / f64c
                        Else
                            FTCD = 0
                        End If

                    Case 69

                        If ETCdist > switchP Then
                            ETCD = (ETCdist - f69b) / f69a

                        Else
                            ETCD = (ETCdist - f69d) / f69c
                        End If
                        If FTCdist > switchP Then
                            FTCD = (FTCdist - f69b) / f69a
                        ElseIf FTCdist > 0 Then
                            FTCD = (FTCdist - f69d) / f69c
                        Else
                            FTCD = 0
                        End If
                    Case 80

                        If ETCdist > switchP Then
                            ETCD = (ETCdist - f80b) / f80a

                        Else
                            ETCD = (ETCdist - f80d) / f80c
                        End If
                        If FTCdist > switchP Then
                            FTCD = (FTCdist - f80b) / f80a
                        ElseIf FTCdist > 0 Then
                            FTCD = (FTCdist - f80d) / f80c
                        Else
                            FTCD = 0
                        End If

                    Case 148

                        If ETCdist > switchP Then
                            ETCD = (ETCdist - f140b) / f140a

                        Else
                            ETCD = (ETCdist - f140d) / f140c
                        End If
                        If FTCdist > switchP Then
                            FTCD = (FTCdist - f140b) / f140a
                        ElseIf FTCdist > 0 Then
                            FTCD = (FTCdist - f140d) / f140c
                        Else
                            FTCD = 0
                        End If

                    Case 51

                        If ETCdist > switchP Then
                            ETCD = (ETCdist - f52b) / f52a

                        Else
                            ETCD = (ETCdist - f52d) / f52c
                        End If
                        If FTCdist > switchP Then
                            FTCD = (FTCdist - f52b) / f52a
                        ElseIf FTCdist > 0 Then
                            FTCD = (FTCdist - f52d) / f52c
                        Else
                            FTCD = 0
                        End If

                    Case 45

                        If ETCdist > switchP Then
                            ETCD = (ETCdist - f45b) / f45a

                        Else
                            ETCD = (ETCdist - f45d) / f45c
                        End If
                        If FTCdist > switchP Then
                            FTCD = (FTCdist - f45b) / f45a
                        ElseIf FTCdist > 0 Then
                            FTCD = (FTCdist - f45d) / f45c
                        Else
                            FTCD = 0
                        End If

                    Case 25

                        If ETCdist > switchP Then
                            ETCD = (ETCdist - f25b) / f25a

                        Else
                            ETCD = (ETCdist - f25d) / f25c
                        End If
                        If FTCdist > switchP Then
                            FTCD = (FTCdist - f25b) / f25a
                        ElseIf FTCdist > 0 Then
                            FTCD = (FTCdist - f25d) / f25c
                        Else
                            FTCD = 0
                        End If

                End Select

                ' SIUNITS = 0 shows feet and inches and sets plast and srednia in feet; any other
                ' value shows metres and sets them in metres.
                If SIUNITS = 0 Then
                    'USA UNITS FEET/INCHES
                    If ETCD > 0 Then
                        ' Int keeps the whole inches, so inch runs from 0 to 12. Example: 29.7
                        ' becomes 29 \ 12 = 2 feet, leaving 5.7 inches.
                        inch = ETCD - (Int(ETCD) \ 12) * 12
                        feet = Int(ETCD) \ 12

                        If inch < -0.9 Then
                            inch = 12 - Math.Abs(inch)

                            If feet >= 1 Then
                                feet = feet - 1
                            End If
                        End If

                    Else
                        ' A level of zero or below is shown as 0 feet 0.0 inches.
                        inch = 0
                        feet = 0
                    End If
                    ET_CALIB.Text = String.Format("{0:0}", feet) & " feet " & String.Format("{0:0.0}", inch) & " inches "
                    ' plast is the ET level in feet and srednia (below) is the FT level; both feed
                    ' the volume step.
                    plast = ETCD / 12
                    '=============================================================================================
                    If FTCD > 0 Then
                        inch = FTCD - (Int(FTCD) \ 12) * 12
                        feet = Int(FTCD) \ 12

                        If inch < -0.9 Then
                            inch = 12 - Math.Abs(inch)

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
                    srednia = FTCD / 12

                Else

                    ' Metric path: inches times 2.54 give centimetres, which are rounded down to a
                    ' quarter centimetre and shown in metres. Example: 29.7 in is 75.438 cm, so
                    ' ST1 = 75 and the fraction 0.438 becomes 0.25, giving cal1 = 0.7525 m.
                    ' Negative values are not zeroed here, unlike on the feet path.
                    ETCD = ETCD * 2.54


                    ' ST1 keeps the whole centimetres and tmp1 the fraction.
                    ST1 = Int(ETCD)
                    ' Int floors, so the fraction stays in [0, 1) even for a negative reading, and
                    ' exactly one branch below matches.
                    tmp1 = ETCD - ST1
                    If tmp1 >= 0 And tmp1 < 0.25 Then
                        tmp1 = 0

                    ElseIf tmp1 >= 0.25 And tmp1 < 0.5 Then
                        tmp1 = 0.25

                    ElseIf tmp1 >= 0.5 And tmp1 < 0.75 Then
                        tmp1 = 0.5
                    ElseIf tmp1 >= 0.75 And tmp1 < 1 Then
                        tmp1 = 0.75
                    End If

                    ' inch holds centimetres here, not inches.
                    inch = ST1 + tmp1
                    cal1 = inch / 100
                    ET_CALIB.Text = String.Format("{0:0.000}", cal1) & " m "
                    plast = cal1
                    '============================================================
                    FTCD = FTCD * 2.54

                    ' Same quarter-centimetre rounding for the FT reading.
                    ST1 = Int(FTCD)
                    tmp2 = FTCD - ST1
                    If tmp2 >= 0 And tmp2 < 0.25 Then
                        tmp2 = 0

                    ElseIf tmp2 >= 0.25 And tmp2 < 0.5 Then
                        tmp2 = 0.25

                    ElseIf tmp2 >= 0.5 And tmp2 < 0.75 Then
                        tmp2 = 0.5
                    ElseIf tmp2 >= 0.75 And tmp2 < 1 Then
                        tmp2 = 0.75
                    End If

                    inch = ST1 + tmp2
                    cal2 = inch / 100
                    FT_CALIB.Text = String.Format("{0:0.000}", cal2) & " m "

                    srednia = cal2
                End If
            Catch ex As Exception

                ' Any failure in calibration or formatting is logged with code 3. plast and
                ' srednia then keep 0 unless they were already set this tick, and the unit and
                ' volume steps still run.
                ErrNum = 3
                ErrLog(ErrNum, ex.Message)

            End Try
            '=========================================================================================================
            If SIUNITA <> SIUNITS Then
                ' Converts the held geometry and density when SIUNITS has changed since they were
                ' last set, then records the new units so this runs once per change. Example: a
                ' diameter of 10 ft becomes 3.048 m.
                If SIUNITS = 1 And SIUNITA = 0 Then       'FEET TO METRES

                    wysokosc = wysokosc * 0.3048
                    srednica = srednica * 0.3048
                    QM = QM * 16.01846


                ElseIf SIUNITS = 0 And SIUNITA = 1 Then  'METRES TO FEET

                    wysokosc = 3.28084 * wysokosc
                    srednica = 3.28084 * srednica
                    QM = QM * 0.062427

                End If
                SIUNITA = SIUNITS
            End If
            ' ========================================================================================================
            If SIUNITS = 0 Then
                ' Volume is the cylinder cross-section times the level above the T_FEET offset.
                ' Example: diameter 10 ft, level 8 ft, offset 0 gives 3.14 * 25 * 8 = 628 ft³.
                ' That is 4697.77 US gal, or 39187.2 lb at density 62.4. Each branch uses the
                ' larger of plast and srednia.
                If plast >= srednia Then
                    If plast - T_FEET / 12 >= 0 Then
                        ' The product is formatted to five decimals and converted back, so volume
                        ' is rounded to 0.00001; 7.48052 US gallons per cubic foot gives the
                        ' volume label. When the level is below the offset, nothing is updated and
                        ' the labels keep their last text.
                        volume = String.Format("{0:0.00000}", PI * ((srednica ^ 2) / 4) * (plast - T_FEET / 12))
                        VMETER.Text = String.Format("{0:0.00}", volume * 7.48052) & " US gal"
                        QMASS.Text = String.Format("{0:0.00}", volume * QM) & " pound"
                    End If
                ElseIf plast < srednia Then
                    If srednia - T_FEET / 12 >= 0 Then
                        volume = String.Format("{0:0.00000}", PI * ((srednica ^ 2) / 4) * (srednia - T_FEET / 12))
                        VMETER.Text = String.Format("{0:0.00}", volume * 7.48052) & " US gal"
                        QMASS.Text = String.Format("{0:0.00}", volume * QM) & " pound"
                    End If
                End If
            Else
                ' Cubic metres times 1000 give litres, and QM in kg per cubic metre gives kg.
                ' Example: diameter 2 m, level 1.5 m and T_METER 0 give 3.14 * 1 * 1.5 = 4.71 m³,
                ' shown as 4710.00 liter, and 4710 kg at a density of 1000.
                If plast >= srednia Then
                    If plast - T_METER >= 0 Then
                        volume = String.Format("{0:0.00000}", PI * ((srednica ^ 2) / 4) * (plast - T_METER))
                        VMETER.Text = String.Format("{0:0.00}", volume * 1000) & " liter"
                        QMASS.Text = String.Format("{0:0.00}", volume * QM) & " kg"
                    End If

                ElseIf plast < srednia Then
                    If srednia - T_METER >= 0 Then

                        volume = String.Format("{0:0.00000}", PI * ((srednica ^ 2) / 4) * (srednia - T_METER))
                        VMETER.Text = String.Format("{0:0.00}", volume * 1000) & " liter"
                        QMASS.Text = String.Format("{0:0.00}", volume * QM) & " kg"
                    End If

                End If
            End If

        End If

    End Sub
    Private Sub TANK_2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stops the tick updates and clears the TANK2_FL set in Load; resetting CUSTOM from 2 to 0
        ' makes the next open use TANK_2.txt again.
        Timer1.Enabled = False
        TANK2_FL = 0
        If CUSTOM = 2 Then CUSTOM = 0
    End Sub

    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Shows the edit panel and fills it from the same file Load chose; that file needs at
        ' least seven lines.
        GroupBox1.Visible = True
        Dim tmp As Object
        If CUSTOM <> 2 Then
            tmp = locpath & "\um_PROBE\GatewayPC_NET\TANK_2.txt"
        Else
            tmp = locpath & "\um_PROBE\GatewayPC_NET\" & TNAME1 & ".txt"
        End If
        Dim ff() As Object = System.IO.File.ReadAllLines(tmp)

        T_NAME.Text = ff(0)
        T_ID.Text = ff(1)
        T_MATERIAL.Text = ff(2)
        T_U.Text = ff(3)
        T_H.Text = ff(4)
        T_D.Text = ff(5)
        T_DENSITY.Text = ff(6)

        ' In named-tank mode the name and ID are locked, because Button2 then rewrites the file
        ' named by T_NAME.Text, and a changed name would point it at another file.
        If CUSTOM = 2 Then
            T_NAME.ReadOnly = True
            T_ID.ReadOnly = True
        Else
            T_NAME.ReadOnly = False
            T_ID.ReadOnly = False

        End If


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Nothing is saved unless CheckTank_name and CheckTank_numbers return 1.
        If CheckTank_name(T_NAME.Text) <> 1 OrElse CheckTank_numbers(T_ID.Text, T_U.Text, T_H.Text, T_D.Text, T_DENSITY.Text) <> 1 Then
            Exit Sub
        End If

        ' New tank: TANK_2.txt is read only as a template of lines. The seven fields are replaced,
        ' and the result goes to a new file named after T_NAME.Text, so TANK_2.txt stays as it
        ' was.
        If CUSTOM <> 2 Then
            Dim tmp As Object
            tmp = locpath & "\um_PROBE\GatewayPC_NET\TANK_2.txt"


            Dim strArrayLine() As Object = System.IO.File.ReadAllLines(tmp)
            strArrayLine(0) = T_NAME.Text
            strArrayLine(1) = T_ID.Text
            strArrayLine(2) = T_MATERIAL.Text
            strArrayLine(3) = T_U.Text
            strArrayLine(4) = T_H.Text
            strArrayLine(5) = T_D.Text
            strArrayLine(6) = T_DENSITY.Text

            tmp = locpath & "\um_PROBE\GatewayPC_NET\" & T_NAME.Text & ".txt"
            System.IO.File.WriteAllLines(tmp, CType(strArrayLine, String()))
            tankid = strArrayLine(1)

            tmp = locpath & "\um_PROBE\GatewayPC_NET\TNK_IDX.TXT"
            ' AppendText creates TNK_IDX.TXT if it does not exist and adds one name and ID line
            ' per save, so saving the same name twice lists it twice.
            SW = System.IO.File.AppendText(tmp)
            SW.WriteLine(T_NAME.Text & "  ID=" & tankid)
            SW.Close()

            ' The global SIUNITS takes the unit flag just saved, and the fields take the entered
            ' values with no conversion, because they come from the same lines as the flag. A flag
            ' other than 0 or 1 leaves the fields unchanged.
            SIUNITS = strArrayLine(3)
            If SIUNITS = 0 Then
                'tank calculate
                feet = strArrayLine(4)
                wysokosc = feet
                feet = strArrayLine(5)
                srednica = feet
                QM = strArrayLine(6)


            ElseIf SIUNITS = 1 Then
                'tank calculate 

                feet = strArrayLine(4)
                wysokosc = feet
                feet = strArrayLine(5)
                srednica = feet
                QM = strArrayLine(6)

            End If
            MsgBox("Tank data added to custom data base")
        ElseIf CUSTOM = 2 Then
            ' Named tank: the file named by the locked T_NAME.Text is rewritten in place, and the
            ' index file is not touched.
            Dim tmp As Object
            tmp = locpath & "\um_PROBE\GatewayPC_NET\" & T_NAME.Text & ".txt"

            Dim strArrayLine() As Object = System.IO.File.ReadAllLines(tmp)
            strArrayLine(0) = T_NAME.Text
            strArrayLine(1) = T_ID.Text
            strArrayLine(2) = T_MATERIAL.Text
            strArrayLine(3) = T_U.Text
            strArrayLine(4) = T_H.Text
            strArrayLine(5) = T_D.Text
            strArrayLine(6) = T_DENSITY.Text

            System.IO.File.WriteAllLines(tmp, CType(strArrayLine, String()))
            tankid = strArrayLine(1)

            SIUNITS = strArrayLine(3)
            If SIUNITS = 0 Then
                'tank calculate
                feet = strArrayLine(4)
                wysokosc = feet
                feet = strArrayLine(5)
                srednica = feet
                QM = strArrayLine(6)


            ElseIf SIUNITS = 1 Then
                'tank calculate 

                feet = strArrayLine(4)
                wysokosc = feet
                feet = strArrayLine(5)
                srednica = feet
                QM = strArrayLine(6)


            End If

        End If


        ' Closing runs FormClosing, which stops the timer and resets CUSTOM.
        Me.Close()

    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Hides the edit panel without saving anything.
        GroupBox1.Visible = False
    End Sub
End Class
