''' <summary>
''' The values that every window shares: the selected probe's record, the commands queued for it,
''' the open windows' flags and the program's folder.
''' </summary>
Public Module Module1
    ' The folder that holds um_PROBE: the program's own folder.
    Public locpath As String = IO.Path.GetDirectoryName(GetType(Module1).Assembly.Location)

    ' Units of the shown distances: 0 feet and inches, 1 metres.
    Public SIUNITS As Integer
    ' The tank window n that shows the custom tank TNAME1, 0 for none.
    Public CUSTOM As Integer
    Public TNAME1 As String = ""
    ' Open flags of the windows.
    Public TANK1_FL, TANK2_FL, TANK3_FL, TANK4_FL, TANK5_FL, TANK6_FL, TANK7_FL, TANK8_FL As Integer
    Public tank_l, custom_tanks_l As Integer
    Public form3fl, mini_flg, EchoProfile, FreezeProfile As Integer

    ' The selected probe's record, as the data link reads it.
    Public SelSID0, SensorID As Integer
    Public SenFrq, RFRQ, Radar, miniprobe, SoftRev, PROTflag, radarRflag, oilapplication As Integer
    Public REFtemp, MaxT As Single
    Public p_day, p_month, p_year, p_srnb As String
    Public BURSTsav, FILTERsav As Integer
    Public ETCdist, FTCdist, T_FEET, T_METER As Single
    ' Fit coefficients: dist = a*z + b above switchP, c*z + d below it, per sensor frequency.
    Public f25a, f25b, f25c, f25d, f45a, f45b, f45c, f45d, f52a, f52b, f52c, f52d As Single
    Public f64a, f64b, f64c, f64d, f69a, f69b, f69c, f69d, f80a, f80b, f80c, f80d As Single
    Public f140a, f140b, f140c, f140d As Single
    ' Radar fit: r above switchP, r1 between switchP0 and switchP, r0 below.
    Public ra, rb, r0a, r0b, r1a, r1b, switchP, switchP0 As Single

    ' The data link's states.
    Public StartDataLink, autoscanF, AllSensorsStatus, logprof, Soffset, SaveSoffset As Integer
    ' Commands queued for the selected probe, with their values in PICbuf.
    Public PICbuf(2) As Integer
    Public setpointFlag, SELEALR, WindowOutFlag, WindowOutFlagM, UploadFlag As Integer
    Public LossEchoFlag, SelectLossOfE, FACflag, AverageFlag, FTblankF, RDsenID, ResetProbe, DiamFlag As Integer
    Public FAClow, FAChigh As Integer
    Public WindowOutTimer, WindowOutTimerM, markerD As Single

    ' The echo profile's size.
    Public NBpoints, psize As Integer
    ' Scratch values of the distance conversions.
    Public savmetr, feet, INCH As Single
    Public ErrNum As Integer

    ''' <summary>Puts the distance x, in inches, into savmetr in metres.</summary>
    Public Sub FEETO(ByVal x As Single)
        savmetr = x * 0.0254
    End Sub

    ''' <summary>A file of the data folder: the tank files, the custom tank index and the logs.</summary>
    Public Function DataPath(ByVal file As String) As String
        Return locpath & "\um_PROBE\GatewayPC_NET\" & file
    End Function

    ''' <summary>Appends the date and time, the error number and the message to the error log.</summary>
    Public Sub ErrLog(ByVal number As Integer, ByVal message As String)
        IO.File.AppendAllText(DataPath("ERR_LOG.TXT"), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "  error " & number & "  " & message & Environment.NewLine)
    End Sub

    ''' <summary>
    ''' Returns 1 when name can be saved as a tank: it is not empty and makes a valid file name.
    ''' Otherwise it tells the user why and returns 0.
    ''' </summary>
    Public Function CheckTank_name(ByVal name As String) As Integer
        If name Is Nothing OrElse name.Trim() = "" Then
            MsgBox("Enter the tank name")
            Return 0
        End If
        ' The characters that no file name may hold, here or on Windows.
        If name.IndexOfAny(IO.Path.GetInvalidFileNameChars()) >= 0 OrElse name.IndexOfAny("\/:*?""<>|".ToCharArray()) >= 0 Then
            MsgBox("A tank name can not hold any of \ / : * ? "" < > |")
            Return 0
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Returns 1 when each field that a tank file holds as a number (ID, unit flag, sizes,
    ''' density) is a number. Otherwise it tells the user and returns 0.
    ''' </summary>
    Public Function CheckTank_numbers(ByVal ParamArray fields() As String) As Integer
        For Each f As String In fields
            If Not IsNumeric(f) Then
                MsgBox("The tank ID, units, sizes and density must be numbers")
                Return 0
            End If
        Next
        Return 1
    End Function
End Module
