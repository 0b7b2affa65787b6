''' <summary>
''' Turns a serial into a lock key, and turns an unlock key back into a plain string, using
''' character-code arithmetic and the current day and month. MakeLockKey reverses the serial,
''' appends the date digits and shifts every character by its position. MakeUnLockKey removes the
''' shift, trims date-length runs from both ends and reverses what is left. Both read Now, so their
''' results depend on the day they run.
''' </summary>
Public Class cUnLockKey
    Public Shared Function MakeLockKey(ByVal strSerial As String) As String
        Dim n As Integer
        Dim K As Integer
        Dim strChar As String
        Dim strKey As String = ""
        Dim strKey2 As String = ""
        '　ロック番号の逆変換
        For n = 0 To Len(strSerial) - 1
            strKey2 = strKey2 & Mid(strSerial, Len(strSerial) - n, 1)
        Next
        ' Appended after the reversal, so the four date digits (day then month) sit at the end of
        ' strKey2.
        strKey2 = strKey2 & Format(Now, "dd") & Format(Now, "MM")
        For n = 0 To Len(strKey2) - 1
            strChar = Mid(strKey2, n + 1, 1)
            ' Each code rises by its 1-based position; results in the gaps 58–64 or 91–96 move up
            ' by 7 or 6, e.g. '9' (57) at position 2 gives 59, remapped to 66 'B'.
            K = Asc(strChar) + n + 1
            If K >= 58 And K < 65 Then
                K = 65 + K - 58
            ElseIf K >= 91 And K < 97 Then
                K = 97 + K - 91
            End If
            strKey = strKey & Chr(K)
        Next
        Return strKey
    End Function

    Public Shared Function MakeUnLockKey(ByVal strUnLockKey As String) As String
        Dim n As Integer
        Dim K As Integer
        Dim strChar As String
        Dim strKey As String = ""
        Dim strUnLockKey2 As String = ""

        '　アンロック暗号の逆変換
        For n = 0 To Len(strUnLockKey) - 1
            strChar = Mid(strUnLockKey, n + 1, 1)
            ' Subtracts the same position shift; results in 58–64 then drop by 7 and results in
            ' 91–96 drop by 5.
            K = Asc(strChar) - (n + 1)
            If K >= 58 And K < 65 Then
                K = K - 65 + 58
            ElseIf K >= 91 And K < 97 Then
                K = K - 97 + 92
            End If
            strUnLockKey2 = strUnLockKey2 & Chr(K)
        Next
        ' Drops as many leading characters as the day string has. Input shorter than four
        ' characters makes Mid here or Left below get a negative length, which raises an
        ' exception.
        strUnLockKey2 = Mid(strUnLockKey2, Len(Format(Now, "dd")) + 1, Len(strUnLockKey2) - Len(Format(Now, "dd")))
        strUnLockKey2 = Left(strUnLockKey2, Len(strUnLockKey2) - Len(Format(Now, "MM")))
        For n = 0 To Len(strUnLockKey2) - 1
            strKey = strKey & Mid(strUnLockKey2, Len(strUnLockKey2) - n, 1)
        Next

        Return strKey
    End Function
End Class
