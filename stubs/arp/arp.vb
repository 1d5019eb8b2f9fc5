' Stand-in for arp.exe (Windows): "arp -a" in Windows' layout, from this machine's neighbour table
' (/proc/net/arp) plus the phone stand-ins' addresses: in each $PHONE_HOME/<serial>/phone.conf (see stubs/adb)
' every wifi=HOST:PORT host with that phone's mac=aa:bb:cc:dd:ee:ff line.
Imports System.IO

Module Arp
    Function Main(args As String()) As Integer
        If args.Length = 0 OrElse args(0).ToLower() <> "-a" Then
            Console.WriteLine("Displays and modifies the IP-to-Physical address translation tables used by")
            Console.WriteLine("address resolution protocol (ARP).")
            Return 1
        End If
        ' Interface name -> lines "ip mac" of its neighbours.
        Dim groups As New Dictionary(Of String, List(Of String()))
        If File.Exists("/proc/net/arp") Then
            For Each l As String In File.ReadAllLines("/proc/net/arp").Skip(1)
                Dim f As String() = l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                If f.Length >= 6 AndAlso f(3) <> "00:00:00:00:00:00" Then Add(groups, f(5), f(0), f(3))
            Next
        End If
        Dim home As String = Environment.GetEnvironmentVariable("PHONE_HOME")
        If Not String.IsNullOrEmpty(home) AndAlso Directory.Exists(home) Then
            For Each phone As String In Directory.GetDirectories(home).Where(Function(d) File.Exists(Path.Combine(d, "phone.conf")))
                Dim lines As String() = File.ReadAllLines(Path.Combine(phone, "phone.conf"))
                Dim mac As String = lines.Where(Function(l) l.StartsWith("mac=")).Select(Function(l) l.Substring(4).Trim()).FirstOrDefault()
                If mac Is Nothing Then Continue For
                For Each l As String In lines.Where(Function(x) x.StartsWith("wifi="))
                    For Each hostPort As String In l.Substring(5).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                        Add(groups, "lo", hostPort.Split(":"c)(0), mac)
                    Next
                Next
            Next
        End If
        If groups.Count = 0 Then
            Console.WriteLine("No ARP Entries Found.")
            Return 1
        End If
        Dim index As Integer = 1
        For Each g In groups
            Console.WriteLine()
            ' The number after 0x is a running count of the groups printed (1, 2, …), not the
            ' interface index that Windows arp shows there.
            Console.WriteLine("Interface: " & InterfaceAddress(g.Key) & " --- 0x" & Hex(index))
            Console.WriteLine("  Internet Address      Physical Address      Type")
            For Each e As String() In g.Value
                ' Every entry is typed dynamic here, whereas Windows arp also lists static
                ' entries, such as its broadcast and multicast addresses.
                Console.WriteLine("  " & e(0).PadRight(22) & e(1).Replace(":", "-").ToLower().PadRight(22) & "dynamic")
            Next
            index += 1
        Next
        Return 0
    End Function

    Sub Add(groups As Dictionary(Of String, List(Of String())), device As String, ip As String, mac As String)
        If Not groups.ContainsKey(device) Then groups(device) = New List(Of String())
        groups(device).Add({ip, mac})
    End Sub

    Function InterfaceAddress(device As String) As String
        Try
            For Each n In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                If n.Name = device Then
                    For Each a In n.GetIPProperties().UnicastAddresses
                        If a.Address.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then Return a.Address.ToString()
                    Next
                End If
            Next
        Catch
        End Try
        Return "127.0.0.1"
    End Function
End Module
