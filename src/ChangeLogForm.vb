''' <summary>
''' Shows the change-log text and stores the displayed version in settings when the form closes. On
''' load, it takes a localized title from the chosen language XML file if that file exists. If Tag
''' is empty, it fills the log and version label; otherwise it copies the owner's title.
''' </summary>
Public Class ChangeLogForm
    Private Sub VersionLBL_Click(sender As System.Object, e As System.EventArgs) Handles VersionLBL.Click

    End Sub

    Private Sub ChangeLog_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            ' Saves whatever the label shows, which is the designer text if Tag was set; save
            ' errors are ignored.
            My.Settings.ChangeLog = VersionLBL.Text
            My.Settings.Save()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ChangeLog_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Me.MinimumSize = Me.Size

        ' Check Language XML
        Dim IOLangXML As New Xml.XmlDocument
        IOLangXML.XmlResolver = Nothing
        ' The first two characters of Windir form the drive, e.g. "C:\Windows" gives "C:".
        If My.Settings.Language <> vbNullString And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then

            Try
                IOLangXML.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
            Catch ex As Exception

            End Try

            Try
                Me.Text = IOLangXML.DocumentElement(Me.Name)("FormTitle").InnerText
            Catch ex As Exception

            End Try

        End If

        If Me.Tag = "" Then

            ChangeLogBox.Text = ApkOrganize.AppResources.ChangeLog

            VersionLBL.Text = Mid(Application.ProductVersion, 1, Application.ProductVersion.ToString.Length - 2)

        Else

            Try
                Me.Text = Me.Owner.Text
            Catch ex As Exception

            End Try

        End If

        ' Puts the caret at the start with nothing highlighted.
        ChangeLogBox.SelectionStart = 0
        ChangeLogBox.SelectionLength = 0
        ChangeLogBox.Select()

    End Sub

End Class
