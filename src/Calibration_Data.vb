' Shows one probe's calibration settings on this form when it loads, and can append them to a text
' file the user picks. Load reads shared values such as SenFrq, RFRQ, SoftRev, Radar and the
' calibration distances, turns them into label text, and enables or disables controls by probe
' type and software revision. The save handler reads those same label texts back, so a file only
' holds what Load last wrote. Clicking either distance label flips SIUNITS but does not redraw the
' labels, so the new unit appears at the next Load.
Imports System.IO

Public Class Calibration_Data
    Private Sub SaveToFileToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SaveToFileToolStripMenuItem.Click
        Dim filename As String
        SaveFileDialog1.Filter = "CSV Files (*.csv*)|*.csv"
        Dim filesize As Long
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            filename = SaveFileDialog1.FileName
            Dim file As System.IO.StreamWriter
            ' AppendText creates the file or adds to its end, so saving twice to the same name
            ' stacks two blocks. Each line is "Name = value" text, not comma-separated columns,
            ' even though the dialog offers a CSV filter.
            file = System.IO.File.AppendText(filename)
            filesize = FileLen(filename)
            file.WriteLine("Serial Number = " + probenb.Text)
            file.WriteLine("Sensor ID = " + SID1.Text)
            file.WriteLine("Probe Software Rev. = " + Srev1.Text)
            file.WriteLine("4 mA Calibration = " + ETD1.Text)
            file.WriteLine("20 mA Calibration = " + FTD1.Text)
            file.WriteLine("Window Out = " + Wind.Text)
            file.WriteLine("Damping = " + TR1.Text)
            file.WriteLine("Data Link Protocol = " + sPROT.Text)
            ' Any nonzero Radar value takes the radar branch here, but Load only sets up controls
            ' for Radar values of 0 and 1.
            If Radar = 0 Then
                file.WriteLine("Sensor FRQ = " + FQR1.Text)
                file.WriteLine("Power Burst = " + PWburst.Text)
                file.WriteLine("Filter Width = " + FILTERsz.Text)
                file.WriteLine("Max Temperature = " + MaxTM.Text)
                file.WriteLine("20 mA Blanking = " + ftbla.Text)
                file.WriteLine("Loss Off Echo Time = " + lsecho.Text)
                file.WriteLine("Loss Off Echo = " + LOSSMA2.Text)
                file.WriteLine("Solid/Liquid Materials = " + cleansh.Text)
                ' The key on this line is taken from the caption of hpwrn rather than a fixed
                ' string.
                file.WriteLine(hpwrn.Text + "= " + hpwr.Text)
            Else
                file.WriteLine("Solids/Liquid Material/Radar = " + FILTERsz.Text)
                file.WriteLine("RADAR FRQ = " + FQR1.Text)
                file.WriteLine("NTEMP = " + NTMP.Text)
                ' This matches Load, which enables the loss-of-echo controls for radar only from
                ' SoftRev 10 upward.
                If SoftRev >= 10 Then
                    file.WriteLine(lecho.Text + "= " + lsecho.Text)
                    file.WriteLine(lossoflab.Text + "= " + LOSSMA2.Text)
                End If
            End If

            file.Close()
        Else
            ' This branch runs when the dialog is cancelled or closed; nothing is written.
            MsgBox("Enter File Name")
        End If
    End Sub

    Private Sub Calibration_Data_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' If this guard fails, every label keeps its designer text, and a later save writes that
        ' text.
        If StartDataLink = 0 And (SelSID0 = SensorID) Then

            ' A SenFrq above 10 is shown as an ultrasonic frequency in kHz. Otherwise RFRQ picks a
            ' radar band, and codes outside 4 to 9 leave FQR1 unchanged. For example, RFRQ 8 gives
            ' "6.3GHz/26GHz". The decimal text follows the current culture.
            If SenFrq > 10 Then
                FQR1.Text = SenFrq & " kHz"
            Else
                If RFRQ = 5 Then
                    FQR1.Text = 5.8 & "GHz"
                End If
                If RFRQ = 6 Then
                    FQR1.Text = 6.3 & "GHz"
                End If
                If RFRQ = 7 Then
                    FQR1.Text = 26 & "GHz"
                End If
                If RFRQ = 8 Then
                    FQR1.Text = 6.3 & "GHz/" & 26 & "GHz"
                End If
                If RFRQ = 9 Then
                    FQR1.Text = 26 & "GHz/" & 78 & "GHz"
                End If
                If RFRQ = 4 Then
                    FQR1.Text = 78 & "GHz"
                End If

            End If

            SID1.Text = SensorID
            ' PROTflag values other than 1 or 2 leave sPROT unchanged.
            If (PROTflag = 1) Then
                sPROT.Text = "RS-485/232 protocol"
            ElseIf (PROTflag = 2) Then
                sPROT.Text = "Modbus RTU protocol"
            End If

            Srev1.Text = SoftRev
            TR1.Text = REFtemp & " F deg"

            If mini_flg = 0 Then
                Lwind.Enabled = True
                Wind.Enabled = True
            Else
                Lwind.Enabled = False
                Wind.Enabled = False
            End If
            ' The four parts are joined with no separators.
            probenb.Text = p_day & p_month & p_year & p_srnb

            ' With Radar 0 and a nonzero miniprobe, nothing below changes, and any Radar value
            ' other than 0 or 1 skips both branches.
            If Radar = 0 Then
                If miniprobe = 0 Then
                    If mini_flg = 0 Then
                        hpwrn.Enabled = True
                        hpwr.Enabled = True
                        PWburst.Enabled = True
                        FILTERsz.Enabled = True
                        PWburstN.Enabled = True
                        FILTERszN.Enabled = True
                        PWburst.Text = BURSTsav
                        FILTERsz.Text = FILTERsav
                        cleansho.Enabled = True
                        cleansh.Enabled = True
                    Else
                        hpwrn.Enabled = False
                        hpwr.Enabled = False
                        PWburst.Enabled = False
                        FILTERsz.Enabled = False
                        PWburstN.Enabled = False
                        FILTERszN.Enabled = False
                        cleansho.Enabled = False
                        cleansh.Enabled = False
                        Ntem.Enabled = False
                        NTMP.Enabled = False
                    End If
                    ' The max-temperature controls are disabled in both mini_flg cases, yet MaxTM
                    ' still shows MaxT.
                    MaxTmp.Enabled = False
                    MaxTM.Enabled = False
                    MaxTM.Text = MaxT
                    FTBLANKI.Enabled = True
                    ftbla.Enabled = True
                    lecho.Enabled = True
                    lsecho.Enabled = True
                    lossoflab.Enabled = True
                    LOSSMA2.Enabled = True
                    pwmTR.Enabled = False
                    pwmTRv.Enabled = False
                    ODLY.Enabled = False
                    odelay.Enabled = False
                    pc_refl.Enabled = False
                    reflec_pc.Enabled = False
                End If
            ElseIf (Radar = 1) Then
                hpwrn.Enabled = False
                hpwr.Enabled = False
                PWburst.Enabled = False
                FILTERsz.Enabled = False
                FILTERsz.Text = FILTERsav
                PWburstN.Enabled = False
                FILTERszN.Text = "Solid/Liquid Material/Radar"
                FILTERszN.Enabled = False
                ftbla.Enabled = True
                FTBLANKI.Enabled = True
                pc_refl.Enabled = True
                reflec_pc.Enabled = True
                pwmTR.Enabled = False
                pwmTRv.Enabled = False
                ' Below revision 12, the blanking, filter and reflection controls that were just
                ' enabled are turned off again.
                If SoftRev < 12 Then
                    ftbla.Enabled = False
                    FTBLANKI.Enabled = False
                    FILTERsz.Enabled = False
                    FILTERszN.Enabled = False
                    pc_refl.Enabled = False
                    reflec_pc.Enabled = False
                End If
                If SoftRev < 10 Then
                    lecho.Enabled = False
                    lsecho.Enabled = False
                    lossoflab.Enabled = False
                    LOSSMA2.Enabled = False
                Else
                    lecho.Enabled = True
                    lsecho.Enabled = True
                    lossoflab.Enabled = True
                    LOSSMA2.Enabled = True
                End If

                MaxTmp.Enabled = False
                MaxTM.Enabled = False
                TR.Enabled = True
                TR1.Enabled = True
                cleansho.Enabled = False
                cleansh.Enabled = False
                ' When oilapplication is not 1, the output-delay controls keep their designer
                ' state.
                If oilapplication = 1 Then
                    ODLY.Enabled = True
                    odelay.Enabled = True
                End If
            End If
            Dim res2 As Single
            If SIUNITS = 0 Then
                ' Example: ETCdist 1974 gives 2614 / 130.72 ≈ 19.997 inches.
                res2 = (ETCdist + 640) / 130.72
                ' Int(res2) \ 12 is the number of whole feet, and subtracting it times 12 leaves
                ' the inch remainder. In the example, 19 \ 12 = 1, so INCH ≈ 7.997 and the label
                ' reads "1 feet 8.0 inches".
                INCH = res2 - (Int(res2) \ 12) * 12
                feet = Int(res2) \ 12
                ETD1.Text = String.Format("{0:0}", feet) & " feet " & String.Format("{0:0.0}", INCH) & " inches "
                ' Example: FTCdist 747 gives 1288 / 129.4 ≈ 9.95, shown as "10.0 inches".
                FTD1.Text = String.Format("{0:0.0}", ((FTCdist + 541) / 129.4)) & " inches"
            ElseIf SIUNITS = 1 Then
                res2 = (ETCdist + 640) / 130.72
                ' The inch value is turned into centimetres and then split into whole metres and
                ' the remaining centimetres. For example, 20 inches becomes 50.8 cm, shown as "0 m
                ' 50.8 cm".
                res2 = res2 * 2.54
                INCH = res2 - (Int(res2) \ 100) * 100
                feet = Int(res2) \ 100
                ETD1.Text = String.Format("{0:0}", feet) & " m " & String.Format("{0:0.0}", INCH) & " cm "
                ' A SIUNITS value other than 0 or 1 leaves both distance labels unchanged.
                FTD1.Text = String.Format("{0:0.0}", ((FTCdist + 541) / 129.4) * 2.54) & " cm"
            End If
        End If
    End Sub

    Private Sub FTD1_Click(sender As System.Object, e As System.EventArgs) Handles FTD1.Click
        ' Any value other than 1, including an unset 0, becomes 1.
        If SIUNITS = 1 Then
            SIUNITS = 0
        Else
            SIUNITS = 1
        End If
    End Sub

    Private Sub ETD1_Click(sender As System.Object, e As System.EventArgs) Handles ETD1.Click
        ' This is the same toggle as FTD1_Click, so clicking either label switches the unit for
        ' the next Load.
        If SIUNITS = 1 Then
            SIUNITS = 0
        Else
            SIUNITS = 1
        End If
    End Sub

    Private Sub reflec_pc_Click(sender As System.Object, e As System.EventArgs) Handles reflec_pc.Click

    End Sub

    Private Sub pc_refl_Click(sender As System.Object, e As System.EventArgs) Handles pc_refl.Click

    End Sub
End Class
