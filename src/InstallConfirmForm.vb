''' <summary>
''' Asks the user to confirm an install and reports the answer through InstallForm.InstallBTN.Tag:
''' Confirm on install, Nothing on cancel. Ticking CheckBox1 first also adds the package label to
''' the comma-separated WhiteList setting and saves it.
''' </summary>
Public Class InstallConfirmForm

    Private Sub InstallBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallBTN.Click
        If CheckBox1.Checked Then
            If Not IsNothing(My.Settings.WhiteList) Then
                ' No duplicate check, so a package can appear more than once.
                My.Settings.WhiteList &= "," & PackageLBL.Text.ToString
            Else
                My.Settings.WhiteList = PackageLBL.Text.ToString
            End If

            My.Settings.Save()
        End If

        InstallForm.InstallBTN.Tag = "Confirm"
        Close()
    End Sub

    Private Sub CancelBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBTN.Click
        InstallForm.InstallBTN.Tag = Nothing
        Close()
    End Sub

    Private Sub InstallConfirmForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MaximumSize = Size
        MinimumSize = Size

        If Not IsNothing(Owner) Then CenterToParent()

        Permissions.SelectionStart = 0
        Permissions.SelectionLength = 0
        Permissions.Select()
    End Sub
End Class
