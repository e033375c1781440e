''' <summary>
''' Holds the probe-configuration menu handlers: each checks shared module-level flags, optionally
''' prompts for a value, and reports the request only by setting shared state rather than talking to
''' the device itself. A request places its data in PICbuf(1) and PICbuf(2) and then sets a matching
''' flag (LossEchoFlag, FACflag, AverageFlag, setpointFlag and others) for code elsewhere to act on.
''' Most handlers proceed only while StartDataLink, autoscanF, AllSensorsStatus and logprof are all
''' 0, and some also need Radar = 0. Loading the form sets mini_flg to 1; closing clears it,
''' re-enables Form1.proflog and sets UploadFlag.
''' </summary>
Public Class MINI_MAIN

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub ToolStripMenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim MyFil, ff, proc As Object
        ' Dir returns an empty string when the file is absent, so WordPad is looked for in two
        ' install locations in turn.
        ff = Dir("C:\Program Files\Accessories\wordpad.exe")
        If ff <> "" Then
            ' The surrounding quotes keep the help-file path as one argument even if locpath
            ' contains spaces.
            MyFil = """" & locpath & "\UM_PROBE\GatewayPC_NET\PROBE_HELP.LST"""
            proc = Process.Start("C:\Program Files\Accessories\wordpad.exe", MyFil)
        Else

            ff = Dir("C:\Program Files\windows nt\Accessories\wordpad.exe")
            If ff <> "" Then
                MyFil = """" & locpath & "\UM_PROBE\GatewayPC_NET\PROBE_HELP.LST"""
                proc = Process.Start("C:\Program Files\windows nt\Accessories\wordpad.exe ", MyFil)
            ElseIf ff = "" Then
                MsgBox("Error to find Wordpad, use WORDPAD to open  C:\LEVEL\UM_PROBE\GatewayPC_NET\PROBE_HELP.LST")
            End If

        End If


    End Sub

    Private Sub MINI_MAIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mini_flg = 1

    End Sub

    Private Sub MINI_MAIN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        mini_flg = 0
        Form1.proflog.Enabled = True
        UploadFlag = 1

    End Sub

    Private Sub rsenid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' RDsenID is requested only when all four gating flags are 0; otherwise the user gets a
        ' message and nothing is set.
        If StartDataLink = 0 And autoscanF = 0 And AllSensorsStatus = 0 And logprof = 0 Then
            RDsenID = 1
        Else
            MsgBox("start data link, turn off auto-scan and profile logging")
        End If
    End Sub


    Private Sub RESETp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If StartDataLink = 0 And Radar = 0 And autoscanF = 0 And AllSensorsStatus = 0 And logprof = 0 Then
            ' Cancel leaves ResetProbe unchanged.
            If MsgBox("Reset max Temperature ?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then ResetProbe = 1

        Else
            MsgBox("start data link to ultrasonic probe or turn off auto-scan and profile logging")
        End If


    End Sub

    Private Sub lofeco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' When the gate fails this handler sets nothing and shows no message.
        If Radar = 0 And StartDataLink = 0 And autoscanF = 0 And AllSensorsStatus = 0 And logprof = 0 Then
            Dim ff As Object
            DiamFlag = 0
            ' InputBox returns an empty string on Cancel or blank input, which exits without
            ' changing any state.
            ff = InputBox("", "Enter loss of echo time in range 1 to 4 (minutes)")
            If ff = "" Then Exit Sub
            ' AndAlso stops non-numeric text before the numeric range comparison, which would
            ' otherwise fail on an Object holding text.
            If IsNumeric(ff) AndAlso (ff >= 1 And ff <= 4) Then
                ' Minutes are scaled by 50, so 1 to 4 maps to 50 to 200; for example, 3 becomes
                ' 150.
                ff = ff * 50
                PICbuf(1) = ff
                PICbuf(2) = 0
                LossEchoFlag = 1
            Else
                MsgBox("Wrong data, out of range")
            End If
        End If


    End Sub

    Private Sub sel203_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If StartDataLink = 0 And autoscanF = 0 And AllSensorsStatus = 0 And logprof = 0 Then
            Dim ff As Object
            DiamFlag = 0
            ff = InputBox("", "22 for 22mA or 2 for 2mA Loss of Echo")
            If ff = "" Then Exit Sub

            ' Only the exact strings "2" and "22" are accepted: "2" sends 1 and "22" sends 0, both
            ' through SelectLossOfE.
            If ff = "2" Then
                PICbuf(1) = 1
                PICbuf(2) = 0
                SelectLossOfE = 1
            ElseIf ff = "22" Then
                PICbuf(1) = 0
                PICbuf(2) = 0
                SelectLossOfE = 1
            Else
                MsgBox("Wrong data")
            End If
        Else
            MsgBox("start data link, turn off auto-scan and profile logging ")
        End If
    End Sub

    Private Sub dumpoff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If StartDataLink = 0 And autoscanF = 0 And AllSensorsStatus = 0 And logprof = 0 Then
            ' With Radar = 0 the value 1 goes through FACflag. With Radar = 1 it goes through
            ' AverageFlag, but only when SoftRev exceeds 7. Any other case sets nothing.
            If Radar = 0 Then
                PICbuf(1) = 1
                PICbuf(2) = 0
                FACflag = 1
            ElseIf Radar = 1 And SoftRev > 7 Then
                PICbuf(1) = 1
                PICbuf(2) = 0
                AverageFlag = 1

            End If
        End If

    End Sub
    Private Sub dumpon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If StartDataLink = 0 And autoscanF = 0 And AllSensorsStatus = 0 And logprof = 0 Then
            If Radar = 1 Then
                Dim fb As Object
                DiamFlag = 0
                fb = InputBox("", "Enter damping factor in range 2 to 255 sec")
                If fb <> "" Then
                    ' The radar damping factor is sent as a single value in PICbuf(1) with
                    ' PICbuf(2) zeroed.
                    If IsNumeric(fb) AndAlso (fb >= 2 And fb <= 255) Then
                        PICbuf(1) = fb
                        PICbuf(2) = 0
                        AverageFlag = 1
                    Else
                        MsgBox("Wrong data, out of range")
                    End If
                End If
            ElseIf Radar = 0 Then
                Dim ff As Object
                ff = InputBox("", "Enter damping time in range 2 to 200 (1~3sec)")
                If ff <> "" Then
                    If IsNumeric(ff) AndAlso (ff > 0 And ff <= 200) Then
                        ' The value is split into a low and high byte through its hex text. For
                        ' example, 200 gives "C8", so FAClow is 200 and FAChigh is 0. Because the
                        ' accepted range stops at 200, the hex text is never longer than two
                        ' digits, and FAChigh is always 0 here.
                        FAClow = Val("&H" & Microsoft.VisualBasic.Right(Hex(ff), 2))
                        If Len(Hex(ff)) > 2 Then
                            FAChigh = Val("&H" & Microsoft.VisualBasic.Left(Hex(ff), Len(Hex(ff)) - 2))
                        Else
                            FAChigh = 0
                        End If
                        PICbuf(1) = FAClow
                        PICbuf(2) = FAChigh
                        FACflag = 1
                    Else
                        MsgBox("Wrong data, out of range")
                    End If
                End If

            End If
        Else
            MsgBox("start data link, turn off auto-scan and profile logging ")
        End If
    End Sub

    Private Sub ftblank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If StartDataLink = 0 And autoscanF = 0 And AllSensorsStatus = 0 And logprof = 0 Then
            ' FTblankF carries no data, so PICbuf is left as it was.
            FTblankF = 1
        Else
            MsgBox("start data link, turn off auto-scan and profile logging ")
        End If

    End Sub

    Private Sub zonesetpoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles zonesetpoint.Click
        If StartDataLink = 0 And Radar = 0 And autoscanF = 0 And AllSensorsStatus = 0 And logprof = 0 Then
            Dim ff As Object
            DiamFlag = 0
            ff = InputBox("", "Enter Relay On Setpoint (1%-100% of Span)")
            If ff = "" Then Exit Sub
            ' The percentage is passed through unscaled; for example, 75 puts 75 in PICbuf(1).
            If IsNumeric(ff) AndAlso (ff >= 1 And ff <= 100) Then
                PICbuf(1) = ff

                PICbuf(2) = 0
                setpointFlag = 1
            Else
                MsgBox("Wrong data, out of range")
            End If
        Else
            MsgBox("start data link and turn off profile logging ")
        End If
    End Sub

    Private Sub SELALR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SELALR.Click
        ' SELEALR is set only with Radar = 0, in addition to the usual gate, and carries no PICbuf
        ' data.
        If StartDataLink = 0 And autoscanF = 0 And AllSensorsStatus = 0 And Radar = 0 And logprof = 0 Then
            SELEALR = 1
        Else
            MsgBox("start data link and turn off profile logging ")
        End If

    End Sub

End Class
