Imports System.Windows.Forms
''' <summary>
''' Controls rescale from the designed 567x464 client size via ReSize1.
''' </summary>
Public Class temp_form

    Private Sub temp_form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The data link adds a row of the probe's temperature each tick.
        MSChart3.RowCount = 0
    End Sub
End Class
