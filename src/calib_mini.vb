''' <summary>
''' When the form loads, it copies shared values into its labels and fields and sets which controls
''' can be edited; it computes nothing itself.
''' </summary>
Public Class calib_mini
    Private Sub calib_mini_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Values above 10 are shown as kHz; otherwise the RFRQ code picks a fixed GHz text, and
        ' codes outside 4 to 9 leave FQR1 unchanged.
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

        ' Any other PROTflag value leaves sPROT's text unchanged.
        If PROTflag = 1 Then
            sPROT.Text = "RS-485/232 protocol"
        ElseIf PROTflag = 2 Then
            sPROT.Text = "Modbus RTU protocol"
        End If


        Srev1.Text = SoftRev

        TR1.Text = REFtemp & " F deg"




        ' The four parts are joined with no separator.
        probenb.Text = p_day & p_month & p_year & p_srnb

        PWburst.Enabled = True
        PWburstN.Enabled = True

        ' MaxTM still shows MaxT but cannot be edited.
        MaxTmp.Enabled = False
        MaxTM.Enabled = False
        MaxTM.Text = MaxT
        FTBLANKI.Enabled = True
        ftbla.Enabled = True
        lecho.Enabled = True
        lsecho.Enabled = True
        lossoflab.Enabled = True
        LOSSMA2.Enabled = True
        PWburst.Text = BURSTsav


    End Sub
End Class
