Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports CybeTro.Stubs

Public Class FormTests

    ''' <summary>
    ''' The setting is changed on the shared default settings object before the test opens any
    ''' Form1, so every form in these tests scans and configures on loopback.
    ''' </summary>
    Public Sub New()
        ' No test may send to the broadcast address.
        Global.CybeTro.My.MySettings.Default("DeviceAddress") = "127.0.0.1"
    End Sub

    ' Opens Form1 as the program does and waits until its first scan ends.
    Private Shared Function Opened() As Form1
        Dim f As New Form1
        f.Show()
        Scanned(f)
        Return f
    End Function

    Private Shared Sub Scanned(ByVal f As Form1)
        ' The scan counts as ended when Form1 turns Timer1 off, and DoEvents lets its ticks and
        ' socket work run meanwhile. After ten seconds the wait gives up, and the test's own
        ' assertions then show what is missing.
        Dim deadline As Date = Now.AddSeconds(10)
        Do While f.Timer1.Enabled AndAlso Now < deadline
            Application.DoEvents()
        Loop
    End Sub

    ' The stand-in for the devices, playing the units of units.txt on 127.0.0.1:8001.
    Private Shared Function StandIn() As Devices
        Dim d As New Devices("units.txt")
        ' Serve blocks in Receive, so it runs on its own thread. As a background thread it cannot
        ' keep the test process alive, and it returns once Dispose closes the socket.
        Dim t As New Threading.Thread(AddressOf d.Serve) With {.IsBackground = True}
        t.Start()
        Return d
    End Function

    ' Runs act and returns the text of the message box that it shows, closing the box; Nothing if none.
    Private Shared Function BoxText(ByVal act As Action) As String
        Dim text As String = Nothing
        ' The timer ticks only while some message loop runs, here the modal loop of the box that
        ' act opens. That lets it close a box that would otherwise block act for ever.
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each box As Form In Application.OpenForms
                                       ' The text is read through the private field msgbox_text of
                                       ' a form whose type is named MessageBoxForm. The last box
                                       ' closed wins, and if act shows none, text stays Nothing.
                                       If box.GetType().Name = "MessageBoxForm" Then
                                           text = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                                           box.Close()
                                           Exit For
                                       End If
                                   Next
                               End Sub
            t.Start()
            act()
        End Using
        Return text
    End Function

    Private Shared Function Listed(ByVal f As Form1) As String()
        Return f.ListView1.Items.Cast(Of ListViewItem).Select(Function(it) String.Join(" ", it.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray()
    End Function

    Private Shared Function Boxes(ByVal f As Form1) As MaskedTextBox()
        Return {f.txtIP, f.txtMask, f.txtGateway}
    End Function

    <Fact>
    Public Sub StartShowsColumnsTitleAndNoDevices()
        Using f As Form1 = Opened()
            Assert.Equal({"Serial", "Name", "DHCP", "IP Adress", "IP Mask", "IP Gateway", "OS Ver"},
                         f.ListView1.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
            Assert.Equal("IP Configuration Tool, Ver.:1.0", f.Text)
            Assert.Equal("No devices found.", f.lblHint.Text)
            Assert.True(f.Button1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SearchListsTheUnitsSortedBySerial()
        Dim units() As String = {"1001 Lab-A False 192.168.100.21 255.255.255.0 192.168.100.1 1.07",
                                 "1002 Press-B True 192.168.100.22 255.255.255.0 192.168.100.1 1.12"}
        Using d As Devices = StandIn(), f As Form1 = Opened()
            Assert.Equal(units, Listed(f))
            ' Clearing the list first makes the next assertion prove that the Button1 rescan fills
            ' it again.
            f.ListView1.Items.Clear()
            f.Button1.PerformClick()
            Scanned(f)
            Assert.Equal(units, Listed(f))
            Assert.Equal("Select any device for configuration", f.lblHint.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAUnitFillsThePanel()
        Using d As Devices = StandIn(), f As Form1 = Opened()
            ' Setting Selected raises the list's selection events at once, so the panel is filled
            ' when the next line runs. Press-B has DHCP on, so its address boxes are disabled.
            f.ListView1.Items(1).Selected = True
            Assert.True(f.Panel1.Visible)
            Assert.Equal("IP Configuration for: Press-B", f.Label4.Text)
            Assert.Equal({"192.168.100.22", "255.255.255.0", "192.168.100.1"}, Boxes(f).Select(Function(b) b.Text))
            Assert.True(f.chkDHCP.Checked)
            Assert.DoesNotContain(Boxes(f), Function(b) b.Enabled)
            f.ListView1.Items(0).Selected = True
            Assert.Equal("IP Configuration for: Lab-A", f.Label4.Text)
            Assert.All(Boxes(f), Sub(b) Assert.True(b.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub UseDhcpDisablesAndEnablesTheAddressBoxes()
        Using d As Devices = StandIn(), f As Form1 = Opened()
            f.ListView1.Items(0).Selected = True
            f.chkDHCP.Checked = True
            Assert.DoesNotContain(Boxes(f), Function(b) b.Enabled)
            f.chkDHCP.Checked = False
            Assert.All(Boxes(f), Sub(b) Assert.True(b.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub OkSendsTheConfigurationAndTheRescanListsIt()
        Using d As Devices = StandIn(), f As Form1 = Opened()
            f.ListView1.Items(0).Selected = True
            ' 192.168.1.31 as it is typed into the mask.
            f.txtIP.Text = "192.168.  1. 31"
            Dim waited As Boolean
            ' By the time PerformClick returns, lblWait is hidden again, so the handler remembers
            ' whether it was ever shown.
            AddHandler f.lblWait.VisibleChanged, Sub() waited = waited OrElse f.lblWait.Visible
            ' Nothing means that no message box appeared, neither a format error nor Config Error.
            Assert.Null(BoxText(AddressOf f.Button2.PerformClick))
            Assert.True(waited)
            Assert.False(f.lblWait.Visible)
            Scanned(f)
            Assert.Equal("192.168.1.31", f.ListView1.Items(0).SubItems(3).Text)
        End Using
    End Sub

    <Fact>
    Public Sub AddressThatParseIPRefusesShowsItsErrorAndSendsNothing()
        Dim ok As Boolean = True
        ' When parseIP refuses an address, it hands back its input unchanged and clears ok by
        ' reference.
        Assert.Equal("Error 1 in Mask 255.255.0 , please check Format !",
                     BoxText(Sub() Assert.Equal("255.255.0", parseIP("255.255.0", "Mask", ok))))
        Assert.False(ok)
        Using d As Devices = StandIn(), f As Form1 = Opened()
            f.ListView1.Items(0).Selected = True
            f.txtIP.Text = "192.168.100"
            Assert.StartsWith("Error 2 in IP-Adress 192.168.100.", BoxText(AddressOf f.Button2.PerformClick))
            f.txtIP.Text = "192.168.100.31"
            f.txtGateway.Text = "192.168.100.300"
            Assert.Equal("Error 2 in Gateway 192.168.100.300 , please check Format !", BoxText(AddressOf f.Button2.PerformClick))
            ' A refused address leaves Ok usable for another try.
            Assert.True(f.Button2.Enabled)
            f.Button1.PerformClick()
            Scanned(f)
            ' The rescan still lists Lab-A's old address.
            Assert.Equal("192.168.100.21", f.ListView1.Items(0).SubItems(3).Text)
        End Using
    End Sub

    <Fact>
    Public Sub RefusedConfigurationShowsConfigError()
        ' Form1 sends only requests that the stand-in takes, so the test plays a unit that refuses.
        Using unit As New UdpClient(New IPEndPoint(IPAddress.Loopback, 8001)), f As Form1 = Opened()
            Dim refusal As Task = Task.Run(Sub()
                                               Dim from As IPEndPoint = Nothing
                                               ' Other requests, such as the search sent when the
                                               ' form opened, are read and dropped.
                                               Do Until Encoding.ASCII.GetString(unit.Receive(from)).StartsWith("1001 5 ")
                                               Loop
                                               ' The 9 bytes are the eight characters of the answer
                                               ' plus the closing NUL. The final 0 tells Form1 that
                                               ' the unit refused.
                                               unit.Send(Encoding.ASCII.GetBytes("1001 5 0" & vbNullChar), 9, from)
                                           End Sub)
            ' This socket answers no search, so the list stays empty and the panel is filled by
            ' hand.
            f.lblSernum.Text = "1001"
            f.txtIP.Text = "192.168.100.31"
            f.txtMask.Text = "255.255.255.0"
            f.txtGateway.Text = "192.168.100.1"
            f.Panel1.Visible = True
            Assert.Equal("Config Error", BoxText(AddressOf f.Button2.PerformClick))
            Assert.True(refusal.IsCompleted)
        End Using
    End Sub
End Class
