Imports System.IO

''' <summary>
''' Finds the IP address that the local ARP cache pairs with a given MAC address by running "arp -a"
''' in a hidden cmd.exe and scanning its output line by line.
''' </summary>
Public Class MacAddressClass

    Public Shared Function MacConnect(ByVal macAddress As String)
        ' create cmd process.
        Dim p As New Process()
        p.StartInfo.CreateNoWindow = True
        p.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
        p.StartInfo.RedirectStandardInput = True
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.StandardOutputEncoding = System.Text.Encoding.UTF8
        p.StartInfo.UseShellExecute = False
        p.Start()
        Dim sOut As StreamReader = p.StandardOutput
        Dim sIN As StreamWriter = p.StandardInput

        ' arp separates MAC bytes with dashes, so colon-separated input is converted before
        ' matching.
        macAddress = macAddress.Replace(":", "-").ToLower()

        'build commands
        sIN.WriteLine("arp -a")
        ' Sending "exit" ends cmd, so the output stream reaches its end and both the loop and
        ' WaitForExit can finish.
        sIN.WriteLine("exit")

        Dim tempSrt As String = ""
        Dim ip As String = "0.0.0.0"

        Do Until sOut.EndOfStream
            tempSrt = sOut.ReadLine

            If tempSrt.Contains(macAddress) Then

                ip = tempSrt.Replace(" ", "")
                ip = Mid(ip, 1, InStr(ip, macAddress) - 1)
                Exit Do
            End If
        Loop
        p.WaitForExit()
        p.Close()
        Return ip
    End Function

End Class
