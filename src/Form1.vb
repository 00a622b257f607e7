' Finds devices on the network over UDP and lets the user change one device's IP settings.
' SearchUnits sends a search request to the address in My.Settings.DeviceAddress on port 8001 and
' starts Timer1. Each tick reads one reply into the shared BECK array and the list, until a
' receive times out and the scan ends. Picking a list row copies that unit's stored settings into
' Panel1. Button2 sends the edited settings as one command line, waits for the unit's answer, then
' rescans. All traffic goes through the one UdpClient, and each receive blocks the UI thread for
' up to its ReceiveTimeout.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Class Form1

    Private ep As IPEndPoint
    ''' <summary>
    ''' Bound to a free local port that the system picks (port 0). The same socket sends each
    ''' request and receives the replies, so units answer to this port.
    ''' </summary>
    Private UDP_Tx As New UdpClient(0)

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A width of -2 sizes each column to its header text. Timer1_Tick resizes the columns to
        ' fit their content as units arrive.
        ListView1.Columns.Add("Serial", -2, HorizontalAlignment.Left)
        ListView1.Columns.Add("Name", -2, HorizontalAlignment.Left)
        ListView1.Columns.Add("DHCP", -2, HorizontalAlignment.Left)
        ListView1.Columns.Add("IP Adress", -2, HorizontalAlignment.Left)
        ListView1.Columns.Add("IP Mask", -2, HorizontalAlignment.Left)
        ListView1.Columns.Add("IP Gateway", -2, HorizontalAlignment.Left)
        ListView1.Columns.Add("OS Ver", -2, HorizontalAlignment.Left)
        ListView1.View = View.Details
        ListView1.LabelEdit = False
        ListView1.AllowColumnReorder = False
        ListView1.CheckBoxes = False
        ListView1.FullRowSelect = True
        ListView1.GridLines = True
        ' Ascending sorting orders rows by their item text, which is the serial number.
        ListView1.Sorting = Windows.Forms.SortOrder.Ascending

        UDP_Tx.Client.ReceiveTimeout = 100
        UDP_Tx.Client.Blocking = True
        lblHint.Text = ""

        Me.Text = "IP Configuration Tool, Ver.:1.0"
        Call SearchUnits()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call SearchUnits()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim it As ListViewItem
        Dim Rx() As Byte
        Dim s, ss() As String
        Dim i, n As Integer

        i = 0
        Try

            ' Blocks for up to ReceiveTimeout, which SearchUnits sets to 200 ms. Receive also
            ' replaces ep with the sender's endpoint.
            Rx = UDP_Tx.Receive(ep)

        Catch ex As Exception

            ' A timeout, or any other receive failure, ends the scan: the timer stops and the
            ' search button can be used again.
            Timer1.Enabled = False
            Button1.Enabled = True

            lblHint.Text = IIf(BeckCnt = 0, "No devices found.", "Select any device for configuration")
            Exit Sub
        End Try


        'put " " for Null 
        For n = 0 To Rx.Length - 1
            If Rx(n) = 0 Then Rx(n) = 32
        Next

        ' After the loop n equals Rx.Length, so the last byte is left out: a 10-byte reply decodes
        ' as 9 characters.
        s = System.Text.Encoding.ASCII.GetString(Rx, 0, n - 1)

        ' Splits the text on spaces. Trim removes the run of spaces after each field, so several
        ' spaces count as one separator: "A  B" yields ss = {"A", "B"}.
        Do Until s = ""
            ReDim Preserve ss(i)

            n = InStr(s, " ")
            If n = 0 Then n = Len(s) + 1
            ss(i) = Mid(s, 1, n - 1)
            s = Mid(s, n)
            s = Trim(s)
            i = i + 1
        Loop

        ' Replies with fewer than 16 fields are ignored and not counted.
        If ss.Length < 16 Then
            Exit Sub
        End If

        ' Entries are filled from index 1, so after a scan BECK(1) to BECK(BeckCnt) hold that
        ' scan's units.
        BeckCnt = BeckCnt + 1

        n = BeckCnt

        BECK(n).SerNum = ss(0)
        ' DHCP is on only when field 1 is exactly "1".
        BECK(n).DHCP = (ss(1) = "1")
        BECK(n).IP = ss(2)
        BECK(n).Mask = ss(3)
        BECK(n).Gateway = ss(4)
        BECK(n).Name = ss(5)
        ' Fields 6, 8 to 10 and 12 to 14 are not stored.
        BECK(n).OSVersion = ss(7)
        BECK(n).MACadress = ss(11)
        BECK(n).ProzessorName = ss(15)


        it = New ListViewItem(BECK(n).SerNum)
        it.SubItems.Add(BECK(n).Name)
        ' The Boolean is added as its text, True or False.
        it.SubItems.Add(BECK(n).DHCP)
        it.SubItems.Add(BECK(n).IP)
        it.SubItems.Add(BECK(n).Mask)
        it.SubItems.Add(BECK(n).Gateway)
        it.SubItems.Add(BECK(n).OSVersion)
        ListView1.Items.Add(it)

        ListView1.Columns(0).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        ListView1.Columns(1).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        ' Columns 2 and 6 are sized to their headers and the rest to their widest cell.
        ListView1.Columns(2).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
        ListView1.Columns(3).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        ListView1.Columns(4).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        ListView1.Columns(5).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        ListView1.Columns(6).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)

        lblHint.Text = ""

    End Sub


    Private Sub ListView1_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListView1.ItemSelectionChanged

        Dim s As String
        Dim n As Integer

        s = e.Item.Text

        ' Looks up the unit by the row's serial number. The first matching entry fills the panel.
        For n = 0 To BeckCnt

            If BECK(n).SerNum = s Then

                Label4.Text = "IP Configuration for: " & BECK(n).Name

                txtIP.Text = BECK(n).IP
                txtMask.Text = BECK(n).Mask
                txtGateway.Text = BECK(n).Gateway

                chkDHCP.Checked = BECK(n).DHCP
                ' The address boxes can be edited only while DHCP is off. chkDHCP_CheckedChanged
                ' keeps this in step when the box is toggled.
                txtIP.Enabled = Not BECK(n).DHCP
                txtGateway.Enabled = Not BECK(n).DHCP
                txtMask.Enabled = Not BECK(n).DHCP

                lblSernum.Text = BECK(n).SerNum

                Panel1.Visible = True

                Exit Sub
            End If

        Next

        ' When no entry matches, the panel is hidden, so nothing can be sent for that row.
        Panel1.Visible = False

    End Sub


    Private Sub chkDHCP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDHCP.CheckedChanged
        txtIP.Enabled = Not chkDHCP.Checked
        txtGateway.Enabled = Not chkDHCP.Checked
        txtMask.Enabled = Not chkDHCP.Checked
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim s, ss, sResult As String
        Dim TxBuffer(), Rx() As Byte
        Dim ok As Boolean

        ' The unit's answer is awaited for up to 4 seconds. SearchUnits sets the timeout back to
        ' 200 ms afterwards.
        UDP_Tx.Client.ReceiveTimeout = 4000
        Button2.Enabled = False

        s = lblSernum.Text & " "
        s = s & "5 "
        s = s & IIf(chkDHCP.Checked, "1", "0") & " "

        ' When ok comes back False the button is re-enabled and nothing is sent. The address is sent as
        ' parseIP gives it: the masked box would fit it back into its three-digit parts.
        ss = parseIP(txtIP.Text, "IP-Adress", ok)
        txtIP.Text = ss
        If ok = False Then
            Button2.Enabled = True
            Exit Sub
        End If

        s = s & ss & " "

        ss = parseIP(txtMask.Text, "Mask", ok)
        txtMask.Text = ss
        If ok = False Then
            Button2.Enabled = True
            Exit Sub
        End If

        s = s & ss & " "

        ss = parseIP(txtGateway.Text, "Gateway", ok)
        txtGateway.Text = ss
        If ok = False Then
            Button2.Enabled = True
            Exit Sub
        End If

        s = s & ss

        TxBuffer = System.Text.Encoding.ASCII.GetBytes(s)

        ' Stops a scan still running and drops the search replies it has not read, so that only the
        ' unit's answer is read below; the rescan at the end lists the units again.
        Timer1.Enabled = False
        Do While UDP_Tx.Available > 0
            UDP_Tx.Receive(ep)
        Loop

        ' Rebuilt because the receives above replace ep with the last sender's endpoint.
        ep = New IPEndPoint(IPAddress.Parse(My.Settings.DeviceAddress), 8001)

        UDP_Tx.Send(TxBuffer, TxBuffer.Length, ep)

        lblWait.Visible = True
        lblWait.Refresh()

        Try

            Rx = UDP_Tx.Receive(ep)

            ' As in Timer1_Tick, the last byte of the reply is dropped.
            ss = System.Text.Encoding.ASCII.GetString(Rx, 0, Rx.Length - 1)

        Catch ex As Exception

            ' On a timeout or other failure, the exception text stands in as the reply. It doesn't
            ' end in " 1" or " 0", so it is shown to the user.
            ss = ex.Message

        End Try

        lblWait.Visible = False

        ' Takes the last two characters. For an answer ending in "... 1", sResult is " 1", which
        ' counts as success and shows no message.
        sResult = Mid(ss, ss.Length - 1, 2)

        If sResult = " 1" Then

        ElseIf sResult = " 0" Then

            MsgBox("Config Error", MsgBoxStyle.Critical, "")

        Else

            MsgBox(ss)

        End If

        Button2.Enabled = True

        ' The rescan refreshes the list with the units' new settings and restores the 200 ms
        ' timeout.
        Call SearchUnits()

    End Sub

    ''' <summary>
    ''' Starts a scan: clears the earlier results and count, sends the search request "0 1 A", and
    ''' leaves the replies to Timer1_Tick.
    ''' </summary>
    Sub SearchUnits()
        Dim Tx() As Byte

        Tx = System.Text.Encoding.ASCII.GetBytes("0 1 A")

        Button1.Enabled = False
        Panel1.Visible = False

        BeckCnt = 0

        UDP_Tx.Client.ReceiveTimeout = 200

        ListView1.Items.Clear()

        ep = New IPEndPoint(IPAddress.Parse(My.Settings.DeviceAddress), 8001)

        UDP_Tx.Send(Tx, Tx.Length, ep)

        ' Each tick reads at most one reply, so replies are taken one about every 10 ms, plus the
        ' time Receive waits.
        Timer1.Interval = 10

        Timer1.Enabled = True

    End Sub

End Class
