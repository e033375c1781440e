''' <summary>
''' Shows one tank fed by a level probe. On load it reads a six-line tank file (name, probe ID,
''' material, unit flag, diameter, density) from TANK_4.txt, or from TNAME1.txt when CUSTOM is 4,
''' and converts the diameter and density into the program's units, SIUNITS. On each timer tick
''' where SensorID equals the tank's ID, it inverts ETCdist and FTCdist through the fit that SenFrq
''' selects and shows them in feet and inches or in metres. The larger of the two readings gives a
''' fill height for a spherical volume and mass. Button1 opens the edit group filled from the file,
''' Button2 saves it, and TANK4_FL is 1 from load until close.
''' </summary>
Public Class TANK_4
    ''' <summary>
    ''' volume holds the last tick's result in cubic feet or cubic metres. The volume formula uses
    ''' srednica as the tank's diameter, and QM holds the density in pounds per cubic foot or
    ''' kilograms per cubic metre.
    ''' </summary>
    Public volume, srednica, wysokosc As Single
    ''' <summary>
    ''' SIUNITA is the unit flag that srednica and QM are currently in. The tick compares it with
    ''' SIUNITS so it can convert them again when the program's units change.
    ''' </summary>
    Public SIUNITA As Integer
    ''' <summary>
    ''' feet and inch are scratch values for the display. In metric mode inch holds centimetres.
    ''' </summary>
    Public feet, inch As Single
    Public flag As Integer
    Public PI As Single
    Public QM As Single
    ''' <summary>
    ''' tankid comes from index 1 of the tank file, and the tick does nothing unless it equals
    ''' SensorID.
    ''' </summary>
    Public tankid As Integer
    Public SR As IO.StreamReader
    Public SW As IO.StreamWriter
    Private Sub TANK_4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PI = 3.14
        Dim ss() As String
        Dim sfile As String
        ' CUSTOM = 4 opens a custom tank file named by TNAME1. Otherwise the fixed TANK_4.txt is
        ' used.
        If CUSTOM <> 4 Then
            sfile = locpath & "\um_PROBE\GatewayPC_NET\" & "TANK_4.txt"
        Else
            sfile = locpath & "\um_PROBE\GatewayPC_NET\" & TNAME1 & ".txt"
        End If
        ' The file needs at least six lines, because indexes 0 to 5 are read without a check.
        ss = IO.File.ReadAllLines(sfile)
        ' Only a custom tank shows its name as the title along with the volume, mass and
        ' calibration fields. Button1 then offers an update instead of a new tank.
        If CUSTOM = 4 Then
            Me.Text = ss(0)
            TANK_VOLUME.Visible = True
            VMETER.Visible = True
            MASS.Visible = True
            QMASS.Visible = True
            Me.Label10.Visible = True
            Me.Label11.Visible = True
            Me.FT_CALIB.Visible = True
            Me.ET_CALIB.Visible = True
            Me.Button1.Text = "UPDATE TANK DATA"
        End If
        tankid = CInt(ss(1))
        SIUNITA = CInt(ss(3))
        ' A file in feet (0) read with SIUNITS 1 turns a 10 ft diameter into 3.048 m and 62.4
        ' lb/ft3 into about 999.5 kg/m3. With any flag pair outside these three cases, srednica
        ' and QM stay 0.
        If SIUNITS = SIUNITA Then
            feet = CSng(ss(4))
            srednica = feet
            QM = CSng(ss(5))
        ElseIf SIUNITS = 1 And SIUNITA = 0 Then
            feet = CSng(ss(4))
            srednica = feet * 0.3048
            QM = CSng(ss(5)) * 16.01846
        ElseIf SIUNITS = 0 And SIUNITA = 1 Then
            feet = CSng(ss(4))
            srednica = 3.2808 * feet
            QM = (CSng(ss(5)) * 0.062427)
        End If
        ' From here on srednica and QM are in SIUNITS units, so the tick does not convert them a
        ' second time.
        SIUNITA = SIUNITS
        IO.File.WriteAllLines(sfile, ss)
        Me.Timer1.Enabled = True
        ' FormClosing sets this back to 0.
        TANK4_FL = 1
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The name check keeps path characters out, so the file written below stays in the data
        ' folder. The numeric check covers the fields that are later read with CInt and CSng.
        Dim ch As Integer = CheckTank_name(Me.T_NAME.Text)
        If ch <> 1 OrElse CheckTank_numbers(Me.T_ID.Text, Me.T_U.Text, Me.T_D.Text, Me.T_DENSITY.Text) <> 1 Then Exit Sub

        Dim ss() As String
        Dim sfile As String
        ' For the fixed tank, TANK_4.txt acts as the template: any lines past index 5 are carried
        ' unchanged into the new file.
        If CUSTOM <> 4 Then
            sfile = locpath & "\um_PROBE\GatewayPC_NET\" & "TANK_4.txt"
            ss = IO.File.ReadAllLines(sfile)
            ss(0) = Me.T_NAME.Text
            ss(1) = Me.T_ID.Text
            ss(2) = Me.T_MATERIAL.Text
            ss(3) = Me.T_U.Text
            ss(4) = Me.T_D.Text
            ss(5) = Me.T_DENSITY.Text
            ' TANK_4.txt serves as a template. The edited copy is written under the new tank name.
            sfile = locpath & "\um_PROBE\GatewayPC_NET\" & Me.T_NAME.Text & ".txt"
            IO.File.WriteAllLines(sfile, ss)
            tankid = CInt(ss(1))
            ' Each save adds one line with the name and ID to the custom tank index, so saving the
            ' same name twice adds a second line.
            sfile = locpath & "\um_PROBE\GatewayPC_NET\" & "TNK_IDX.TXT"
            SW = IO.File.AppendText(sfile)
            SW.WriteLine(Me.T_NAME.Text & "  ID=" & tankid)
            SW.Close()
            ' SIUNITS is shared, so saving a tank switches every window that reads it to the saved
            ' unit flag.
            SIUNITS = CInt(ss(3))
            If SIUNITS = 0 Then
                feet = CSng(ss(4))
                wysokosc = feet
                feet = CSng(ss(4))
                srednica = feet
                QM = CSng(ss(5))
            ElseIf SIUNITS = 1 Then
                feet = CSng(ss(4))
                wysokosc = feet
                feet = CSng(ss(4))
                srednica = feet
                QM = CSng(ss(5))
            End If
            MsgBox("Tank data added to custom data base")
        ElseIf CUSTOM = 4 Then
            ' After Button1, T_NAME is read-only in custom mode, so this rewrites the same file
            ' the window opened.
            sfile = locpath & "\um_PROBE\GatewayPC_NET\" & Me.T_NAME.Text & ".txt"
            ss = IO.File.ReadAllLines(sfile)
            ss(0) = Me.T_NAME.Text
            ss(1) = Me.T_ID.Text
            ss(2) = Me.T_MATERIAL.Text
            ss(3) = Me.T_U.Text
            ss(4) = Me.T_D.Text
            ss(5) = Me.T_DENSITY.Text
            IO.File.WriteAllLines(sfile, ss)
            tankid = CInt(ss(1))
            SIUNITS = CInt(ss(3))
            If SIUNITS = 0 Then
                feet = CSng(ss(4))
                wysokosc = feet
                feet = CSng(ss(4))
                srednica = feet
                QM = CSng(ss(5))
            ElseIf SIUNITS = 1 Then
                feet = CSng(ss(4))
                wysokosc = feet
                feet = CSng(ss(4))
                srednica = feet
                QM = CSng(ss(5))
            End If
        End If
        ' Closing runs FormClosing, which stops the timer and, for a custom tank, resets CUSTOM.
        Me.Close()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        GroupBox1.Visible = False
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        GroupBox1.Visible = True
        Dim ss() As String
        Dim sfile As String
        If CUSTOM <> 4 Then
            sfile = locpath & "\um_PROBE\GatewayPC_NET\" & "TANK_4.txt"
        Else
            sfile = locpath & "\um_PROBE\GatewayPC_NET\" & TNAME1 & ".txt"
        End If
        ss = IO.File.ReadAllLines(sfile)
        Me.T_NAME.Text = ss(0)
        Me.T_ID.Text = ss(1)
        Me.T_MATERIAL.Text = ss(2)
        Me.T_U.Text = ss(3)
        Me.T_D.Text = ss(4)
        Me.T_DENSITY.Text = ss(5)
        ' A custom tank keeps its name and ID, so Button2 writes back to the same file under the
        ' same probe ID.
        If CUSTOM = 4 Then
            Me.T_NAME.ReadOnly = True
            Me.T_ID.ReadOnly = True
        Else
            Me.T_NAME.ReadOnly = False
            Me.T_ID.ReadOnly = False
        End If
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim ehi As Integer
        Dim dm, df, ehm, ehmrd, etcz, ftcz, hm As Single
        ' Only the probe whose record the data link last read feeds this tank. For any other probe
        ' the shown values stay as they were.
        If tankid <> SensorID Then Exit Sub
        CutawayControl1.Level = Form1.MSChart2.Data
        Try
            ' Each case inverts the fit dist = a*z + b as z = (dist - b) / a and picks the segment
            ' by switchP; for example, dist 100 with b 10 and a 2 gives z 45. Case 51 uses the f52
            ' set and case 148 the f140 set. A SenFrq with no case leaves etcz and ftcz at 0.
            Select Case SenFrq
                ' Code 0 uses the radar fit. Probes with SoftRev above 10 add a middle segment r1
                ' between switchP0 and switchP, while the others use only r above switchP and r0
                ' below it.
                Case 0
                    If SoftRev > 10 Then
                        If ETCdist > switchP Then
                            etcz = (ETCdist - rb) / ra
                        ElseIf ETCdist > switchP0 And ETCdist <= switchP Then
                            etcz = (ETCdist - r1b) / r1a
                        Else
                            etcz = (ETCdist - r0b) / r0a
                        End If
                        If FTCdist > switchP Then
                            ftcz = (FTCdist - rb) / ra
                        ElseIf FTCdist > switchP0 And FTCdist <= switchP Then
                            ftcz = (FTCdist - r1b) / r1a
                        Else
                            ftcz = (FTCdist - r0b) / r0a
                        End If
                    End If
                    If SoftRev <= 10 Then
                        If ETCdist > switchP Then
                            etcz = (ETCdist - rb) / ra
                        Else
                            etcz = (ETCdist - r0b) / r0a
                        End If
                        If FTCdist > switchP Then
                            ftcz = (FTCdist - rb) / ra
                        Else
                            ftcz = (FTCdist - r0b) / r0a
                        End If
                    End If
                Case 64
                    If ETCdist > switchP Then
                        etcz = (ETCdist - f64b) / f64a
                    Else
                        etcz = (ETCdist - f64d) / f64c
                    End If
                    If FTCdist > switchP Then
                        ftcz = (FTCdist - f64b) / f64a
                    ElseIf FTCdist > 0 Then
                        ' For the frequency fits, an FTCdist of 0 or less gives ftcz 0, while
                        ' ETCdist is always inverted.
                        ftcz = (FTCdist - f64d) / f64c
                    Else
                        ftcz = 0
                    End If
                Case 69
                    If ETCdist > switchP Then
                        etcz = (ETCdist - f69b) / f69a
                    Else
                        etcz = (ETCdist - f69d) / f69c
                    End If
                    If FTCdist > switchP Then
                        ftcz = (FTCdist - f69b) / f69a
                    ElseIf FTCdist > 0 Then
                        ftcz = (FTCdist - f69d) / f69c
                    Else
                        ftcz = 0
                    End If
                Case 80
                    If ETCdist > switchP Then
                        etcz = (ETCdist - f80b) / f80a
                    Else
                        etcz = (ETCdist - f80d) / f80c
                    End If
                    If FTCdist > switchP Then
                        ftcz = (FTCdist - f80b) / f80a
                    ElseIf FTCdist > 0 Then
                        ftcz = (FTCdist - f80d) / f80c
                    Else
                        ftcz = 0
                    End If
                Case 148
                    If ETCdist > switchP Then
                        etcz = (ETCdist - f140b) / f140a
                    Else
                        etcz = (ETCdist - f140d) / f140c
                    End If
                    If FTCdist > switchP Then
                        ftcz = (FTCdist - f140b) / f140a
                    ElseIf FTCdist > 0 Then
                        ftcz = (FTCdist - f140d) / f140c
                    Else
                        ftcz = 0
                    End If
                Case 51
                    If ETCdist > switchP Then
                        etcz = (ETCdist - f52b) / f52a
                    Else
                        etcz = (ETCdist - f52d) / f52c
                    End If
                    If FTCdist > switchP Then
                        ftcz = (FTCdist - f52b) / f52a
                    ElseIf FTCdist > 0 Then
                        ftcz = (FTCdist - f52d) / f52c
                    Else
                        ftcz = 0
                    End If
                Case 45
                    If ETCdist > switchP Then
                        etcz = (ETCdist - f45b) / f45a
                    Else
                        etcz = (ETCdist - f45d) / f45c
                    End If
                    If FTCdist > switchP Then
                        ftcz = (FTCdist - f45b) / f45a
                    ElseIf FTCdist > 0 Then
                        ftcz = (FTCdist - f45d) / f45c
                    Else
                        ftcz = 0
                    End If
                Case 25
                    If ETCdist > switchP Then
                        etcz = (ETCdist - f25b) / f25a
                    Else
                        etcz = (ETCdist - f25d) / f25c
                    End If
                    If FTCdist > switchP Then
                        ftcz = (FTCdist - f25b) / f25a
                    ElseIf FTCdist > 0 Then
                        ftcz = (FTCdist - f25d) / f25c
                    Else
                        ftcz = 0
                    End If
            End Select
            ' etcz and ftcz are in inches: the feet branch divides them by 12, and the metric
            ' branch multiplies them by 2.54.
            If SIUNITS = 0 Then
                If etcz > 0 Then
                    ' This splits the inches into whole feet and the rest. Int keeps the whole
                    ' inches, so 29.8 gives 29, 2 feet and 5.8 inches.
                    inch = etcz - (Int(etcz) \ 12) * 12
                    feet = Int(etcz) \ 12
                    If inch < -0.9 Then
                        inch = 12 - Math.Abs(inch)
                        If feet >= 1 Then
                            feet = feet - 1
                        End If
                    End If
                Else
                    inch = 0 : feet = 0
                End If
                Me.ET_CALIB.Text = String.Format("{0:0}", feet) & " feet " & String.Format("{0:0.0}", inch) & " inches "
                ' dm and df carry the two readings in feet to the volume step. A reading of 0 or
                ' less is shown as 0 feet 0.0 inches, but dm and df still take the raw value.
                dm = etcz / 12
                If ftcz > 0 Then
                    inch = ftcz - (Int(ftcz) \ 12) * 12
                    feet = Int(ftcz) \ 12
                    If inch < -0.9 Then
                        inch = 12 - Math.Abs(inch)
                        If feet >= 1 Then
                            feet = feet - 1
                        Else
                            inch = 0
                        End If
                    End If
                Else
                    inch = 0 : feet = 0
                End If

                Me.FT_CALIB.Text = String.Format("{0:0}", feet) & " feet " & String.Format("{0:0.0}", inch) & " inches "
                df = ftcz / 12
                ' The jump skips the metric conversion. Label 10 is also where the Catch falls
                ' through to.
                GoTo 10
            End If
            ' For example, 40 inches is 101.6 cm. The fraction 0.6 is cut down to the quarter 0.5,
            ' so 101.5 cm shows as 1.015 m.
            etcz = etcz * 2.54
            ehi = Int(etcz)
            ehmrd = etcz - ehi
            If ehmrd >= 0 And ehmrd < 0.25 Then
                ehmrd = 0
            ElseIf ehmrd >= 0.25 And ehmrd < 0.5 Then
                ehmrd = 0.25
            ElseIf ehmrd >= 0.5 And ehmrd < 0.75 Then
                ehmrd = 0.5
            ElseIf ehmrd >= 0.75 And ehmrd < 1 Then
                ehmrd = 0.75
            End If
            inch = ehi + ehmrd
            ehm = inch / 100
            Me.ET_CALIB.Text = String.Format("{0:0.000}", ehm) & " m "
            dm = ehm
            ftcz = ftcz * 2.54
            ehi = Int(ftcz)
            ehmrd = ftcz - ehi
            If ehmrd >= 0 And ehmrd < 0.25 Then
                ehmrd = 0
            ElseIf ehmrd >= 0.25 And ehmrd < 0.5 Then
                ehmrd = 0.25
            ElseIf ehmrd >= 0.5 And ehmrd < 0.75 Then
                ehmrd = 0.5
            ElseIf ehmrd >= 0.75 And ehmrd < 1 Then
                ehmrd = 0.75
            End If
            inch = ehi + ehmrd
            ehm = inch / 100
            Me.FT_CALIB.Text = String.Format("{0:0.000}", ehm) & " m "
            df = ehm
        Catch ex As Exception
            ' Any failure while converting is logged as error 3, and the tick carries on with
            ' whatever dm and df were set before it.
            ErrNum = 3
            ErrLog(ErrNum, ex.Message)
        End Try
10:     If SIUNITA <> SIUNITS Then
            If SIUNITS = 1 And SIUNITA = 0 Then
                srednica = srednica * 0.3048
                QM = QM * 16.01846
            ElseIf SIUNITS = 0 And SIUNITA = 1 Then
                srednica = 3.28084 * srednica
                QM = QM * 0.062427
            End If
            SIUNITA = SIUNITS
        End If
        ' The fill height hm is the larger reading minus an offset: T_FEET, in inches and hence
        ' divided by 12, or T_METER. When that result is negative hm stays 0, and so does the
        ' volume.
        If SIUNITS = 0 Then
            If dm >= df Then
                If dm - T_FEET / 12 >= 0 Then
                    hm = dm - T_FEET / 12
                End If
            Else
                If df - T_FEET / 12 >= 0 Then
                    hm = df - T_FEET / 12
                End If
            End If
        Else
            If dm >= df Then
                If dm - T_METER >= 0 Then
                    hm = dm - T_METER
                End If
            Else
                If df - T_METER >= 0 Then
                    hm = df - T_METER
                End If
            End If
        End If
        ' PI*h^2/3*(1.5*D - h) is the volume of a sphere of diameter D filled to height h. With PI
        ' 3.14, D 2 m and h 1 m give 2.09333 m3, shown as 2093.33 liter. The rounding to five
        ' decimals passes through a string in the current culture.
        volume = CSng(String.Format("{0:0.00000}", PI * hm ^ 2 / 3 * (1.5 * srednica - hm)))
        ' There are 7.48052 US gallons per cubic foot and 1000 liters per cubic metre. Mass is
        ' volume times the density QM.
        If SIUNITS = 0 Then
            VMETER.Text = String.Format("{0:0.00}", (volume * 7.48052)) & " US gal"
            QMASS.Text = String.Format("{0:0.00}", (volume * QM)) & " pound"
        Else
            VMETER.Text = String.Format("{0:0.00}", (volume * 1000)) & " liter"
            QMASS.Text = String.Format("{0:0.00}", (volume * QM)) & " kg"
        End If
    End Sub

    ''' <summary>
    ''' Resetting CUSTOM makes the next opening of this window read TANK_4.txt again.
    ''' </summary>
    Private Sub TANK_4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Timer1.Enabled = False
        TANK4_FL = 0
        If CUSTOM = 4 Then CUSTOM = 0
    End Sub

End Class
