' Stand-in for the level probes on the RS-485 line, a device that is not to be had here. Each
' probe is a text file SENSOR_<id>.txt of NAME=VALUE lines in the folder it is given (its
' record: SenFrq=64, LEVEL=42.5, PROFILE=0,3,9,..., ERRORS=36, ...); a probe with no file does
' not answer. Each command sent to a probe is appended, with the probe's ID and the command's
' values, to COMMANDS.LOG in the same folder.
Imports System.IO

Namespace RS485

    Public Class ProbeLine
        Private ReadOnly folder As String

        Public Sub New(ByVal folder As String)
            Me.folder = folder
        End Sub

        ''' <summary>The record of probe id by name, or Nothing when the probe does not answer.</summary>
        Public Function Read(ByVal id As Integer) As Dictionary(Of String, String)
            Dim file As String = Path.Combine(folder, "SENSOR_" & id & ".txt")
            If Not IO.File.Exists(file) Then Return Nothing
            Dim record As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each line As String In IO.File.ReadAllLines(file)
                Dim i As Integer = line.IndexOf("="c)
                If i > 0 Then record(line.Substring(0, i).Trim()) = line.Substring(i + 1).Trim()
            Next
            Return record
        End Function

        ''' <summary>Sends a command with its values to probe id.</summary>
        Public Sub Send(ByVal id As Integer, ByVal command As String, ByVal ParamArray values() As Object)
            IO.File.AppendAllText(Path.Combine(folder, "COMMANDS.LOG"), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "  ID=" & id & "  " & (command & " " & String.Join(" ", values)).TrimEnd() & Environment.NewLine)
        End Sub
    End Class

End Namespace
