''' <summary>
''' Starts the program once and checks that start-up unpacked adb.exe, AdbWinUsbApi.dll and
''' English.xml under ProgramData. It also checks that ADBpath mixes separators and that MainForm is
''' shown.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartUnpacksToolsAndLanguagesAndShowsMainForm()
        OnUi(Sub()
                 StartProgram()
                 Assert.True(File.Exists(ProgramData & "/ADB/adb.exe"))
                 Assert.True(File.Exists(ProgramData & "/ADB/AdbWinUsbApi.dll"))
                 Assert.True(File.Exists(ProgramData & "/Languages/English.xml"))
                 Assert.Equal("/C\ProgramData\ZENMEVEL\apkOrganize\ADB\", Settings.ADBpath)
                 Assert.True(AppForms.MainForm.Visible)
             End Sub)
    End Sub
End Class
