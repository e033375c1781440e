' Shows live level readings and the computed contents of one tank whose description is a text file
' of at least nine lines: name, ID, material, unit flag, two heights, length, width and density.
' Load reads the file chosen by CUSTOM, converts the dimensions into the program's current unit
' system, records that system in SIUNITA, and starts Timer1. Each tick, when the tank ID matches
' SensorID, turns two probe distances into heights with the calibration set for SenFrq, shows
' them, and derives volume and mass from the higher one. Button1 opens an editor filled from the
' file, and Button2 validates and saves it, possibly switching the global units, then closes the
' form. TANK8_FL is 1 while the form is open; FormClosing stops the timer, resets the flag and
' clears a CUSTOM value of 8.
Imports System.IO

Public Class TANK_8
    ''' <summary>
    ''' Tank contents in cubic feet when SIUNITS is 0 and in cubic metres otherwise, because the
    ''' depth and the dimensions it is computed from share one unit system.
    ''' </summary>
    Public volume As Single
    Public LENGTH As Single
    Public szerokosc As Single
    Public wysokosc As Single
    ''' <summary>
    ''' Read from TANK_DATA(5); the depth at which the volume formula switches from the tapered
    ''' lower part to the straight-sided upper part.
    ''' </summary>
    Public wysokosc1 As Single
    ''' <summary>
    ''' Unit system the dimension fields currently hold (0 for feet, 1 for metres). Each tick
    ''' compares it with the global SIUNITS, so the tank is rescaled once when the program's units
    ''' change while the form is open.
    ''' </summary>
    Public SIUNITA As Integer
    ''' <summary>
    ''' Scratch value used both to parse file lines and to hold whole feet for the height labels.
    ''' </summary>
    Public feet As Single
    Public inch As Single
    Public flag As Integer
    Public PI As Single
    ''' <summary>
    ''' Density, in pounds per cubic foot or kilograms per cubic metre to match SIUNITA; mass is
    ''' volume times this.
    ''' </summary>
    Public QM As Single
    ''' <summary>
    ''' Ticks update the display only while this equals SensorID.
    ''' </summary>
    Public tankid As Integer
    Public SR As StreamReader
    Public SW As StreamWriter
    
    Private Sub TANK_8_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim TANK_DATA() As String
        Dim sciezka As Object

        PI = 3.14
        ' In CUSTOM mode 8 the file named by TNAME1 is used, otherwise the fixed TANK_8.txt.
        If CUSTOM <> 8 Then
            sciezka = locpath & "\um_PROBE\GatewayPC_NET\" & "TANK_8.txt"
        Else
            sciezka = locpath & "\um_PROBE\GatewayPC_NET\" & TNAME1 & ".txt"
        End If


        TANK_DATA = System.IO.File.ReadAllLines(sciezka)
        ' Mode 8 shows the volume and mass controls, uses the stored name as the title, and
        ' relabels the edit button.
        If CUSTOM = 8 Then
            Me.Text = TANK_DATA(0)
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
        ' String-to-number conversion here throws on a non-numeric line, and reading index 8 below
        ' throws if the file has fewer than nine lines.
        tankid = TANK_DATA(1)
        SIUNITA = TANK_DATA(3)

        ' Dimensions are brought into the current units. Example: 10 ft stored with SIUNITS 1
        ' becomes 3.048 m, and a density of 40 lb per cubic foot becomes about 640.74 kg per cubic
        ' metre. A unit flag other than 0 or 1 that differs from SIUNITS leaves every dimension at
        ' 0.
        If SIUNITS = SIUNITA Then
            feet = TANK_DATA(4)
            wysokosc = feet
            feet = TANK_DATA(5)
            wysokosc1 = feet
            feet = TANK_DATA(6)
            LENGTH = feet
            feet = TANK_DATA(7)
            szerokosc = feet
            QM = TANK_DATA(8)
        ElseIf SIUNITS = 1 And SIUNITA = 0 Then
            feet = TANK_DATA(4)
            wysokosc = feet * 0.3048
            feet = TANK_DATA(5)
            wysokosc1 = feet * 0.3048
            feet = TANK_DATA(6)
            LENGTH = feet * 0.3048
            feet = TANK_DATA(7)
            szerokosc = feet * 0.3048
            QM = CSng(TANK_DATA(8)) * 16.01846

        ElseIf SIUNITS = 0 And SIUNITA = 1 Then
            feet = TANK_DATA(4)
            wysokosc = 3.2808 * feet
            feet = TANK_DATA(5)
            wysokosc1 = 3.2808 * feet
            feet = TANK_DATA(6)
            LENGTH = 3.2808 * feet
            feet = TANK_DATA(7)
            szerokosc = 3.2808 * feet
            QM = CSng(TANK_DATA(8)) * 0.062427

        End If
        ' From here the fields hold SIUNITS units, which the tick handler relies on when it checks
        ' for a later unit change.
        SIUNITA = SIUNITS

        System.IO.File.WriteAllLines(sciezka, TANK_DATA)
        Timer1.Enabled = True
        TANK8_FL = 1
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim hd1 As Single
        Dim hd2 As Single
        Dim hdm1 As Single
        Dim hdf1 As Single
        Dim pomiar As Single

        If tankid = SensorID Then
            ' Cutaway fill is the complement of the chart value, so a chart value of 30 gives a
            ' level of 70.
            CutawayControl1.Level = 100 - Form1.MSChart2.Data
            Try
                ' Each calibration inverts a straight line, height = (distance - offset) / slope,
                ' and picks the line by comparing the distance with switchP. Example with slope 2
                ' and offset 10: a distance of 50 gives 20 inches. A SenFrq not listed leaves both
                ' heights at 0.
                Select Case SenFrq
                    Case 0

                        ' Later software revisions use three segments, split at switchP0 and
                        ' switchP; earlier ones use two.
                        If SoftRev > 10 Then
                            If ETCdist > switchP Then
                                hdm1 = (ETCdist - rb) / (ra)
                            ElseIf ETCdist > switchP0 And ETCdist <= switchP Then
                                hdm1 = (ETCdist - r1b) / (r1a)
                            Else
                                hdm1 = (ETCdist - r0b) / (r0a)
                            End If


                            If FTCdist > switchP Then
                                hdf1 = (FTCdist - rb) / (ra)
                            ElseIf FTCdist > switchP0 And FTCdist <= switchP Then
                                hdf1 = (FTCdist - r1b) / (r1a)
                            Else
                                hdf1 = (FTCdist - r0b) / (r0a)
                            End If
                        End If

                        If SoftRev <= 10 Then
                            If ETCdist > switchP Then
                                hdm1 = (ETCdist - rb) / (ra)
                            Else
                                hdm1 = (ETCdist - r0b) / (r0a)
                            End If


                            If FTCdist > switchP Then
                                hdf1 = (FTCdist - rb) / (ra)
                            Else
                                hdf1 = (FTCdist - r0b) / (r0a)
                            End If
                        End If


                    Case 64



                        ' The fixed-frequency cases differ only in their coefficient sets: the a/b
                        ' pair above switchP and the c/d pair at or below it. A FTC distance of 0
                        ' or less gives a height of 0, while the ETC height has no such guard.
                        If ETCdist > switchP Then
                            hdm1 = (ETCdist - f64b) / (f64a)
                        Else
                            hdm1 = (ETCdist - f64d) / (f64c)
                        End If


                        If FTCdist > switchP Then
                            hdf1 = (FTCdist - f64b) / (f64a)
                        ElseIf FTCdist > 0 Then
                            hdf1 = (FTCdist - f64d) / (f64c)
                        Else
                            hdf1 = 0
                        End If

                    Case 69


                        If ETCdist > switchP Then
                            hdm1 = (ETCdist - f69b) / (f69a)
                        Else
                            hdm1 = (ETCdist - f69d) / (f69c)
                        End If


                        If FTCdist > switchP Then
                            hdf1 = (FTCdist - f69b) / (f69a)
                        ElseIf FTCdist > 0 Then
                            hdf1 = (FTCdist - f69d) / (f69c)
                        Else
                            hdf1 = 0
                        End If

                    Case 80


                        If ETCdist > switchP Then
                            hdm1 = (ETCdist - f80b) / (f80a)
                        Else
                            hdm1 = (ETCdist - f80d) / (f80c)
                        End If


                        If FTCdist > switchP Then
                            hdf1 = (FTCdist - f80b) / (f80a)
                        ElseIf FTCdist > 0 Then
                            hdf1 = (FTCdist - f80d) / (f80c)
                        Else
                            hdf1 = 0
                        End If

                    Case 148


                        If ETCdist > switchP Then
                            hdm1 = (ETCdist - f140b) / (f140a)
                        Else
                            hdm1 = (ETCdist - f140d) / (f140c)
                        End If


                        If FTCdist > switchP Then
                            hdf1 = (FTCdist - f140b) / (f140a)
                        ElseIf FTCdist > 0 Then
                            hdf1 = (FTCdist - f140d) / (f140c)
                        Else
                            hdf1 = 0
                        End If


                    Case 51


                        If ETCdist > switchP Then
                            hdm1 = (ETCdist - f52b) / (f52a)
                        Else
                            hdm1 = (ETCdist - f52d) / (f52c)
                        End If


                        If FTCdist > switchP Then
                            hdf1 = (FTCdist - f52b) / (f52a)
                        ElseIf FTCdist > 0 Then
                            hdf1 = (FTCdist - f52d) / (f52c)
                        Else
                            hdf1 = 0
                        End If


                    Case 45


                        If ETCdist > switchP Then
                            hdm1 = (ETCdist - f45b) / (f45a)
                        Else
                            hdm1 = (ETCdist - f45d) / (f45c)
                        End If


                        If FTCdist > switchP Then
                            hdf1 = (FTCdist - f45b) / (f45a)
                        ElseIf FTCdist > 0 Then
                            hdf1 = (FTCdist - f45d) / (f45c)
                        Else
                            hdf1 = 0
                        End If


                    Case 25


                        If ETCdist > switchP Then
                            hdm1 = (ETCdist - f25b) / (f25a)
                        Else
                            hdm1 = (ETCdist - f25d) / (f25c)
                        End If

                        If FTCdist > switchP Then
                            hdf1 = (FTCdist - f25b) / (f25a)
                        ElseIf FTCdist > 0 Then
                            hdf1 = (FTCdist - f25d) / (f25c)
                        Else
                            hdf1 = 0
                        End If


                End Select

                ' Heights come out of the calibration in inches; the imperial display splits them
                ' into feet and inches, and a reading of 0 or less shows as 0 feet 0 inches.
                If SIUNITS = 0 Then
                    If hdm1 > 0 Then
                        ' Int keeps the whole inches before dividing. Example: 17.8 gives 1 foot
                        ' 5.8 inches.
                        inch = hdm1 - (Int(hdm1) \ 12) * 12
                        feet = Int(hdm1) \ 12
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
                    ET_CALIB.Text = String.Format("{0:0}", feet) + " feet " + String.Format("{0:0.0}", inch) + " inches "
                    ' Kept in feet for the depth calculation below; this uses the unrounded
                    ' reading, not the displayed parts.
                    hd1 = hdm1 / 12
                    If hdf1 > 0 Then
                        inch = hdf1 - (Int(hdf1) \ 12) * 12
                        feet = Int(hdf1) \ 12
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
                    FT_CALIB.Text = String.Format("{0:0}", feet) + " feet " + String.Format("{0:0.0}", inch) + " inches "
                    hd2 = hdf1 / 12

                Else
                    ' Inches become centimetres. Unlike the imperial branch, readings of 0 or less
                    ' are not zeroed here.
                    hdm1 = hdm1 * 2.54
                    ' Int keeps the whole centimetres and the remainder is snapped down to a
                    ' quarter centimetre. Example: 4 inches gives 10.16 cm, then 10 cm, then 0.100
                    ' m.
                    Dim intpart As Integer = Int(hdm1)
                    Dim rem1 As Single = hdm1 - intpart
                    If ((0 <= rem1) And (rem1 < 0.25)) Then
                        rem1 = 0
                    ElseIf ((0.25 <= rem1) And (rem1 < 0.5)) Then
                        rem1 = 0.25
                    ElseIf ((0.5 <= rem1) And (rem1 < 0.75)) Then
                        rem1 = 0.5
                    ElseIf (0.75 <= rem1) And (rem1 < 1) Then
                        rem1 = 0.75
                    End If
                    Dim rem2 As Single
                    inch = intpart + rem1
                    rem2 = inch / 100
                    ET_CALIB.Text = String.Format("{0:0.000}", rem2) + " m "
                    hd1 = rem2

                    ' The FTC reading gets the same quarter-centimetre snapping and conversion to
                    ' metres.
                    hdf1 = hdf1 * 2.54
                    intpart = Int(hdf1)
                    rem1 = hdf1 - intpart
                    If ((0 <= rem1) And (rem1 < 0.25)) Then
                        rem1 = 0
                    ElseIf ((0.25 <= rem1) And (rem1 < 0.5)) Then
                        rem1 = 0.25
                    ElseIf ((0.5 <= rem1) And (rem1 < 0.75)) Then
                        rem1 = 0.5
                    ElseIf (0.75 <= rem1) And (rem1 < 1) Then
                        rem1 = 0.75
                    End If
                    inch = intpart + rem1
                    rem2 = inch / 100
                    FT_CALIB.Text = String.Format("{0:0.000}", rem2) + " m "
                    hd2 = rem2

                End If

            Catch ex As Exception
                ' Any exception from the conversions is logged under error number 3. The heights
                ' keep whatever was computed before the failure, and the volume calculation still
                ' runs.
                ErrNum = 3
                ErrLog(ErrNum, ex.Message)
            End Try
            ' Rescales the tank's dimensions when the global units change while the form is open,
            ' using the same factors as Load, so that they match the units of the heights computed
            ' above.
            If SIUNITA <> SIUNITS Then
                If SIUNITS = 1 And SIUNITA = 0 Then
                    wysokosc = wysokosc * 0.3048
                    wysokosc1 = wysokosc1 * 0.3048
                    LENGTH = LENGTH * 0.3048
                    szerokosc = szerokosc * 0.3048
                    QM = QM * 16.01846
                ElseIf SIUNITS = 0 And SIUNITA = 1 Then
                    wysokosc = 3.28084 * wysokosc
                    wysokosc1 = 3.28084 * wysokosc1
                    LENGTH = 3.28084 * LENGTH
                    szerokosc = 3.28084 * szerokosc
                    QM = QM * 0.062427
                End If
                SIUNITA = SIUNITS

            End If


            ' The depth is the higher of the two heights minus an offset (T_FEET in inches,
            ' T_METER in metres). Example: heights of 5 ft and 4.5 ft with T_FEET = 6 give 4.5 ft.
            ' If the result would be negative, the depth stays at its per-call value of 0.
            If SIUNITS = 0 Then
                If (hd1 >= hd2) And ((hd1 - T_FEET / 12) >= 0) Then
                    pomiar = hd1 - T_FEET / 12
                ElseIf (hd1 < hd2) And ((hd2 - T_FEET / 12) >= 0) Then
                    pomiar = hd2 - T_FEET / 12
                End If

            Else
                If (hd1 >= hd2) And ((hd1 - T_METER) >= 0) Then
                    pomiar = hd1 - T_METER
                ElseIf (hd1 < hd2) And ((hd2 - T_METER) >= 0) Then
                    pomiar = hd2 - T_METER
                End If

            End If
            ' With either dimension at 0 the volume and mass labels are left as they were.
            If (wysokosc1 <> 0) And (LENGTH <> 0) Then
                If pomiar <= wysokosc1 Then
                    ' In the tapered part the cross-section grows with the square of the depth.
                    ' Example: L = 10, W = 4, wysokosc1 = 2, depth 1 gives 0.3333 × 40 × 0.25 × 1
                    ' ≈ 3.333. The format-then-assign round trip keeps five decimals.
                    volume = String.Format("{0:0.00000}", 0.3333 * (LENGTH * szerokosc * (pomiar / wysokosc1) * (pomiar / wysokosc1) * (pomiar)))
                ElseIf pomiar > wysokosc1 Then
                    ' Above wysokosc1 the whole tapered part is added to a rectangular prism for
                    ' the rest of the depth. With the same tank at depth 3: 26.664 + 40 = 66.664
                    ' cubic feet.
                    volume = String.Format("{0:0.00000}", 0.3333 * (LENGTH * szerokosc * wysokosc1) + (LENGTH * szerokosc * (pomiar - wysokosc1)))

                End If
                ' One cubic foot is 7.48052 US gallons and one cubic metre is 1000 litres.
                ' Example: 66.664 cubic feet shows as about 498.68 US gal.
                If SIUNITS = 0 Then
                    VMETER.Text = String.Format("{0:0.00}", volume * 7.48052) + " US gal"
                    QMASS.Text = String.Format("{0:0.00}", volume * QM) + " pound"
                Else
                    VMETER.Text = String.Format("{0:0.00}", volume * 1000) + " liter"
                    QMASS.Text = String.Format("{0:0.00}", volume * QM) + " kg"
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills the editor from the current file; the fields map one to one onto the first nine lines
    ''' that Button2 writes back.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        GroupBox1.Visible = True
        Dim TANK_DATA() As String
        Dim sciezka As Object
        If CUSTOM <> 8 Then
            sciezka = locpath & "\um_PROBE\GatewayPC_NET\" & "TANK_8.txt"
        Else
            sciezka = locpath & "\um_PROBE\GatewayPC_NET\" & TNAME1 & ".txt"
        End If
        TANK_DATA = System.IO.File.ReadAllLines(sciezka)
        Me.T_NAME.Text = TANK_DATA(0)
        Me.T_ID.Text = TANK_DATA(1)
        Me.T_MATERIAL.Text = TANK_DATA(2)
        Me.T_U.Text = TANK_DATA(3)
        Me.T_H.Text = TANK_DATA(4)
        Me.T_H_2.Text = TANK_DATA(5)
        Me.T_D.Text = TANK_DATA(6)
        Me.T_W.Text = TANK_DATA(7)
        Me.T_DENSITY.Text = TANK_DATA(8)
        ' In mode 8 the name and ID are locked, because saving rewrites the file named by T_NAME.
        If CUSTOM = 8 Then
            Me.T_NAME.ReadOnly = True
            Me.T_ID.ReadOnly = True
        Else
            Me.T_NAME.ReadOnly = False
            Me.T_ID.ReadOnly = False
        End If

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        GroupBox1.Visible = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim Tcheck As Integer
        Dim TANK_DATA() As String
        Dim sciezka As Object
        ' Saves only when CheckTank_name and CheckTank_numbers return 1.
        Tcheck = CheckTank_name(T_NAME.Text)
        If Tcheck = 1 Then Tcheck = CheckTank_numbers(T_ID.Text, T_U.Text, T_H.Text, T_H_2.Text, T_D.Text, T_W.Text, T_DENSITY.Text)

        If Tcheck = 1 Then

            ' Outside mode 8, TANK_8.txt serves as a template: its first nine lines are replaced
            ' and the result is saved under a new file named after the tank, leaving TANK_8.txt
            ' unchanged.
            If CUSTOM <> 8 Then
                sciezka = locpath & "\um_PROBE\GatewayPC_NET\" & "TANK_8.txt"
                TANK_DATA = System.IO.File.ReadAllLines(sciezka)
                TANK_DATA(0) = T_NAME.Text
                TANK_DATA(1) = T_ID.Text
                TANK_DATA(2) = T_MATERIAL.Text
                TANK_DATA(3) = T_U.Text 'SI OR NOT SI
                TANK_DATA(4) = T_H.Text
                TANK_DATA(5) = T_H_2.Text
                TANK_DATA(6) = T_D.Text  'tank length
                TANK_DATA(7) = T_W.Text 'width TANK
                TANK_DATA(8) = T_DENSITY.Text

                ' An existing file with the same name is overwritten.
                sciezka = locpath & "\um_PROBE\GatewayPC_NET\" & T_NAME.Text & ".txt"
                System.IO.File.WriteAllLines(sciezka, TANK_DATA)
                tankid = TANK_DATA(1)
                ' Each save appends a name and ID line to TNK_IDX.TXT, so saving the same tank
                ' twice gives two entries.
                sciezka = locpath & "\um_PROBE\GatewayPC_NET\" & "TNK_IDX.TXT"
                SW = System.IO.File.AppendText(sciezka)
                SW.WriteLine(T_NAME.Text & "  ID=" & tankid)
                SW.Close()
                ' Sets the units for the whole program. Values are taken as entered, without
                ' conversion.
                SIUNITS = TANK_DATA(3)
                If SIUNITS = 0 Then
                    feet = TANK_DATA(4)
                    wysokosc = feet
                    feet = TANK_DATA(5)
                    wysokosc1 = feet
                    feet = TANK_DATA(6)
                    LENGTH = feet
                    feet = TANK_DATA(7)
                    szerokosc = feet
                    QM = TANK_DATA(8)
                ElseIf SIUNITS = 1 Then
                    feet = TANK_DATA(4)
                    wysokosc = feet
                    feet = TANK_DATA(5)
                    wysokosc1 = feet
                    feet = TANK_DATA(6)
                    LENGTH = feet
                    feet = TANK_DATA(7)
                    szerokosc = feet
                    QM = TANK_DATA(8)

                End If
                MsgBox("Tank data added to custom data base")
            ElseIf CUSTOM = 8 Then
                ' Mode 8 reads and rewrites the tank's own file in place.
                sciezka = locpath & "\um_PROBE\GatewayPC_NET\" & T_NAME.Text & ".txt"
                TANK_DATA = System.IO.File.ReadAllLines(sciezka)
                TANK_DATA(0) = T_NAME.Text
                TANK_DATA(1) = T_ID.Text
                TANK_DATA(2) = T_MATERIAL.Text
                TANK_DATA(3) = T_U.Text 'SI OR NOT SI
                TANK_DATA(4) = T_H.Text
                TANK_DATA(5) = T_H_2.Text
                TANK_DATA(6) = T_D.Text  'tank length
                TANK_DATA(7) = T_W.Text 'width TANK
                TANK_DATA(8) = T_DENSITY.Text
                System.IO.File.WriteAllLines(sciezka, TANK_DATA)
                tankid = TANK_DATA(1)
                ' As in the other branch, the global units follow the saved unit flag, and the
                ' dimensions are taken as entered.
                SIUNITS = TANK_DATA(3)
                If SIUNITS = 0 Then
                    feet = TANK_DATA(4)
                    wysokosc = feet
                    feet = TANK_DATA(5)
                    wysokosc1 = feet
                    feet = TANK_DATA(6)
                    LENGTH = feet
                    feet = TANK_DATA(7)
                    szerokosc = feet
                    QM = TANK_DATA(8)
                ElseIf SIUNITS = 1 Then
                    feet = TANK_DATA(4)
                    wysokosc = feet
                    feet = TANK_DATA(5)
                    wysokosc1 = feet
                    feet = TANK_DATA(6)
                    LENGTH = feet
                    feet = TANK_DATA(7)
                    szerokosc = feet
                    QM = TANK_DATA(8)
                End If
            End If

            ' Closing runs FormClosing, which stops the timer and resets TANK8_FL. The form closes
            ' only when validation succeeds, so invalid input leaves the editor open.
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Stops the updates and clears the open flag. Mode 8 is reset to 0, so the next open uses
    ''' TANK_8.txt unless CUSTOM is set to 8 again.
    ''' </summary>
    Private Sub TANK_8_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Enabled = False
        TANK8_FL = 0
        If CUSTOM = 8 Then CUSTOM = 0
    End Sub

End Class
