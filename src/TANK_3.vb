' Shows one cylindrical tank's fill level, volume and mass from probe readings, and edits the text
' file that describes the tank. Loading reads the tank file (name, ID, material, unit flag, two
' sizes and a density in typZ(0) to typZ(6)), converts the sizes to the current SIUNITS and starts
' Timer1. Each tick turns the raw ETCdist and FTCdist readings into calibrated levels and shows
' them in feet and inches or in metres. It then multiplies the cylinder's cross-section by the
' higher level to get volume and mass. The editing buttons read the same file into text boxes and
' write it back or save it under a new name, and closing stops the timer and clears the shared
' flags set on load.
Imports System.Math

Public Class TANK_3
    Public volume As Single
    ''' <summary>
    ''' srednica is used as the diameter in the volume formula, while wysokosc is only read and
    ''' rescaled here. Both, with QM, are held in the unit system named by SIUNITA.
    ''' </summary>
    Public srednica, wysokosc As Single
    ''' <summary>
    ''' SIUNITA records the unit system the stored sizes and QM are in now. Each tick compares it
    ''' with the shared SIUNITS to trigger a one-time rescale when SIUNITS changes.
    ''' </summary>
    Public SIUNITA As Integer
    ''' <summary>
    ''' feet and inch are scratch values reused by several methods for parsed file values and
    ''' display parts, so their contents matter only inside one step.
    ''' </summary>
    Public feet As Single
    Public inch As Single
    Public flag As Integer
    ''' <summary>
    ''' Set to 3.14 on load, so every volume carries that rounding.
    ''' </summary>
    Public PI As Single
    ''' <summary>
    ''' QM multiplies volume to give mass and is rescaled with the sizes when the unit system
    ''' changes.
    ''' </summary>
    Public QM As Single
    ''' <summary>
    ''' Ticks do nothing unless tankid matches the shared SensorID.
    ''' </summary>
    Public tankid As Integer
    Public SR As System.IO.StreamReader
    Public SW As System.IO.StreamWriter

    ''' <summary>
    ''' Runs on every timer interval. It converts the two raw readings into calibrated levels,
    ''' formats them for the current unit system, brings the stored sizes into that system if it
    ''' changed, and recomputes volume and mass.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim currentNum As Integer
        Dim MULdist As Single
        Dim ETC As Single
        Dim ETC_M As Single
        Dim FTC As Single
        Dim FTC_F As Single
        Dim FTC_M As Single
        If tankid <> SensorID Then Exit Sub
        ' The cutaway graphic follows Form1's chart value before any calibration, so it still
        ' updates if the conversion below throws.
        CutawayControl1.Level = Form1.MSChart2.Data
        Try

            ' SenFrq picks the coefficient set, and each reading becomes (reading - offset) /
            ' slope, with switchP choosing the upper or lower line. Example: with rb 2, ra 0.5 and
            ' ETCdist 12 above switchP, MULdist = (12 - 2) / 0.5 = 20. For a SenFrq value not
            ' listed, MULdist and FTC stay 0.
            Select Case SenFrq

                Case 0
                    ' Revisions above 10 add a middle segment between switchP0 and switchP with
                    ' the r1 coefficients, and readings at or below switchP0 use the r0 line.
                    If SoftRev > 10 Then
                        If ETCdist > switchP Then     'DIM 0 cm
                            MULdist = (ETCdist - rb) / ra
                        ElseIf ETCdist > switchP0 And ETCdist <= switchP Then
                            MULdist = (ETCdist - r1b) / r1a
                        Else
                            MULdist = (ETCdist - r0b) / r0a
                        End If
                        If FTCdist > switchP Then     'DIM 0 cm
                            FTC = (FTCdist - rb) / ra
                        ElseIf FTCdist > switchP0 And FTCdist <= switchP Then
                            FTC = (FTCdist - r1b) / r1a
                        Else
                            FTC = (FTCdist - r0b) / r0a
                        End If

                    End If
                    ' Revisions up to 10 use just two segments split at switchP.
                    If SoftRev <= 10 Then
                        If ETCdist > switchP Then     'DIM 0 cm
                            MULdist = (ETCdist - rb) / ra
                        Else
                            MULdist = (ETCdist - r0b) / r0a
                        End If
                        If FTCdist > switchP Then     'DIM 0 cm
                            FTC = (FTCdist - rb) / ra
                        Else
                            FTC = (FTCdist - r0b) / r0a
                        End If

                    End If

                Case 64
                    If ETCdist > switchP Then     'DIM 0 cm
                        MULdist = (ETCdist - f64b) / f64a
                    Else
                        MULdist = (ETCdist - f64d) / f64c
                    End If
                    If FTCdist > switchP Then     'DIM 0 cm
                        FTC = (FTCdist - f64b) / f64a
                    ElseIf FTCdist > 0 Then
                        FTC = (FTCdist - f64d) / f64c
                    Else
                        FTC = 0
                    End If
                Case 69
                    If ETCdist > switchP Then     'DIM 0 cm
                        MULdist = (ETCdist - f69b) / f69a
                    Else
                        MULdist = (ETCdist - f69d) / f69c
                    End If
                    If FTCdist > switchP Then     'DIM 0 cm
                        FTC = (FTCdist - f69b) / f69a
                    ElseIf FTCdist > 0 Then
                        FTC = (FTCdist - f69d) / f69c
                    Else
                        FTC = 0
                    End If
                Case 80
                    If ETCdist > switchP Then     'DIM 0 cm
                        MULdist = (ETCdist - f80b) / f80a
                    Else
                        MULdist = (ETCdist - f80d) / f80c
                    End If
                    If FTCdist > switchP Then     'DIM 0 cm
                        FTC = (FTCdist - f80b) / f80a
                    ElseIf FTCdist > 0 Then
                        FTC = (FTCdist - f80d) / f80c
                    Else
                        FTC = 0
                    End If
                Case 148
                    If ETCdist > switchP Then     'DIM 0 cm
                        MULdist = (ETCdist - f140b) / f140a
                    Else
                        MULdist = (ETCdist - f140d) / f140c
                    End If
                    If FTCdist > switchP Then     'DIM 0 cm
                        FTC = (FTCdist - f140b) / f140a
                    ElseIf FTCdist > 0 Then
                        FTC = (FTCdist - f140d) / f140c
                    Else
                        FTC = 0
                    End If
                Case 51
                    If ETCdist > switchP Then     'DIM 0 cm
                        MULdist = (ETCdist - f52b) / f52a
                    Else
                        MULdist = (ETCdist - f52d) / f52c
                    End If
                    If FTCdist > switchP Then     'DIM 0 cm
                        FTC = (FTCdist - f52b) / f52a
                    ElseIf FTCdist > 0 Then
                        FTC = (FTCdist - f52d) / f52c
                    Else
                        FTC = 0
                    End If
                Case 45
                    If ETCdist > switchP Then     'DIM 0 cm
                        MULdist = (ETCdist - f45b) / f45a
                    Else
                        MULdist = (ETCdist - f45d) / f45c
                    End If
                    If FTCdist > switchP Then     'DIM 0 cm
                        FTC = (FTCdist - f45b) / f45a
                    ElseIf FTCdist > 0 Then
                        FTC = (FTCdist - f45d) / f45c
                    Else
                        FTC = 0
                    End If
                Case 25
                    If ETCdist > switchP Then     'DIM 0 cm
                        MULdist = (ETCdist - f25b) / f25a
                    Else
                        MULdist = (ETCdist - f25d) / f25c
                    End If
                    If FTCdist > switchP Then     'DIM 0 cm
                        FTC = (FTCdist - f25b) / f25a
                    ElseIf FTCdist > 0 Then
                        FTC = (FTCdist - f25d) / f25c
                    Else
                        FTC = 0
                    End If
            End Select


            ' In the imperial branch ETC and FTC_F are set in feet for the volume step, and ETC_M
            ' and FTC_M stay 0.
            If SIUNITS = 0 Then
                If MULdist > 0 Then
                    ' MULdist is in inches. Whole feet come from the whole inches, so inch stays
                    ' between 0 and 12. Example: 29.6 gives 2 feet 5.6 inches.
                    inch = MULdist - (Int(MULdist) \ 12) * 12
                    feet = Int(MULdist) \ 12
                    If inch < -0.9 Then
                        inch = 12 - Math.Abs(inch)
                        If feet >= 1 Then
                            feet -= 1
                        End If
                    End If
                Else
                    ' A zero or negative level is shown as 0 feet 0.0 inches, though ETC below
                    ' still takes the raw value.
                    inch = 0
                    feet = 0
                End If
                ET_CALIB.Text = String.Format("{0:0}", feet) + " feet " + String.Format("{0:0.0}", inch) + " inches "

                ' ETC is the level in feet, so 29.6 inches gives about 2.467.
                ETC = MULdist / 12
                If FTC > 0 Then
                    ' The second reading is split the same way, so 40 inches gives 3 feet 4.0
                    ' inches.
                    inch = FTC - (Int(FTC) \ 12) * 12
                    feet = Int(FTC) \ 12
                    If inch < -0.9 Then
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
                FTC_F = FTC / 12
            Else
                ' Inches times 2.54 gives centimetres, which are kept in inch despite the name.
                ' Int keeps the whole centimetres, so Diff lies between 0 and 1 and is snapped
                ' down to a quarter. Example: 100.3 cm gives 100.25, so ANS = 1.0025 m.
                MULdist = MULdist * 2.54
                currentNum = Int(MULdist)
                Dim Diff As Single = MULdist - currentNum

                'Compare the difference
                If Diff >= 0 And Diff < 0.25 Then
                    Diff = 0
                ElseIf Diff >= 0.25 And Diff < 0.5 Then
                    Diff = 0.25
                ElseIf Diff >= 0.5 And Diff < 0.75 Then
                    Diff = 0.5
                ElseIf Diff >= 0.75 And Diff < 1 Then
                    Diff = 0.75
                End If
                inch = currentNum + Diff 'This is my resulting number
                Dim ANS As Single = inch / 100
                ET_CALIB.Text = String.Format("{0:0.000}", ANS) + " m "
                ETC_M = ANS
                ' The second reading gets the same quarter-centimetre snapping. In this branch ETC
                ' and FTC_F stay 0, so the metric volume step must use ETC_M and FTC_M.
                FTC = FTC * 2.54
                currentNum = Int(FTC)
                Diff = FTC - currentNum

                'Compare the difference
                If Diff >= 0 And Diff < 0.25 Then
                    Diff = 0
                ElseIf Diff >= 0.25 And Diff < 0.5 Then
                    Diff = 0.25
                ElseIf Diff >= 0.5 And Diff < 0.75 Then
                    Diff = 0.5
                ElseIf Diff >= 0.75 And Diff < 1 Then
                    Diff = 0.75
                End If
                inch = currentNum + Diff 'This is my resulting number
                ANS = inch / 100
                FT_CALIB.Text = String.Format("{0:0.000}", ANS) + " m "
                FTC_M = ANS
            End If
        Catch ex As System.Exception
            ' Any exception in calibration or formatting is logged with error code 3. The tick
            ' then goes on to the unit and volume steps with whatever values were reached.
            ErrNum = 3
            Call ErrLog(ErrNum, ex.Message)
        End Try


        ' When the shared unit system changes, the stored sizes and QM are rescaled once. 0.3048
        ' turns feet into metres and 16.01846 turns pounds per cubic foot into kilograms per cubic
        ' metre, and the reverse factors undo that. Setting SIUNITA afterwards keeps the same
        ' conversion from repeating on the next tick.
        If SIUNITA <> SIUNITS Then
            If SIUNITS = 1 And SIUNITA = 0 Then
                wysokosc = wysokosc * 0.3048
                srednica = srednica * 0.3048
                QM = QM * 16.01846
            ElseIf SIUNITS = 0 And SIUNITA = 1 Then
                wysokosc = 3.28084 * wysokosc
                srednica = 3.28084 * srednica
                QM = QM * 0.062427
            End If
            SIUNITA = SIUNITS
        End If

        ' Volume uses the higher of the two levels minus T_FEET, which is divided by 12 like the
        ' inch-based levels. Example: srednica 10, ETC 5 and T_FEET 12 give 3.14 times 25 times 4
        ' = 314 cubic feet, shown as 2348.88 US gal. If the chosen level is below the offset,
        ' neither branch runs and the labels keep their last text.
        If SIUNITS = 0 Then
            If ETC >= FTC_F And ETC - T_FEET / 12 >= 0 Then
                ' volume is rounded to five decimals by formatting it as a string and converting
                ' that back to Single.
                volume = String.Format("{0:0.00000}", PI * ((srednica ^ 2) / 4) * (ETC - T_FEET / 12))
                VMETER.Text = String.Format("{0:0.00}", (volume * 7.48052)) + " US gal"
                QMASS.Text = String.Format("{0:0.00}", (volume * QM)) + " pound"
            ElseIf ETC < FTC_F And FTC_F - T_FEET / 12 >= 0 Then
                volume = String.Format("{0:0.00000}", PI * ((srednica ^ 2) / 4) * (FTC_F - T_FEET / 12))
                VMETER.Text = String.Format("{0:0.00}", (volume * 7.48052)) + " US gal"
                QMASS.Text = String.Format("{0:0.00}", (volume * QM)) + " pound"
            End If
        Else
            ' Here the level is already in metres, so T_METER is subtracted directly, and 1000
            ' turns cubic metres into litres. Example: srednica 2, ETC_M 1.5 and T_METER 0.5 give
            ' 3.14 cubic metres, shown as 3140.00 liter.
            If ETC_M >= FTC_M And ETC_M - T_METER >= 0 Then
                volume = String.Format("{0:0.00000}", PI * ((srednica ^ 2) / 4) * (ETC_M - T_METER))
                VMETER.Text = String.Format("{0:0.00}", (volume * 1000)) + " liter"
                QMASS.Text = String.Format("{0:0.00}", (volume * QM)) + " kg"
            ElseIf ETC_M < FTC_M And FTC_M - T_METER >= 0 Then
                volume = String.Format("{0:0.00000}", PI * ((srednica ^ 2) / 4) * (FTC_M - T_METER))
                VMETER.Text = String.Format("{0:0.00}", (volume * 1000)) + " liter"
                QMASS.Text = String.Format("{0:0.00}", (volume * QM)) + " kg"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the tank file, converts its sizes and density to the current unit system, then starts
    ''' the timer. Ticks depend on tankid, the sizes and PI, which are all set here first.
    ''' </summary>
    Private Sub TANK_3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim filePath As String
        Dim typZ() As String

        PI = 3.14

        ' CUSTOM 3 opens the file named by TNAME1, and any other value opens TANK_3.txt. The file
        ' must exist and hold at least seven lines, or the reads below throw.
        If CUSTOM <> 3 Then
            filePath = locpath + "\um_PROBE\GatewayPC_NET\" + "TANK_3.txt"
        Else
            filePath = locpath + "\um_PROBE\GatewayPC_NET\" + TNAME1 + ".txt"
        End If

        typZ = System.IO.File.ReadAllLines(filePath)


        ' Only in CUSTOM 3 mode does the form take its title from typZ(0) and show the volume,
        ' mass and calibrated-level controls.
        If CUSTOM = 3 Then
            Me.Text = typZ(0)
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

        tankid = typZ(1)
        ' typZ(3) is the unit flag the file's sizes are written in, and values are converted into
        ' the SIUNITS system. For example, a size of 10 loads as 3.048 when the file flag is 0 and
        ' SIUNITS is 1.
        SIUNITA = typZ(3)
        If SIUNITS = SIUNITA Then
            feet = typZ(4)
            wysokosc = feet
            feet = typZ(5)
            srednica = feet
            QM = typZ(6)
        ElseIf SIUNITS = 1 And SIUNITA = 0 Then
            feet = typZ(4)
            wysokosc = feet * 0.3048
            feet = typZ(5)
            srednica = feet * 0.3048
            QM = CSng(typZ(6)) * 16.01846
        ElseIf SIUNITS = 0 And SIUNITA = 1 Then
            feet = typZ(4)
            wysokosc = 3.2808 * feet
            feet = typZ(5)
            srednica = 3.2808 * feet
            QM = CSng(typZ(6)) * 0.062427
        End If
        ' From here the stored values are in SIUNITS units, which is what the tick's rescale check
        ' compares against.
        SIUNITA = SIUNITS
        ' The lines are written back unchanged, and the converted values live only in the fields.
        System.IO.File.WriteAllLines(filePath, typZ)
        Timer1.Enabled = True
        ' TANK3_FL marks this form as open, and FormClosing clears it.
        TANK3_FL = 1
    End Sub

    ''' <summary>
    ''' Opens the edit panel filled from the same tank file the form loaded. In CUSTOM 3 mode name
    ''' and ID are read-only, so a save rewrites the file they came from.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim filePath
        Dim typZ()
        GroupBox1.Visible = True


        If CUSTOM <> 3 Then
            filePath = locpath + "\um_PROBE\GatewayPC_NET\" + "TANK_3.txt"
        Else
            filePath = locpath + "\um_PROBE\GatewayPC_NET\" + TNAME1 + ".txt"
        End If

        typZ = System.IO.File.ReadAllLines(filePath)

        T_NAME.Text = typZ(0) 'NAME 
        T_ID.Text = typZ(1)
        T_MATERIAL.Text = typZ(2)
        T_U.Text = typZ(3)
        T_H.Text = typZ(4)
        T_D.Text = typZ(5)
        T_DENSITY.Text = typZ(6)
        If CUSTOM = 3 Then
            T_NAME.ReadOnly = True
            T_ID.ReadOnly = True
        Else
            T_NAME.ReadOnly = False
            T_ID.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Saves the edit panel. In default mode TANK_3.txt serves as a template: the edited lines go
    ''' to a new file named after T_NAME, an entry is appended to TNK_IDX.TXT, and TANK_3.txt itself
    ''' is left unchanged. In CUSTOM 3 mode the named file is rewritten in place.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim filePath As String
        Dim typZ() As String


        ' Nothing is saved unless CheckTank_name and CheckTank_numbers return 1.
        If CheckTank_name(T_NAME.Text) = 1 AndAlso CheckTank_numbers(T_ID.Text, T_U.Text, T_H.Text, T_D.Text, T_DENSITY.Text) = 1 Then
            If CUSTOM <> 3 Then
                filePath = locpath + "\um_PROBE\GatewayPC_NET\" + "TANK_3.txt"
                typZ = System.IO.File.ReadAllLines(filePath)

                typZ(0) = T_NAME.Text  'NAME 
                typZ(1) = T_ID.Text
                typZ(2) = T_MATERIAL.Text
                typZ(3) = T_U.Text
                typZ(4) = T_H.Text
                typZ(5) = T_D.Text
                typZ(6) = T_DENSITY.Text
                filePath = locpath + "\um_PROBE\GatewayPC_NET\" + T_NAME.Text + ".txt"
                System.IO.File.WriteAllLines(filePath, typZ)
                tankid = typZ(1)
                filePath = locpath + "\um_PROBE\GatewayPC_NET\" + "TNK_IDX.TXT"
                ' AppendText creates TNK_IDX.TXT if it is missing and adds one line such as "Tank
                ' A  ID=5" per save, so saving the same name again adds a duplicate entry.
                SW = System.IO.File.AppendText(filePath)
                SW.WriteLine(T_NAME.Text + "  ID=" + CStr(tankid))

                SW.Close()

                ' The shared SIUNITS takes the edited unit flag, so every later use of SIUNITS
                ' follows it. The sizes are then taken as entered with no conversion, because they
                ' are already in that system.
                SIUNITS = typZ(3)
                If SIUNITS = 0 Then
                    feet = typZ(4)
                    wysokosc = feet
                    feet = typZ(5)
                    srednica = feet
                    QM = typZ(6)
                ElseIf SIUNITS = 1 Then
                    feet = typZ(4)
                    wysokosc = feet
                    feet = typZ(5)
                    srednica = feet
                    QM = typZ(6)
                End If
                MsgBox("Tank data added to custom data base")

            ElseIf CUSTOM = 3 Then
                filePath = locpath + "\um_PROBE\GatewayPC_NET\" + T_NAME.Text + ".txt"
                typZ = System.IO.File.ReadAllLines(filePath)

                typZ(0) = T_NAME.Text  'NAME 
                typZ(1) = T_ID.Text
                typZ(2) = T_MATERIAL.Text
                typZ(3) = T_U.Text
                typZ(4) = T_H.Text
                typZ(5) = T_D.Text
                typZ(6) = T_DENSITY.Text
                System.IO.File.WriteAllLines(filePath, typZ)
                tankid = typZ(1)
                SIUNITS = typZ(3)
                If SIUNITS = 0 Then
                    feet = typZ(4)
                    wysokosc = feet
                    feet = typZ(5)
                    srednica = feet
                    QM = typZ(6)
                ElseIf SIUNITS = 1 Then
                    feet = typZ(4)
                    wysokosc = feet
                    feet = typZ(5)
                    srednica = feet
                    QM = typZ(6)
                End If
            End If
            ' After a successful save the form closes and FormClosing runs. If either check fails,
            ' the form stays open with the panel shown.
            Close()
        End If

    End Sub

    ''' <summary>
    ''' Hides the edit panel without saving.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        GroupBox1.Visible = False
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub


    ''' <summary>
    ''' Stops the timer and clears TANK3_FL. Leaving CUSTOM 3 resets CUSTOM to 0, so the next load
    ''' opens TANK_3.txt again.
    ''' </summary>
    Private Sub TANK_3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        TANK3_FL = 0
        If CUSTOM = 3 Then CUSTOM = 0
        Timer1.Enabled = False
    End Sub

End Class
