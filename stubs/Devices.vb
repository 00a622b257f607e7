' Stand-in for the devices that the IP Configuration Tool finds and configures on UDP port 8001; no
' such device is here. It plays the units of units.txt (or of the file named on its command line) on
' 127.0.0.1:8001 and makes every answer from a unit's current settings.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Class Devices
    Implements IDisposable

    ' A unit a line: serial, DHCP (1 or 0), IP, mask, gateway, name, OS version, MAC, processor.
    Private ReadOnly units As New List(Of String())
    Private ReadOnly udp As New UdpClient(New IPEndPoint(IPAddress.Loopback, 8001))

    Public Sub New(ByVal file As String)
        For Each line As String In IO.File.ReadAllLines(file)
            If line <> "" Then units.Add(line.Split(" "c))
        Next
    End Sub

    Public Shared Sub Main(ByVal args() As String)
        Call New Devices(If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "units.txt"))).Serve()
    End Sub

    ' Answers until Dispose closes the socket.
    Public Sub Serve()
        Dim from As New IPEndPoint(IPAddress.Any, 0)
        Do
            Dim request As String
            Try
                request = Encoding.ASCII.GetString(udp.Receive(from))
            Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
                Exit Sub
            End Try
            Dim fields() As String = request.Split(" "c)
            For Each unit As String() In units
                Dim answer As String = Nothing
                If request = "0 1 A" Then
                    ' The fields that the search reads: 0, 1, 2, 3, 4, 5, 7, 11 and 15.
                    answer = String.Format("{0} {1} {2} {3} {4} {5} - {6} - - - {7} - - - {8}", unit)
                ElseIf fields.Length > 1 AndAlso fields(0) = unit(0) AndAlso fields(1) = "5" Then
                    answer = unit(0) & " 5 " & If(Configure(unit, fields), "1", "0")
                End If
                If answer IsNot Nothing Then
                    Dim tx() As Byte = Encoding.ASCII.GetBytes(answer & vbNullChar)
                    udp.Send(tx, tx.Length, from)
                End If
            Next
        Loop
    End Sub

    ' Takes "<serial> 5 <dhcp> <ip> <mask> <gateway>" when each address has four parts of 0 to 255.
    Private Shared Function Configure(ByVal unit() As String, ByVal fields() As String) As Boolean
        If fields.Length <> 6 Then Return False
        For Each address As String In {fields(3), fields(4), fields(5)}
            Dim parts() As String = address.Split("."c)
            Dim part As Byte
            If parts.Length <> 4 OrElse Not Array.TrueForAll(parts, Function(p) Byte.TryParse(p, part)) Then Return False
        Next
        Array.Copy(fields, 2, unit, 1, 4)
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        udp.Close()
    End Sub
End Class
