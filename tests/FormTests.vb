Public Class FormTests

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
        Dim deadline As Date = Now.AddSeconds(10)
        Do While f.Timer1.Enabled AndAlso Now < deadline
            Application.DoEvents()
        Loop
    End Sub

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
End Class
