''' <summary>
''' Controls come from the designer part; ER0 and ER1 start hidden.
''' </summary>
Public Class diagnostic_form

    ' Each ERn label's designer colour, shown while bit n of the error status is clear.
    Private ReadOnly clearColors As New Dictionary(Of Label, Color)

    ''' <summary>Marks each ERn label red while bit n of the probe's error status is set.</summary>
    Public Sub ShowErrors(ByVal status As Integer)
        Dim labels() As Label = {ER0, ER1, ER2, ER3, ER4, ER5, ER6, ER7}
        For n As Integer = 0 To 7
            If Not clearColors.ContainsKey(labels(n)) Then clearColors(labels(n)) = labels(n).BackColor
            labels(n).BackColor = If(((status >> n) And 1) = 1, Color.Red, clearColors(labels(n)))
        Next
    End Sub

End Class
