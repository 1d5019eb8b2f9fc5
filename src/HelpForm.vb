''' <summary>
''' Shows help text in a fixed-size dialog centered on any owner, titled from an optional language
''' XML file; load or lookup failures keep the existing title.
''' </summary>
Public Class HelpForm

    Private Sub HelpForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub HelpForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not IsNothing(Owner) Then CenterToParent()

        Dim My_XML As New Xml.XmlDocument

        ' For a Windir of C:\Windows the path starts C:\ProgramData.
        If My.Settings.Language <> Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
            Try
                My_XML.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
            Catch ex As Exception

            End Try

            Try
                ' Looks up the element named after this form, then its FormTitle child.
                Text = My_XML.DocumentElement(Name).Item("FormTitle").InnerText
            Catch ex As Exception

            End Try
        End If

        Width = HelpTXT.Width + 30
        Height = HelpTXT.Height + 60
        ' Equal limits stop the user from resizing.
        MaximumSize = Size
        MinimumSize = Size
    End Sub
End Class
