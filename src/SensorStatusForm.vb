''' <summary>
''' Shows a grid of 54 sensor ID and state labels; Button14 sets AllSensorsStatus to 1 with Soffset
''' 0, and hiding the form resets it to 0 and restores Soffset from SaveSoffset.
''' </summary>
Public Class SensorStatusForm
    ''' <summary>
    ''' Both arrays span indexes 0 to 53 and are filled once, in the Load handler.
    ''' </summary>
    Public SENS_ID(53), SENS_ST(53) As Label
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        AllSensorsStatus = 1
        Soffset = 0
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Visible = False
        AllSensorsStatus = 0
        Soffset = SaveSoffset

    End Sub

    Private Sub SensorStatusForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For i As Integer = 0 To 53
            ' Find also searches nested containers; indexing (0) throws if no label of that name
            ' exists.
            SENS_ID(i) = CType(Controls.Find("SID_" & i, True)(0), Label)
            SENS_ST(i) = CType(Controls.Find("ST_" & i, True)(0), Label)
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Visible = False
        AllSensorsStatus = 0
        ' Undoes the zero that Button14 set.
        Soffset = SaveSoffset
    End Sub
End Class
