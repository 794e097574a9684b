''' <summary>
''' Copies the filename text and grouping checkbox into fields only when OK is clicked, and callers
''' read them through the read-only properties; before any click they stay Nothing and False.
''' </summary>
Public Class convertToTxt
    Private outputFilename As String
    Private groupByType As Boolean

    ReadOnly Property getOutputFileName() As String
        Get
            Return outputFilename
        End Get
    End Property

    ReadOnly Property getGroupByType() As Boolean
        Get
            Return groupByType
        End Get
    End Property

    Private Sub txtOutputFilename_KeyDown(sender As Object, e As KeyEventArgs) Handles txtOutputFilename.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter only moves focus to OK without clicking it, so nothing is stored until OK is
            ' actually clicked.
            e.SuppressKeyPress = True
            btnOk.Focus()
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        outputFilename = txtOutputFilename.Text
        groupByType = chkGroup.Checked
    End Sub
End Class
