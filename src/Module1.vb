''' <summary>
''' Keeps a shared table of device records (indexes 0 to 99) with a count and a selected index. It
''' also has two string helpers: one checks a dotted four-part address and rebuilds it in normal
''' form, and one cuts a string at its first low character.
''' </summary>
Module Module1


    Public BeckCnt As Integer
    Public BeckSel As Integer

    Structure sBECK
        Public SerNum, Name, IP, Mask, Gateway As String
        Public DHCP As Boolean
        Public OSVersion, MACadress, ProzessorName As String
    End Structure

    Public BECK(99) As sBECK

    Public Function parseIP(ByVal txt As String, ByVal what As String, ByRef ok As Boolean) As String
        Dim a() As String = Split(txt, ".")
        parseIP = txt
        If a.Length <> 4 Then
            MsgBox("Error 1 in " & what & " " & txt & " , please check Format !", MsgBoxStyle.Critical, "")
            ok = False
            GoTo ende
        End If
        ' Each part must be a whole number from 0 to 255: an empty, negative or non-numeric part is refused.
        If Not Byte.TryParse(a(0), Nothing) Or Not Byte.TryParse(a(1), Nothing) Or Not Byte.TryParse(a(2), Nothing) Or Not Byte.TryParse(a(3), Nothing) Then
            MsgBox("Error 2 in " & what & " " & txt & " , please check Format !", MsgBoxStyle.Critical, "")
            ok = False
            GoTo ende
        End If
        Dim b(6) As String
        b(0) = Val(a(0)).ToString.Trim
        b(1) = "."
        b(2) = Val(a(1)).ToString.Trim
        b(3) = "."
        b(4) = Val(a(2)).ToString.Trim
        b(5) = "."
        b(6) = Val(a(3)).ToString.Trim
        parseIP = b(0) & b(1) & b(2) & b(3) & b(4) & b(5) & b(6)
        ok = True
ende:
    End Function

    Public Function myTrim(ByVal txt As String) As String
        Dim I As Integer
        myTrim = ""
        For I = 1 To Len(txt)
            ' Stops at the first character sorting below "0", such as a space, so "30 AB" gives
            ' "30".
            If Mid(txt, I, 1) < "0" Then Exit For '  30' von => 30-39 => 0-9 a32 => 33-35 ='# '
            myTrim = myTrim & Mid(txt, I, 1)
        Next
    End Function

End Module
