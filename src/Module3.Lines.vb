' Text helpers for rewriting BASIC program lines: a search that respects quotes, REM and DATA,
' statement classification against the execom1 prefix list, negation of IF conditions, indentation
' tracking, joining a line break before a REM, and redirecting numeric jump targets to line
' numbers held in pl99. Gs and Ss are public and use only their parameters. The private routines
' read and write module-level fields instead. Callers load the current text into l11, l1a, f1, f2
' or newf1 first, then read results back from fields such as temp, newf1, fo1, indl1, com1, mdim1
' or Cgo.
Partial Module Module3
    ''' <summary>
    ''' Returns the text before the first comma, or the whole string when it has none; "A,B" gives
    ''' "A" and "," gives an empty string.
    ''' </summary>
    Public Function Gs(ByVal t11 As String, ByVal t1 As Integer) As String
        Dim i1 As Integer
        i1 = InStr(1, t11, ",")
        If i1 > 0 Then
            Gs = Microsoft.VisualBasic.Left(t11, i1 - 1)
        Else
            Gs = t11
        End If
    End Function
    ''' <summary>
    ''' Returns the position of the first s2 at or after s1 that is outside double quotes and
    ''' outside a DATA statement, or 0 when there is none or a REM or apostrophe comment comes
    ''' first. For PRINT "A:B": X searching ":" from 1, the hit at 9 follows one quote (odd), so the
    ''' search resumes at 10; the hit at 12 follows two quotes and is returned.
    ''' </summary>
    Public Function Ss(ByVal s1 As Integer, ByVal s11 As String, ByVal s2 As String) As Integer
        Dim aa As Integer, ab As String, lcnc As Integer, lc As Integer
        Dim qc As Integer, lc1 As Integer
        Dim p As Integer, comf As Integer
        lc1 = s1
        comf = 0
        'Cycle through string looking for s2
        Do
            ' Each candidate is checked by rescanning from s1 up to and including the candidate,
            ' so the quote count is rebuilt from scratch each time.
            lc = InStr(lc1, s11, s2)
            If lc = 0 Then Exit Do
            qc = 0
            lcnc = 0
            p = s1
            Do While p <= lc
                If Mid(s11, p, 1) = Chr(34) Then qc = qc + 1
                ' An even quote count means position p lies outside a string literal, the only
                ' place keywords and comment markers are recognised.
                If qc / 2 = Int(qc / 2) Then    'If search string is outside of quotes
                    If Mid(LCase(s11), p, 3) = "rem" Then   'Is it outside of REM statement (bwb)
                        aa = 0
                        If p > 1 Then   '(bwb)
                            ab = Mid(s11, p - 1, 1)
                            If ab <> ":" And ab <> " " Then aa = 1  '(bwb)  'Is the REM preceded by a space or colon?
                        End If
                        If p + 3 <= lc Then     '(bwb)
                            ab = Mid(s11, p + 3, 1)     '(bwb)
                            If ab >= "a" And ab <= "z" Or ab >= "A" And ab <= "Z" Then aa = 1  '(bwb)    'Is letter after the REM?
                        End If
                        ' A REM counts when it is at position 1, or when it follows a space or
                        ' colon with no letter right after it inside the scanned span; finding one
                        ' ends the whole search with 0.
                        If p = 1 Or aa = 0 Then     '(bwb)
                            lcnc = 1
                            Exit Do
                        End If '(bwb)
                    End If
                    If Mid(LCase(s11), p, 4) = "data" Then  'Is it outside of DATA statement? (bwb)
                        aa = 0  '(bwb)
                        If p > 1 Then   '(bwb)
                            ab = Mid(s11, p - 1, 1) '(bwb)
                            If ab <> ":" And ab <> " " Then aa = 1  '(bwb)  'Is the DATA preceded by a space or colon?
                        End If
                        If p + 4 <= lc Then     '(bwb)
                            ab = Mid(s11, p + 4, 1)
                            If ab >= "a" And ab <= "z" Or ab >= "A" And ab <= "Z" Then aa = 1  '(bwb) 'Is letter after data?
                        End If
                        ' comf marks an open DATA statement; a later colon or apostrophe clears
                        ' it, and a candidate found while it is set is rejected.
                        If p = 1 Or aa = 0 Then comf = 1    '(bwb)
                    End If
                    ab = Mid(s11, p, 1)
                    If ab = ":" Or ab = "'" Then comf = 0 'Is it outside of a comment
                    If ab = "'" Then    '(bwb)
                        lcnc = 1
                        Exit Do
                    End If  '(bwb)
                End If
                p = p + 1
            Loop
            ' A comment started before the candidate, so the rest of the line is ignored and 0 is
            ' returned.
            If lcnc = 1 Then
                lc = 0  '(bwb)
                Exit Do
            End If      '(bwb)
            If qc / 2 = Int(qc / 2) And comf = 0 Then Exit Do
            ' The hit was inside quotes or DATA; search again one position past it.
            lc1 = lc + 1
        Loop
        Ss = lc

    End Function
    ''' <summary>
    ''' Returns 1 when l11 starts, ignoring case, with one of execom1(0) to execom1(6), or with dim
    ''' while exed is 0. Otherwise it returns 0 and sets mdim1 to 1, leaving mdim1 alone on a match;
    ''' only l11 is lowercased, so an entry with capitals never matches.
    ''' </summary>
    Private Function execom9() As Integer
        Dim pr1, x As Integer
        pr1 = 0
        For x = 0 To 6
            If Microsoft.VisualBasic.Left(LCase(l11), Microsoft.VisualBasic.Len(execom1(x))) = execom1(x) Then pr1 = 1 : Exit For
        Next
        If exed = 0 And Microsoft.VisualBasic.Left(LCase(l11), 3) = "dim" Then pr1 = 1
        If pr1 = 0 Then mdim1 = 1
        execom9 = pr1
    End Function
    ''' <summary>
    ''' A COMMON statement in l1a sets com2 and stops; otherwise com1 is set when l1a matches none
    ''' of the seven execom1 prefixes, and fo is left as 1 on a match or 0 otherwise. Unlike execom9
    ''' there is no DIM case.
    ''' </summary>
    Private Sub execom8()
        Dim b As Integer
        If LCase(Microsoft.VisualBasic.Left(l1a, 6)) = "common" Then com2 = 1 : Exit Sub
        fo = 0
        For b = 0 To 6
            If LCase(Microsoft.VisualBasic.Left(l1a, Len(execom1(b)))) = execom1(b) Then fo = 1 : Exit For
        Next b
        If fo = 0 Then com1 = 1

    End Sub

    ''' <summary>
    ''' Negates the condition in f2 in place, keeping the original in f3a: each comparison becomes
    ''' its complement and AND/OR swap, following De Morgan's laws, so IF X&lt;5 AND Y=2 THEN
    ''' becomes IF X&gt;=5 OR Y&lt;&gt;2 THEN. fo1 is set by any rewrite inside parentheses, or when
    ''' there is more than one connective, or exactly one with a comparison count other than two; it
    ''' is never cleared here.
    ''' </summary>
    Private Sub changeo()
        f3a = f2
        i6 = 0  'Count number of "and" or "or" (bwb)
        Do
            ' Collapses space runs one space per pass so the patterns below see single spaces; it
            ' stops at the first double space inside quotes, leaving later runs alone.
            i6 = InStr(1, f2, "  ")       'Is text stored in if statement with more than
            If i6 > 0 Then              'one space between items?
                i6a = 0
                For i5 = 1 To i6
                    If Microsoft.VisualBasic.Mid(f2, i5, 1) = Chr(34) Then i6a = i6a + 1
                Next
                If i6a / 2 = Int(i6a / 2) Then
                    f2 = Microsoft.VisualBasic.Left(f2, i6) & Microsoft.VisualBasic.Right(f2, Microsoft.VisualBasic.Len(f2) - (i6 + 1))   'Make it 1 space
                Else
                    Exit Do
                End If
            Else
                Exit Do
            End If
        Loop
        i5 = 0
        i6 = 0
        i7 = 0
        ' i5 is parenthesis depth, i6 counts AND/OR, i7 counts comparison operators.
        i4 = 1
        Do While i4 <= Len(f2)
            If Microsoft.VisualBasic.Mid(f2, i4, 1) = "(" Then i5 = i5 + 1      'Count parenthesis
            If Microsoft.VisualBasic.Mid(f2, i4, 1) = ")" Then i5 = i5 - 1
            ' Two-character operators get their complement plus a padding space, keeping f2's
            ' length. These forms must be tested before the single <, > and = cases, or <= would
            ' turn into >==.
            If Microsoft.VisualBasic.Mid(f2, i4, 2) = "<>" Then      'Reverse operators
                Mid(f2, i4, 2) = "= "
                i7 = i7 + 1
                If i5 > 0 Then fo1 = 1
                GoTo qw
            End If
            If Microsoft.VisualBasic.Mid(f2, i4, 2) = "<=" Then
                Mid(f2, i4, 2) = "> "
                i7 = i7 + 1
                If i5 > 0 Then fo1 = 1
                GoTo qw
            End If
            If Microsoft.VisualBasic.Mid(f2, i4, 2) = ">=" Then
                Mid(f2, i4, 2) = "< "
                i7 = i7 + 1
                If i5 > 0 Then fo1 = 1
                GoTo qw
            End If
            If Microsoft.VisualBasic.Mid(f2, i4, 2) = "=>" Then
                Mid(f2, i4, 2) = "< "
                i7 = i7 + 1
                If i5 > 0 Then fo1 = 1
                GoTo qw
            End If
            'This Section added to catch spaces put between comparison operators
            If Microsoft.VisualBasic.Mid(f2, i4, 3) = "< >" Then
                ' Spaced forms shrink to one character, shortening f2 by two; A < > B becomes A =
                ' B.
                f2 = Microsoft.VisualBasic.Left(f2, i4 - 1) & "=" & Microsoft.VisualBasic.Right(f2, Microsoft.VisualBasic.Len(f2) - (i4 + 2))
                i7 = i7 + 1
                If i5 > 0 Then fo1 = 1
                GoTo qw
            End If
            If Microsoft.VisualBasic.Mid(f2, i4, 3) = "< =" Then
                f2 = Microsoft.VisualBasic.Left(f2, i4 - 1) & ">" & Microsoft.VisualBasic.Right(f2, Microsoft.VisualBasic.Len(f2) - (i4 + 2))
                i7 = i7 + 1
                If i5 > 0 Then fo1 = 1
                GoTo qw
            End If
            If Microsoft.VisualBasic.Mid(f2, i4, 3) = "> =" Then
                f2 = Microsoft.VisualBasic.Left(f2, i4 - 1) & "<" & Microsoft.VisualBasic.Right(f2, Microsoft.VisualBasic.Len(f2) - (i4 + 2))
                i7 = i7 + 1
                If i5 > 0 Then fo1 = 1
                GoTo qw
            End If
            If Microsoft.VisualBasic.Mid(f2, i4, 1) = "<" Then
                ' A lone < grows to >=, and i4 is bumped past the inserted = so the next step does
                ' not negate it again into <>.
                f2 = Microsoft.VisualBasic.Left(f2, i4 - 1) & ">=" & Microsoft.VisualBasic.Right(f2, Microsoft.VisualBasic.Len(f2) - i4)
                i4 = i4 + 1
                i7 = i7 + 1
                If i5 > 0 Then fo1 = 1
                GoTo qw
            End If
            If Microsoft.VisualBasic.Mid(f2, i4, 1) = ">" Then
                f2 = Microsoft.VisualBasic.Left(f2, i4 - 1) & "<=" & Microsoft.VisualBasic.Right(f2, Microsoft.VisualBasic.Len(f2) - i4)
                i4 = i4 + 1
                i7 = i7 + 1
                If i5 > 0 Then fo1 = 1
                GoTo qw
            End If
            If Microsoft.VisualBasic.Mid(f2, i4, 1) = "=" Then
                f2 = Microsoft.VisualBasic.Left(f2, i4 - 1) & "<>" & Microsoft.VisualBasic.Right(f2, Microsoft.VisualBasic.Len(f2) - i4)
                i4 = i4 + 1
                i7 = i7 + 1
                If i5 > 0 Then fo1 = 1
                GoTo qw
            End If
            'Take care of "if eof(1) = 0 then" and other functions that contain a = sign.
            If LCase(Microsoft.VisualBasic.Mid(f2, i4, 6)) = "if eof" Then
                ' Inserts NOT after IF ahead of an EOF call, so IF EOF(1) becomes IF NOT EOF(1);
                ' i4 moves past the inserted text.
                f2 = Microsoft.VisualBasic.Left(f2, i4 + 2) & "NOT " & Microsoft.VisualBasic.Right(f2, Microsoft.VisualBasic.Len(f2) - (i4 + 2))
                i4 = i4 + 4
                If i5 > 0 Then fo1 = 1
                GoTo qw
            End If
            'Note: There is no need to change the not in the "if eof(...)" to "<" when "if not eof(...)" is used.
            If LCase(Microsoft.VisualBasic.Mid(f2, i4, 3)) = " or" Then
                ' " or" becomes " AND", lengthening f2 by one, so i4 skips the extra letter.
                f2 = Microsoft.VisualBasic.Left(f2, i4) & "AND" & Microsoft.VisualBasic.Right(f2, Microsoft.VisualBasic.Len(f2) - (i4 + 2))
                i4 = i4 + 1
                i6 = i6 + 1
                If i5 > 0 Then fo1 = 1
                GoTo qw
            End If
            If LCase(Microsoft.VisualBasic.Mid(f2, i4, 4)) = " and" Then
                ' " and" becomes " OR", shortening f2 by one, so no extra skip is needed.
                f2 = Microsoft.VisualBasic.Left(f2, i4) & "OR" & Microsoft.VisualBasic.Right(f2, Microsoft.VisualBasic.Len(f2) - (i4 + 3))
                i6 = i6 + 1
                If i5 > 0 Then fo1 = 1
            End If
qw:
            i4 = i4 + 1
        Loop
        'Set flag to put parentheses around "if..then" statements.
        If (i6 = 1 And Not i7 = 2) Or i6 > 1 Then fo1 = 1
    End Sub

    ''' <summary>
    ''' When f1 starts with a digit, its leading line number pl9 is compared with c2; if equal while
    ''' c1 is 1, the pair c5, c3 goes into Cgo row c4 and c4 advances. Any other number, or an
    ''' unnumbered line containing goto, next or wend anywhere, clears c1. f1 must not be empty,
    ''' since Asc needs a character.
    ''' </summary>
    Private Sub ifthen()
        i1 = Asc(Left(f1, 1))
        If i1 >= 48 And i1 <= 57 Then
            l1 = InStr(1, f1, " ")
            If l1 > 0 Then
                pl9 = Microsoft.VisualBasic.Val(Microsoft.VisualBasic.Left(f1, l1 - 1))
            Else
                pl9 = Microsoft.VisualBasic.Val(f1)
            End If
            If pl9 <> c2 Then c1 = 0
            If pl9 = c2 And c1 = 1 Then
                Cgo(c4, 0) = c5
                Cgo(c4, 1) = c3
                c4 = c4 + 1
                c1 = 0
            End If
            GoTo q4
        End If
        If InStr(1, LCase(f1), "goto") > 0 Then c1 = 0
        If InStr(1, LCase(f1), "next") > 0 Then c1 = 0
        If InStr(1, LCase(f1), "wend") > 0 Then c1 = 0
q4:
    End Sub
    ''' <summary>
    ''' Advances c5 at least once and continues while Cgo(c5, 0) is -1 or less, so c5 stops on the
    ''' next row whose first column is above -1.
    ''' </summary>
    Private Sub Checkc5()
q18:
        c5 = c5 + 1
        If Cgo(c5, 0) <= -1 Then GoTo q18
    End Sub
    ''' <summary>
    ''' Lowers indl1 by indl for a line in l11 starting with WEND, LOOP or NEXT, ignoring case,
    ''' either as the bare word or followed by a space (NEXT also by an apostrophe).
    ''' </summary>
    Private Sub checkind1()
        Dim q1 As Integer
        If LCase(Microsoft.VisualBasic.Left(l11, 5)) = "wend " Or LCase(Microsoft.VisualBasic.RTrim(l11)) = "wend" Then indl1 = indl1 - indl
        If LCase(Microsoft.VisualBasic.Left(l11, 5)) = "loop " Or LCase(Microsoft.VisualBasic.RTrim(l11)) = "loop" Then indl1 = indl1 - indl
        If LCase(Microsoft.VisualBasic.Left(l11, 5)) = "next " Or LCase(Microsoft.VisualBasic.RTrim(l11)) = "next" Or LCase(Microsoft.VisualBasic.Left(l11, 5)) = "next'" Then
            indl1 = indl1 - indl
            i1a = l11       '    Check for nested nexts.
            q1 = InStr(1, i1a, "'")
            If q1 > 0 Then i1a = Microsoft.VisualBasic.Left(i1a, q1 - 1)
            q1 = InStr(1, LCase(i1a), "rem")
            If q1 > 0 Then i1a = Microsoft.VisualBasic.Left(i1a, q1 - 1)
            q1 = 1
            Do
                i1 = InStr(q1, i1a, ",")
                If i1 > 0 Then indl1 = indl1 - indl
                q1 = i1 + 1
            Loop While i1 <> 0
        End If
    End Sub

    ''' <summary>
    ''' Raises indl1 by indl for FOR or WHILE followed by a space, or a line that is exactly DO
    ''' after trailing spaces are trimmed; DO WHILE X is not counted.
    ''' </summary>
    Private Sub checkind()
        If LCase(Microsoft.VisualBasic.Left(l11, 4)) = "for " Then indl1 = indl1 + indl      'Create indents.
        If LCase(Microsoft.VisualBasic.Left(l11, 6)) = "while " Then indl1 = indl1 + indl
        If LCase(Microsoft.VisualBasic.RTrim(l11)) = "do" Then indl1 = indl1 + indl
    End Sub

    ''' <summary>
    ''' Removes the last CR LF before the first occurrence of r in newf1, joining the lines with one
    ''' space after trimming the second's leading blanks; a joined REM gets a colon first, so "10
    ''' PRINT A" CRLF "  REM x" becomes "10 PRINT A: REM x". If r is absent, i3 is 0 and nothing
    ''' changes.
    ''' </summary>
    Private Sub norem()
        i3 = InStr(1, newf1, r)
        i4 = 0
        For i2 = i3 To 1 Step -1
            If Microsoft.VisualBasic.Mid(newf1, i2, 1) = vbCr And Microsoft.VisualBasic.Mid(newf1, i2 + 1, 1) = vbLf Then
                i4 = i2
                Exit For
            End If
        Next i2
        If i4 > 0 Then
            r11 = Microsoft.VisualBasic.Left(newf1, i4 - 1)
            If Microsoft.VisualBasic.Left(LCase(Microsoft.VisualBasic.LTrim(Microsoft.VisualBasic.Right(newf1, Microsoft.VisualBasic.Len(newf1) - (i4 + 1)))), 3) = "rem" Then r11 = r11 & ":"
            newf1 = r11 & " " & Microsoft.VisualBasic.LTrim(Microsoft.VisualBasic.Right(newf1, Microsoft.VisualBasic.Len(newf1) - (i4 + 1)))
        End If

    End Sub
    ''' <summary>
    ''' Rewrites the jump target that follows the first pl4 characters of l1a, building the result
    ''' in temp. Trailing text after a numeric target moves into a comment. A target found in pl99(0
    ''' to pl1 - 1) is counted; a missing one is retargeted to a larger entry, or the statement or
    ''' its enclosing IF is commented out.
    ''' </summary>
    Private Sub qbgoto()
        Dim pr1 As Integer
        Dim q2 As Integer
        Dim j1, j2, j3 As Integer

        ' With isQBG set, pl11 is used as already set and the trailing-text split is skipped.
        If isQBG = 1 Then GoTo q5
        If LCase(Microsoft.VisualBasic.Left(l11, 3)) <> "run" And LCase(Microsoft.VisualBasic.Left(l11, 6)) <> "resume" And LCase(Microsoft.VisualBasic.Left(l11, 7)) <> "restore" And LCase(Microsoft.VisualBasic.Left(l11, 6)) <> "return" Then
            i11 = LTrim(RTrim(Microsoft.VisualBasic.Right(l1a, Len(l1a) - pl4)))
            pr1 = Len(i11) + 1
            For q2 = 1 To Len(i11)
                If Microsoft.VisualBasic.Mid(i11, q2, 1) < "0" Or Microsoft.VisualBasic.Mid(i11, q2, 1) > "9" Then pr1 = q2 : Exit For
            Next q2
            ' An empty or all-digit target has no trailing text to move.
            If pr1 > Len(i11) Then GoTo qqs
            i11 = LTrim(Microsoft.VisualBasic.Right(i11, Len(i11) - pr1 + 1))
            If Left(i11, 1) <> "'" And LCase(Microsoft.VisualBasic.Left(i11, 3)) <> "rem" Then
                ' With pl4 = 4, GOTO 100 junk gives i11 = junk, l1a = GOTO 100 and temp1 = " '
                ' junk", appended at the end.
                l1a = RTrim(Microsoft.VisualBasic.Left(l1a, Len(l1a) - Len(i11)))
                temp = l1a
                temp1 = " ' " & i11
            End If
        End If
qqs:
        pl11 = Microsoft.VisualBasic.Right(l1a, Len(l1a) - pl4)
q5:
        pl11 = LTrim(pl11)
        If Microsoft.VisualBasic.Right(temp, 1) = ";" Then temp = Microsoft.VisualBasic.Left(temp, Len(temp) - 1)
        ' ON ERROR GOTO 0, and ON KEY(...) with target 0, are left untouched.
        If Microsoft.VisualBasic.Val(pl11) = 0 Then If LCase(Microsoft.VisualBasic.Left(l11, 15)) = "on error goto 0" Then Exit Sub
        If LTrim(RTrim(pl11)) = "0" And LCase(Microsoft.VisualBasic.Left(l11, 7)) = "on key(" Then Exit Sub
        ' A bare ON ERROR GOTO gets an explicit 0; any other statement with no target is commented
        ' out.
        If pl11 = "" And LCase(l11) = "on error goto " Then
            temp = pl41 & "0"
        ElseIf pl11 = "" Then
            temp = "'" & pl41
        Else
            pl3 = Asc(Microsoft.VisualBasic.Left(pl11, 1))
            fo = 0
            ' Only a target starting with a digit is matched against pl99; any other target keeps
            ' temp and just gets temp1 appended.
            If pl3 >= 48 And pl3 <= 57 Then
                pl2 = Microsoft.VisualBasic.Val(pl11)
                For j1 = 0 To pl1 - 1
                    If pl2 = pl99(j1) Then
                        ql(j1) = ql(j1) + 1
                        If ql11 = 0 Then
                            ' lineN1 is stored in ql2 only while fewer than qla + 1 are held, but
                            ' ql3 counts every hit.
                            If ql3(j1) < qla + 1 Then ql2(ql3(j1), j1) = CLng(Microsoft.VisualBasic.Val(lineN1))
                            ql3(j1) = ql3(j1) + 1
                        End If
                        If ql11 = 1 Then ql1(j1) = 1
                        pl1a = 1
                        Exit For
                    End If
                Next
                ' In index order the loop stops at the first entry equal to or above the target; a
                ' larger one becomes the new target, so with pl99 = 10, 20, 30, GOTO 15 becomes
                ' pl41 followed by 20.
                For j2 = 0 To pl1 - 1
                    If pl2 = pl99(j2) Then
                        fo = 1
                        Exit For
                    ElseIf pl99(j2) > pl2 Then
                        temp = pl41 & LTrim(RTrim(Str(pl99(j2))))
                        fo = 1
                        pl1a = 1
                        ql(j2) = ql(j2) + 1
                        If ql11 = 0 Then
                            If ql3(j2) < qla + 1 Then ql2(ql3(j2), j2) = CLng(Microsoft.VisualBasic.Val(lineN1))
                            ql3(j2) = ql3(j2) + 1
                        End If
                        If ql11 = 1 Then ql1(j2) = 1
                        Exit For
                    End If
                Next j2
                ' No entry is equal or larger: with l24 = 0 the statement is commented out; with
                ' l24 = 1 newf1 is searched backwards from l23 for an IF after a space or colon
                ' (the added leading space lets an IF at the very start match), and an apostrophe
                ' goes in front of it.
                If fo = 0 Then
                    If l24 = 0 Then
                        temp = "'" & l1a
                    ElseIf l24 = 1 Then
                        For j3 = l23 To 1 Step -1
                            If LCase(Microsoft.VisualBasic.Mid(" " & newf1, j3, 4)) Like "[ :]if " Then
                                newf1 = Microsoft.VisualBasic.Left(newf1, j3 - 1) & "'" & Microsoft.VisualBasic.Right(newf1, Len(newf1) - j3 + 1)
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
            ' temp1 is appended once and cleared so it cannot carry into the next call; the
            ' empty-target branches never append it.
            temp = temp & temp1
            temp1 = ""
        End If
    End Sub

End Module
