''' <summary>
''' Shows an echo profile for one sensor as a chart and turns a clicked chart point into a distance
''' readout. On load the form sizes itself to the screen, lays out the labels and buttons under
''' MSChart1, picks the row count NBpoints and psize from SenFrq (or from radarRflag when Radar is
''' 1), and clears every row. A point selection turns the point index into markerD, then maps
''' markerD and the two window values WindowOutTimer and WindowOutTimerM through linear coefficient
''' pairs to distances shown in feet, inches and metres. The buttons freeze the profile, store or
''' clear window values taken from the current marker, and save a screenshot of the form. All state
''' lives in shared module-level variables, and FormClosing resets EchoProfile and form3fl and shows
''' Form1.Label11 again.
''' </summary>
Public Class Form3

    Private Sub Form3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing hands the echo profile state back to the main form: EchoProfile goes to 1 and
        ' Form1.Label11 is shown again.
        EchoProfile = 1
        Form1.Label11.Visible = True
        ' form3fl is set in Form3_Load and cleared here, so it is only set while this form is
        ' open.
        form3fl = False

        ' Processes pending window messages, such as the visibility change on Form1, before the
        ' close finishes.
        System.Windows.Forms.Application.DoEvents()

    End Sub
    Private Sub Form3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Width is two thirds and height four fifths of the working area. For example, a 1920 by
        ' 1040 area gives a 1280 by 832 form.
        Me.Width = My.Computer.Screen.WorkingArea.Width * 4 / 6
        Me.Height = My.Computer.Screen.WorkingArea.Height * 4 / 5
        ' Each of the three labels starts at the chart's horizontal midpoint. They are stacked
        ' under the chart, each one offset by the heights of the labels above it plus one pixel.
        Label1.Location = New Point((MSChart1.Location.X + MSChart1.Size.Width / 2), MSChart1.Size.Height + MSChart1.Location.Y + 1)
        Label2.Location = New Point((MSChart1.Location.X + MSChart1.Size.Width / 2), MSChart1.Size.Height + MSChart1.Location.Y + Label1.Height + 1)
        Label3.Location = New Point((MSChart1.Location.X + MSChart1.Size.Width / 2), MSChart1.Size.Height + MSChart1.Location.Y + Label1.Height + Label2.Height + 1)
        ' The buttons form two rows at the chart's left edge: command1 and command2 on the first
        ' row, and command3, command5 and command4 on the second. Within a row, each button is
        ' placed 4 pixels right of its neighbour.
        command1.Location = New Point(MSChart1.Location.X + 5, MSChart1.Size.Height + MSChart1.Location.Y + 1)
        command3.Location = New Point(MSChart1.Location.X + 5, MSChart1.Size.Height + MSChart1.Location.Y + command1.Height + 4)
        command5.Location = New Point(command3.Location.X + command3.Size.Width + 4, MSChart1.Size.Height + MSChart1.Location.Y + command1.Height + 4)
        command4.Location = New Point(command5.Location.X + command5.Size.Width + 4, MSChart1.Size.Height + MSChart1.Location.Y + command1.Height + 4)
        command2.Location = New Point(command1.Location.X + command1.Size.Width + 4, MSChart1.Size.Height + MSChart1.Location.Y + 1)
        ' In either mini mode the window-out readouts and the buttons that set them are hidden,
        ' and command1 is relabelled to drop the WindowOut step.
        If miniprobe = False And mini_flg = False Then
            Label2.Visible = True
            Label3.Visible = True
            command3.Visible = True
            command5.Visible = True
            command1.Text = "Freeze/Update/WindowOut"
        Else
            command3.Visible = False
            command4.Visible = False
            command5.Visible = False
            command1.Text = "Freeze/Update"
            Label2.Visible = False
            Label3.Visible = False
        End If
        If Radar = 0 Then

            ' Each listed SenFrq sets its own row count and psize. SenFrq 0 changes only psize,
            ' and an unlisted value leaves both at whatever they held before.
            Select Case SenFrq

                Case 0
                    psize = 4
                Case 64
                    NBpoints = 700
                    psize = 10
                Case 69
                    psize = 10
                    NBpoints = 700
                Case 80
                    psize = 5
                    NBpoints = 350
                Case 148
                    psize = 5
                    NBpoints = 400
                Case 51
                    psize = 20
                    NBpoints = 1400
                Case 45
                    psize = 20
                    NBpoints = 1400
                Case 25
                    psize = 30
                    NBpoints = 2100
            End Select

            ' The chart gets one category per profile point. Every row (1-based) then has its
            ' label and data blanked, so the chart opens empty.
            MSChart1.RowCount = NBpoints

            For i As Integer = 1 To NBpoints

                MSChart1.Row = i
                MSChart1.RowLabel = ""
                MSChart1.Data = ""

            Next

            With MSChart1.Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdX)
                ' Puts about 70 labelled ticks across the axis. For example, 700 points gives 10
                ' per label, 1400 gives 20, and 400 gives 5.714, which CShort rounds to 6.
                .CategoryScale.DivisionsPerLabel = CShort(NBpoints / (70))  ' every bin
                .CategoryScale.DivisionsPerTick = CShort(NBpoints / (70)) ' every bin
                .CategoryScale.LabelTick = True
            End With
        Else
            If Radar = 1 Then

                ' Cases 1, 2, 3, 5 and 6 are identical (550 rows, psize 4). Case 4 keeps 550 rows
                ' with psize 10, and case 7 uses 780 rows with psize 12. Any other value leaves
                ' the previous settings.
                Select Case radarRflag
                    Case 1
                        NBpoints = 550
                        psize = 4
                    Case 2
                        NBpoints = 550
                        psize = 4
                    Case 3
                        NBpoints = 550
                        psize = 4

                    Case 4
                        NBpoints = 550
                        psize = 10
                    Case 5
                        NBpoints = 550
                        psize = 4
                    Case 6
                        NBpoints = 550
                        psize = 4
                    Case 7
                        NBpoints = 780
                        psize = 12
                End Select

                MSChart1.RowCount = NBpoints

                For i As Integer = 1 To NBpoints
                    MSChart1.Row = i
                    MSChart1.RowLabel = ""
                    MSChart1.Data = ""

                Next

                With MSChart1.Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdX)
                    ' The radar axis uses a fixed label spacing of 20 categories, so 550 rows give
                    ' about 27 labels.
                    .CategoryScale.DivisionsPerLabel = 20  ' every bin
                    .CategoryScale.DivisionsPerTick = 20  ' every bin
                    .CategoryScale.LabelTick = True
                End With
            End If
        End If
        ' Every new form starts unfrozen, whatever FreezeProfile held when the previous form
        ' closed.
        FreezeProfile = False
        form3fl = 1
        ' The caption is built from SelSID0 once, at load time.
        Me.Text = "Echo Profile for Sensor ID= " & SelSID0

    End Sub
    ''' <summary>
    ''' Converts the selected chart point into a marker value and then into three distance readouts:
    ''' the selected point, WindowOutMin and WindowOutMax. All three use the same coefficients,
    ''' chosen by where markerD falls.
    ''' </summary>
    Private Sub MSChart1_PointSelected(ByVal sender As Object, ByVal e As AxMSChart20Lib._DMSChartEvents_PointSelectedEvent) Handles MSChart1.PointSelected

        Dim fcopyy As Single
        Dim feetd As Single
        Dim feetdm As Single
        Dim feet As Object
        Dim inches As Object
        Dim point As Integer

        point = e.dataPoint

        ' Picking a point brings back the window-out buttons that unfreezing hid, but only outside
        ' the mini modes.
        If miniprobe = 0 And mini_flg = 0 Then
            command3.Visible = True
            command5.Visible = True
        End If

        If Radar = 0 Then

            ' The point index is scaled by 72, or by 28 in mini mode. For example, point 10
            ' becomes 720, or 280 in mini mode.
            fcopyy = point
            If mini_flg = 0 Then
                fcopyy = fcopyy * 72
            Else
                fcopyy = fcopyy * 28

            End If

            ' markerD only changes when the event reports mouse flags. Otherwise the previous
            ' marker is converted again, which keeps the readout tied to the last clicked point.
            If e.mouseFlags Then
                ' For SenFrq 25 the marker is half the scaled value, so point 10 gives 360 instead
                ' of 720.
                If SenFrq = 25 Then
                    markerD = fcopyy / 2
                Else
                    markerD = fcopyy
                End If
            End If


            ' Every case computes abs((x - offset) / slope) for the marker and for both window
            ' values. It uses the a/b pair when markerD is above switchP and the c/d pair
            ' otherwise, except 148, which always uses one pair. For example, markerD 720 with
            ' offset 20 and slope 10 gives 70. An unlisted SenFrq, including 0, leaves fcopyy as
            ' the scaled index and both window values at 0.
            Select Case SenFrq
                Case 64
                    If (markerD > switchP) Then
                        fcopyy = Math.Abs((markerD - f64b) / (f64a))
                        feetd = Math.Abs((WindowOutTimer - f64b) / (f64a))
                        feetdm = Math.Abs((WindowOutTimerM - f64b) / (f64a))
                    ElseIf (markerD <= switchP) Then
                        fcopyy = Math.Abs((markerD - f64d) / (f64c))
                        feetd = Math.Abs((WindowOutTimer - f64d) / (f64c))
                        feetdm = Math.Abs((WindowOutTimerM - f64d) / (f64c))

                    End If

                Case 69
                    If (markerD > switchP) Then
                        feetd = Math.Abs((WindowOutTimer - f69b) / (f69a))
                        feetdm = Math.Abs((WindowOutTimerM - f69b) / (f69a))
                        fcopyy = Math.Abs((markerD - f69b) / (f69a))
                    ElseIf (markerD <= switchP) Then
                        fcopyy = Math.Abs((markerD - f69d) / (f69c))
                        feetd = Math.Abs((WindowOutTimer - f69d) / (f69c))
                        feetdm = Math.Abs((WindowOutTimerM - f69d) / (f69c))

                    End If
                Case 80
                    If (markerD > switchP) Then
                        feetd = Math.Abs((WindowOutTimer - f80b) / (f80a))
                        feetdm = Math.Abs((WindowOutTimerM - f80b) / (f80a))
                        fcopyy = Math.Abs((markerD - f80b) / (f80a))
                    ElseIf (markerD <= switchP) Then
                        feetd = Math.Abs((WindowOutTimer - f80d) / (f80c))
                        feetdm = Math.Abs((WindowOutTimerM - f80d) / (f80c))
                        fcopyy = Math.Abs((markerD - f80d) / (f80c))
                    End If

                Case 148
                    feetd = Math.Abs((WindowOutTimer - f140d) / (f140c))
                    feetdm = Math.Abs((WindowOutTimerM - f140d) / (f140c))
                    fcopyy = Math.Abs((markerD - f140d) / (f140c))
                Case 51
                    If (markerD > switchP) Then
                        fcopyy = Math.Abs((markerD - f52b) / (f52a))
                        feetd = Math.Abs((WindowOutTimer - f52b) / (f52a))
                        feetdm = Math.Abs((WindowOutTimerM - f52b) / (f52a))
                    ElseIf (markerD <= switchP) Then
                        fcopyy = Math.Abs((markerD - f52d) / (f52c))
                        feetd = Math.Abs((WindowOutTimer - f52d) / (f52c))
                        feetdm = Math.Abs((WindowOutTimerM - f52d) / (f52c))
                    End If

                Case 45
                    If (markerD > switchP) Then
                        feetd = Math.Abs((WindowOutTimer - f45b) / (f45a))
                        feetdm = Math.Abs((WindowOutTimerM - f45b) / (f45a))
                        fcopyy = Math.Abs((markerD - f45b) / (f45a))
                    ElseIf (markerD <= switchP) Then
                        feetd = Math.Abs((WindowOutTimer - f45d) / (f45c))
                        feetdm = Math.Abs((WindowOutTimerM - f45d) / (f45c))
                        fcopyy = Math.Abs((markerD - f45d) / (f45c))
                    End If


                Case 25
                    If (markerD > switchP) Then
                        feetd = Math.Abs((WindowOutTimer - f25b) / (f25a))
                        feetdm = Math.Abs((WindowOutTimerM - f25b) / (f25a))
                        fcopyy = Math.Abs((markerD - f25b) / (f25a))
                    ElseIf (markerD <= switchP) Then
                        fcopyy = Math.Abs((markerD - f25d) / (f25c))
                        feetd = Math.Abs((WindowOutTimer - f25d) / (f25c))
                        feetdm = Math.Abs((WindowOutTimerM - f25d) / (f25c))
                    End If

            End Select

            ' Feet are the whole inches divided by 12, and inches what is left. For example, 35.7
            ' gives 35 \ 12 = 2 feet and 35.7 - 24 = 11.7 inches.
            inches = fcopyy - ((Int(fcopyy) \ 12) * 12)
            feet = Int(fcopyy) \ 12
            ' FEETO is called with the same value each time just before savmetr is read, so the
            ' metre figure on each label comes after that call.
            FEETO(fcopyy)
            Label1.Text = "distance to selected point = " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "

            ' If either window value is unset (zero), both window readouts show zero, even though
            ' their conversions were already computed.
            If (WindowOutTimer = 0) Or (WindowOutTimerM = 0) Then
                feetd = 0
                feetdm = 0
            End If
            inches = feetd - ((Int(feetd) \ 12) * 12)
            feet = Int(feetd) \ 12

            FEETO(feetd)
            Label2.Text = "WindowOutMin: " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "
            inches = feetdm - ((Int(feetdm) \ 12) * 12)
            feet = Int(feetdm) \ 12
            FEETO(feetdm)
            Label3.Text = "WindowOutMax: " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "
        Else
            ' For radar the index is scaled by 54 and used unchanged as the marker. For example,
            ' point 10 gives 540.
            fcopyy = point * 54

            If e.mouseFlags Then   ' can have bin 0
                markerD = fcopyy
            End If

            ' Later revisions split the marker range into three bands. Above switchP uses ra/rb,
            ' between switchP0 and switchP uses r1a/r1b, and at or below switchP0 uses r0a/r0b. A
            ' band whose slope is zero matches no branch, so all three labels keep their previous
            ' text.
            If SoftRev > 10 Then
                If (markerD > switchP) And (ra <> 0) Then
                    fcopyy = Math.Abs((markerD - rb) / (ra))

                    feetd = Math.Abs((WindowOutTimer - rb) / (ra))

                    feetdm = Math.Abs((WindowOutTimerM - rb) / (ra))
                    inches = fcopyy - ((Int(fcopyy) \ 12) * 12)
                    feet = Int(fcopyy) \ 12
                    FEETO(fcopyy)
                    Label1.Text = "distance to selected point = " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "


                    ' As in the sensor branch, one unset window value zeroes both window readouts.
                    If (WindowOutTimer = 0) Or (WindowOutTimerM = 0) Then
                        feetd = 0
                        feetdm = 0
                    End If

                    inches = feetd - ((Int(feetd) \ 12) * 12)
                    feet = Int(feetd) \ 12
                    FEETO(feetd)
                    Label2.Text = "WindowOutMin: " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "
                    inches = feetdm - ((Int(feetdm) \ 12) * 12)
                    feet = Int(feetdm) \ 12
                    FEETO(feetdm)
                    Label3.Text = "WindowOutMax: " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "

                ElseIf (markerD <= switchP) And (r1a <> 0) And (markerD > switchP0) Then

                    fcopyy = Math.Abs((markerD - r1b) / (r1a))

                    feetd = Math.Abs((WindowOutTimer - r1b) / (r1a))

                    feetdm = Math.Abs((WindowOutTimerM - r1b) / (r1a))
                    inches = fcopyy - ((Int(fcopyy) \ 12) * 12)
                    feet = Int(fcopyy) \ 12
                    FEETO(fcopyy)
                    Label1.Text = "distance to selected point = " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "


                    If (WindowOutTimer = 0) Or (WindowOutTimerM = 0) Then
                        feetd = 0
                        feetdm = 0
                    End If

                    inches = feetd - ((Int(feetd) \ 12) * 12)
                    feet = Int(feetd) \ 12
                    FEETO(feetd)
                    Label2.Text = "WindowOutMin: " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "
                    inches = feetdm - ((Int(feetdm) \ 12) * 12)
                    feet = Int(feetdm) \ 12
                    FEETO(feetdm)
                    Label3.Text = "WindowOutMax: " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "
                ElseIf (markerD <= switchP0) And (r0a <> 0) Then

                    fcopyy = Math.Abs((markerD - r0b) / (r0a))

                    feetd = Math.Abs((WindowOutTimer - r0b) / (r0a))

                    feetdm = Math.Abs((WindowOutTimerM - r0b) / (r0a))
                    inches = fcopyy - ((Int(fcopyy) \ 12) * 12)
                    feet = Int(fcopyy) \ 12
                    FEETO(fcopyy)
                    Label1.Text = "distance to selected point = " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "


                    If (WindowOutTimer = 0) Or (WindowOutTimerM = 0) Then
                        feetd = 0
                        feetdm = 0
                    End If

                    inches = feetd - ((Int(feetd) \ 12) * 12)
                    feet = Int(feetd) \ 12
                    FEETO(feetd)
                    Label2.Text = "WindowOutMin: " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "
                    inches = feetdm - ((Int(feetdm) \ 12) * 12)
                    feet = Int(feetdm) \ 12
                    FEETO(feetdm)
                    Label3.Text = "WindowOutMax: " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "
                End If

            End If
            ' Earlier revisions use only two bands, split at switchP. Because this test is the
            ' complement of the one above, only one of the two blocks runs for a given SoftRev.
            If SoftRev <= 10 Then
                ' Here too, a zero ra or r0a means no branch matches and the labels are left
                ' unchanged.
                If (markerD > switchP) And (ra <> 0) Then
                    fcopyy = Math.Abs((markerD - rb) / (ra))

                    feetd = Math.Abs((WindowOutTimer - rb) / (ra))

                    feetdm = Math.Abs((WindowOutTimerM - rb) / (ra))
                    inches = fcopyy - ((Int(fcopyy) \ 12) * 12)
                    feet = Int(fcopyy) \ 12
                    FEETO(fcopyy)
                    Label1.Text = "distance to selected point = " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "


                    If (WindowOutTimer = 0) Or (WindowOutTimerM = 0) Then
                        feetd = 0
                        feetdm = 0
                    End If

                    inches = feetd - ((Int(feetd) \ 12) * 12)
                    feet = Int(feetd) \ 12
                    FEETO(feetd)
                    Label2.Text = "WindowOutMin: " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "
                    inches = feetdm - ((Int(feetdm) \ 12) * 12)
                    feet = Int(feetdm) \ 12
                    FEETO(feetdm)
                    Label3.Text = "WindowOutMax: " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "

                ElseIf (markerD <= switchP) And (r0a <> 0) Then
                    fcopyy = Math.Abs((markerD - r0b) / (r0a))

                    feetd = Math.Abs((WindowOutTimer - r0b) / (r0a))

                    feetdm = Math.Abs((WindowOutTimerM - r0b) / (r0a))
                    inches = fcopyy - ((Int(fcopyy) \ 12) * 12)
                    feet = Int(fcopyy) \ 12
                    FEETO(fcopyy)
                    Label1.Text = "distance to selected point = " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "


                    If (WindowOutTimer = 0) Or (WindowOutTimerM = 0) Then
                        feetd = 0
                        feetdm = 0
                    End If

                    inches = feetd - ((Int(feetd) \ 12) * 12)
                    feet = Int(feetd) \ 12
                    FEETO(feetd)
                    Label2.Text = "WindowOutMin: " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "
                    inches = feetdm - ((Int(feetdm) \ 12) * 12)
                    feet = Int(feetdm) \ 12
                    FEETO(feetdm)
                    Label3.Text = "WindowOutMax: " & Format(feet, "0") & " feet " & Format(inches, "0.0") & " inches   " & Format((savmetr), "0.000") & " m "
                End If

            End If


        End If

    End Sub

    ''' <summary>
    ''' Toggles FreezeProfile between 0 and 1. Any other value does nothing. Freezing hides the
    ''' window readouts.
    ''' </summary>
    Private Sub command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles command1.Click

        If FreezeProfile = 0 Then
            FreezeProfile = 1
            Label2.Visible = False
            Label3.Visible = False

            MSChart1.Focus()

        ElseIf FreezeProfile = 1 Then
            ' Unfreezing hides the window-out buttons until the next point selection shows them
            ' again. The readouts come back only when mini_flg is 0.
            FreezeProfile = 0
            MSChart1.Focus()
            command3.Visible = False
            command5.Visible = False
            If mini_flg = 0 Then
                Label2.Visible = True
                Label3.Visible = True
            End If

        End If

    End Sub
    Private Sub command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles command3.Click
        ' The window minimum becomes the current marker value, in the same units as markerD, so a
        ' later point selection converts it with the same coefficients as the marker.
        WindowOutTimer = markerD
        WindowOutFlag = 1

    End Sub


    Private Sub command5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles command5.Click
        ' Same as command3 for the window maximum, but WindowOutFlagM is set to 2 instead of 1.
        WindowOutTimerM = markerD
        WindowOutFlagM = 2
    End Sub

    Private Sub command4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles command4.Click

        ' Clearing the minimum to zero also makes the next point selection show both window
        ' readouts as zero.
        WindowOutTimer = 0
        WindowOutFlag = 1
    End Sub

    ''' <summary>
    ''' Saves a screenshot of the whole form, border included, as a bitmap. Focusing the chart and
    ''' running DoEvents first lets pending painting finish before the screen is copied.
    ''' </summary>
    Private Sub command2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles command2.Click
        MSChart1.Focus()
        Application.DoEvents()
        Dim s1 As System.Drawing.Graphics
        Dim m_memImage As Drawing.Bitmap
        Dim MyGraphics As Graphics = Me.CreateGraphics()
        Dim s = Size
        m_memImage = New Bitmap(s.Width, s.Height, MyGraphics)
        s1 = Graphics.FromImage(m_memImage)
        ' Copies the screen area at the form's outer position and size into the bitmap's top-left
        ' corner.
        s1.CopyFromScreen(Location.X, Location.Y, 0, 0, s)
        ' The file has a fixed name, so each save overwrites the previous one. The um_PROBE folder
        ' under locpath must already exist, because Bitmap.Save does not create it.
        m_memImage.Save(locpath & "\um_PROBE\PROBE_profile.bmp")
        ' The graphics objects are disposed before the bitmap they draw on.
        s1.Dispose()
        MyGraphics.Dispose()
        m_memImage.Dispose()

    End Sub

    ''' <summary>
    ''' Each button hands focus straight back to the chart when it receives it, so keyboard input
    ''' stays with MSChart1.
    ''' </summary>
    Private Sub command1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles command1.GotFocus
        MSChart1.Focus()
    End Sub

    Private Sub command2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles command2.GotFocus
        MSChart1.Focus()
    End Sub

    Private Sub command3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles command3.GotFocus
        MSChart1.Focus()
    End Sub

    Private Sub command5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles command5.GotFocus
        MSChart1.Focus()
    End Sub

    Private Sub command4_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles command4.GotFocus
        MSChart1.Focus()
    End Sub


    Private Sub MSChart1_ChartSelected(ByVal sender As Object, ByVal e As AxMSChart20Lib._DMSChartEvents_ChartSelectedEvent) Handles MSChart1.ChartSelected

    End Sub
End Class
