''' <summary>
''' Saves the form size to the FormSize setting as width "x" height, e.g. "800x600", or as "Max"
''' when the form is maximized.
''' </summary>
Public Class LocationSizeClass

    Public Shared Sub SaveSizeLocation(ByVal Form As Form, ByVal Maximized As Boolean)

        If Maximized = True Then
            My.Settings.FormSize = "Max"
            Exit Sub
        End If

        My.Settings.FormSize = Form.Width & "x" & Form.Height
    End Sub

End Class
