''' <summary>
''' Shows a window of eight double-clickable controls, each opening a matching TANK_n form and
''' closing this one, unless the global CUSTOM already holds that control's number. Every accepted
''' pick closes CUSTOM_TANKS first, brings its target to Normal state and then calls Me.Close, which
''' runs tanks_FormClosing. Loading sets tank_l to 1, and closing resets it to 0.
''' </summary>
Public Class tanks
    Public SR As System.IO.StreamReader
    Public SW As System.IO.StreamWriter

    Private Sub tanks_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Visible = False

        ' Undoes the tank_l = 1 set in tanks_Load.
        tank_l = 0

    End Sub

    Private Sub StandardControl1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles StandardControl1.DoubleClick

        ' The empty Then branch makes a double-click a no-op when CUSTOM is already 1, so the form
        ' stays open.
        If CUSTOM = 1 Then
        Else
            CUSTOM_TANKS.Close()
            TANK_1.Visible = True
            ' Restores TANK_1 if it was minimized, since setting Visible alone would leave it
            ' minimized.
            TANK_1.WindowState = FormWindowState.Normal
            ' Closing here raises tanks_FormClosing, which resets tank_l.
            Me.Close()
        End If
    End Sub

    Private Sub StandardControl2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles StandardControl2.DoubleClick

        ' Same pattern as control 1: nothing happens while CUSTOM equals 2.
        If CUSTOM = 2 Then
        Else
            CUSTOM_TANKS.Close()
            TANK_2.Visible = True
            TANK_2.WindowState = FormWindowState.Normal
            Me.Close()
        End If

    End Sub

    Private Sub StandardControl3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles StandardControl3.DoubleClick

        If CUSTOM = 3 Then
        Else

            CUSTOM_TANKS.Close()
            TANK_3.Visible = True
            TANK_3.WindowState = FormWindowState.Normal
            Me.Close()
        End If
    End Sub

    Private Sub StandardControl4_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles StandardControl4.DoubleClick
        If CUSTOM = 4 Then
        Else
            CUSTOM_TANKS.Close()
            TANK_4.Visible = True
            TANK_4.WindowState = FormWindowState.Normal
            Me.Close()
        End If
    End Sub

    Private Sub StandardControl5_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles StandardControl5.DoubleClick

        If CUSTOM = 5 Then
        Else
            CUSTOM_TANKS.Close()
            TANK_5.Visible = True
            TANK_5.WindowState = FormWindowState.Normal
            Me.Close()
        End If

    End Sub

    Private Sub StandardControl6_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles StandardControl6.DoubleClick

        If CUSTOM = 6 Then
        Else
            CUSTOM_TANKS.Close()
            TANK_6.Visible = True
            TANK_6.WindowState = FormWindowState.Normal
            Me.Close()
        End If

    End Sub

    Private Sub StandardControl7_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles StandardControl7.DoubleClick

        If CUSTOM = 7 Then
        Else
            CUSTOM_TANKS.Close()
            TANK_7.Visible = True
            TANK_7.WindowState = FormWindowState.Normal
            Me.Close()
        End If

    End Sub

    Private Sub tanks_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A 1920×1040 working area yields 1280 wide (1920*4/6) and 650 high (1040*5/8), and the
        ' Double result is converted to the Integer size.
        Me.Width = My.Computer.Screen.WorkingArea.Width * 4 / 6
        Me.Height = My.Computer.Screen.WorkingArea.Height * 5 / 8

        ' Both branches set tank_l to 1, and CUSTOM_TANKS is closed only when custom_tanks_l is
        ' nonzero.
        If custom_tanks_l = 0 Then
            tank_l = 1
        Else
            CUSTOM_TANKS.Close()
            tank_l = 1
        End If

    End Sub

    Private Sub StandardControl8_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles StandardControl8.DoubleClick

        ' Same pattern for TANK_8: a no-op while CUSTOM equals 8.
        If CUSTOM = 8 Then
        Else
            CUSTOM_TANKS.Close()
            TANK_8.Visible = True
            TANK_8.WindowState = FormWindowState.Normal
            Me.Close()
        End If

    End Sub
End Class
