' Rewrites one line of source text held in the shared field temp, and each routine edits temp in
' place. The routines use module fields such as i2–i7 and i22 as scratch. qbplay turns variable
' references inside string literals into VARPTR$ concatenations. qbfield spaces out AS inside
' comma-separated items. checkthen comments out a trailing IF…THEN or the whole line.
Partial Module Module3



    Private Sub qbplay()
        Dim dollarPos As Integer
        i3 = 1
L4:
        i2 = InStr(i3, LCase(temp), "x")
        If i2 <= 0 Then GoTo L5

        '*************************
        i4 = 0
        For k As Integer = 1 To i2
            If Mid(temp, k, 1) = Chr(34) Then i4 = i4 + 1
        Next k
        ' Rewrite only an X that lies inside a literal, shown by an odd count of quotes up to it.
        ' Skip it if the text at i2+3 is already VARPTR, which is what a converted X looks like.
        If Not (i4 / 2 <> Int(i4 / 2) And
       Mid(LCase(temp), i2 + 3, 6) <> "varptr") Then GoTo L5

        dollarPos = InStr(i2, temp, "$")
        If dollarPos <= 0 Then GoTo L5
        ' For example, `PLAY "Xa$;"` becomes `PLAY ""+"X"+VARPTR$(a$)+";"`, which closes the
        ' literal before the X and reopens it after the $.
        i22 = Left(temp, i2 - 1) & Chr(34) & "+" & Chr(34) & "X" & Chr(34) & "+"
        i22 = i22 & "VARPTR$(" & Mid(temp, i2 + 1, dollarPos - i2) + ")+" + Chr(34)
        i22 = i22 & Right(temp, Len(temp) - dollarPos)
        temp = i22
        ' Resume the search past the inserted `"+V` so the same X is not found again.
        i3 = i2 + 4
        GoTo L4
L5:
        ' Runs only after at least one rewrite. It repeatedly drops `+";"` and `""+` until none
        ' remain, so the example ends as `PLAY "X"+VARPTR$(a$)`.
        If i3 > 1 Then
L6:
            i4 = 0
            For j As Integer = 1 To Len(temp)
                If Mid(temp, j, 4) = "+" & Chr(34) & ";" & Chr(34) Then
                    temp = Left(temp, j - 1) & Right(temp, Len(temp) - j - 3)
                    i4 = 1
                    Exit For
                End If
                If Mid(temp, j, 3) = Chr(34) & Chr(34) & "+" Then
                    temp = Left(temp, j - 1) & Right(temp, Len(temp) - j - 2)
                    i4 = 1
                    Exit For
                End If
            Next j
            If i4 = 1 Then GoTo L6
        End If


        i4 = 1
L1:
        ' Each = not followed by a quote has the text up to the next ; wrapped in VARPTR$(...).
        ' The wrap is skipped when that text has a "(" and no "$".
        i2 = InStr(i4, LCase(temp), "=")
        i4 = i2 + 1
        If i2 > 0 Then
            If Mid(temp, i2 + 1, 1) = Chr(34) Then
                i4 = i2 + 1
            Else
                i3 = 0
                For i As Integer = i2 To Len(temp)
                    If Mid(temp, i, 1) = ";" Then
                        i3 = i
                        Exit For
                    End If
                Next i
                If i3 > 0 Then
                    play1 = Mid(temp, i2 + 1, i3 - i2 - 1)
                    If InStr(1, play1, "$") > 0 Or
                      InStr(1, play1, "(") = 0 Then
                        play1 = temp
                        ' The character before = and the = itself stay inside a literal, so `PLAY
                        ' "T=n;"` yields `PLAY ""+"T="+ VARPTR$(n)+""`. That new = is followed by
                        ' a quote, so later passes skip it.
                        temp = Left(play1, i2 - 2) & Chr(34) & "+" & Chr(34) & Mid(play1, i2 - 1, 2) & Chr(34) & "+ VARPTR$("
                        temp = temp & Mid(play1, i2 + 1, i3 - i2 - 1) + ")+" + Chr(34)
                        temp = temp & Right(play1, Len(play1) - i3)
                    End If
                    i4 = i2 + 1
                End If

            End If
        End If
        If i2 > 0 Then GoTo L1

    End Sub

    Private Sub qbfield()
        ' Text up to the first comma is kept as is, and each later item keeps its leading spaces
        ' before being rejoined with commas. With no comma, temp is unchanged.
        i3 = InStr(1, LCase(temp), ",")
        If i3 > 0 Then
            temp1 = Left(temp, i3)
L1:
            i2 = InStr(i3 + 1, LCase(temp), ",")
            If i2 > 0 Then
                i22 = Mid(temp, i3 + 1, i2 - i3 - 1)
            Else
                i22 = Mid(temp, i3 + 1, Len(temp) + 1 - i3 - 1)
            End If
            i5 = 0
            i7 = 1
L6:
            ' Counts case-insensitive occurrences of "as" and remembers the last position in i6a.
            ' Spacing is fixed only when exactly one is found.
            i6 = InStr(i7, LCase(i22), "as")
            If i6 > 0 Then
                i5 = i5 + 1
                i7 = i6 + 1
                i6a = i6
                GoTo L6
            End If
            If i5 = 1 Then
                i7 = 0
                i6 = i6a
                ' Adds a missing space before and after AS, and i7 carries the shift from the
                ' first insert. For example, " 20AS n$" becomes " 20 AS n$".
                If Mid(i22, i6 - 1, 1) <> " " Then
                    i22 = Left(i22, i6 - 1) & " " & Right(i22, Len(i22) - i6 + 1)
                    i7 = 1
                End If
                If Mid(i22, i6 + 2 + i7, 1) <> " " Then
                    i22 = Left(i22, i6 + 1 + i7) & " " & Right(i22, Len(i22) - i6 - i7 - 1)
                    i7 = i7 + 1
                End If
            End If

            temp1 = temp1 & i22 & ","
            i3 = i2
            ' An i2 of 0 means the last item is done, so the negative i3 ends the loop and the
            ' trailing comma is then dropped.
            If i2 = 0 Then i3 = -10
            If i3 > 0 Then GoTo L1
            temp = Left(temp1, Len(temp1) - 1)
        End If
    End Sub

    Private Sub checkthen()
        ' For a line ending in THEN, scan right to left for the last IF that has a space or colon
        ' before it and a space or parenthesis after it.
        If LCase(Right(newf1, 4)) = "then" Then
            For k As Integer = Len(newf1) To 1 Step -1
                If LCase(Mid(" " & newf1 & " ", k, 4)) Like "[ :]if[ (]" Then
                    ' The padding shifts positions by one, so the first k-1 original characters
                    ' run up to the separator before IF. The inserted "' " then comments out
                    ' everything from IF through THEN.
                    newf1 = Left(newf1, k - 1) & "' " & Right(newf1, Len(newf1) - k + 1)
                    temp = l1a
                    l41 = " "
                    Exit For
                End If
            Next k
        Else
            ' Otherwise all of l1a becomes a comment. When sline is 0 and l20 is positive, a line
            ' break plus indentation as wide as lineN1 is appended.
            temp = "' " + l1a
            If sline = 0 And l20 > 0 Then temp = temp + vbCrLf + Space(Len(lineN1))
            l3a = ""
        End If

    End Sub


End Module
