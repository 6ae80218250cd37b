''' <summary>
''' Runs a console hangman game: a table of encoded entries is loaded into module-level arrays, one
''' entry is picked at random and decoded, and the player guesses single characters until the word
''' is revealed or ten wrong guesses are used up. Main drives the game with labels and GoTo and
''' keeps the masked word, the guess list, the gallows cells and the counters in module fields that
''' it shares with three helper subroutines. S1480 draws the gallows through S1490 and then shows
''' how many guesses remain, and S1040 records each guess in a used list kept in sorted order. The
''' helpers reuse the module counters I, J and L and the fields Gstr1 and A5, so callers must not
''' rely on those values across a helper call. Wins and losses add up over repeated words and are
''' reported when the player stops.
''' </summary>
Module Module2
    Dim I As Integer
    Dim J As Integer
    Dim K As Integer
    Dim L As Integer
    Dim Nstr As String
    Dim Ystr As String
    Dim Wstr7 As String
    Dim Lstr7 As String
    Dim Harr(0) As Object
    Dim numData As Object
    Dim N9 As Object
    ''' <summary>
    ''' Index of the last filled slot in the used list Bstrarr/Barr.
    ''' </summary>
    Dim N As Object
    ''' <summary>
    ''' Set to 1 after a wrong guess so the next round skips reprinting the masked word.
    ''' </summary>
    Dim Q As Object
    ''' <summary>
    ''' Number of wrong guesses so far, which selects the next gallows part.
    ''' </summary>
    Dim N2 As Object
    Dim Astr As String
    Dim A As Object
    Dim A5 As Object
    ''' <summary>
    ''' Guesses remaining for the current word.
    ''' </summary>
    Dim X As Object
    ''' <summary>
    ''' Number of word positions revealed so far; the word is won when it equals A.
    ''' </summary>
    Dim N1 As Object
    Dim Gstr1 As String
    Dim V As Object
    ''' <summary>
    ''' First-character codes that run parallel to Bstrarr and set its sort order.
    ''' </summary>
    Dim Barr(40) As Object
    ''' <summary>
    ''' Losses across all words played.
    ''' </summary>
    Dim L8 As Object = 0
    ''' <summary>
    ''' Wins across all words played.
    ''' </summary>
    Dim W8 As Object = 0
    Dim Tstr As String
    ''' <summary>
    ''' Masked word shown to the player, with "-" for each unrevealed position.
    ''' </summary>
    Dim Cstrarr(20) As String
    ''' <summary>
    ''' Letters still to be found, by position; a position is overwritten with a marker once it is
    ''' revealed.
    ''' </summary>
    Dim Gstrarr(20) As String
    Dim Bstrarr(40) As String
    ''' <summary>
    ''' Gallows cell number for each wrong guess, in order.
    ''' </summary>
    Dim Farr(10) As Object
    ''' <summary>
    ''' Character drawn in the matching Farr cell.
    ''' </summary>
    Dim Ostrarr(10) As String
    ''' <summary>
    ''' The 20 gallows cells, drawn as 4 rows of 5.
    ''' </summary>
    Dim Qstrarr(20) As String
    Dim Tarr(20) As Object
    Dim Wstrarr(20) As String
    ''' <summary>
    ''' Layout of mData: indices 0–9 are gallows cell numbers, 10–19 are the matching glyphs, 20 is
    ''' the entry count (181), and 21–201 are the 181 encoded words.
    ''' </summary>
    Dim mData(201) As String

    Sub Main()
        Randomize()
        ' numData is the read cursor into mData and is advanced before each read, so -1 makes the
        ' first read take index 0.
        numData = -1
        mData(0) = "3"
        mData(1) = "8"
        mData(2) = "14"
        mData(3) = "12"
        mData(4) = "7"
        mData(5) = "9"
        mData(6) = "16"
        mData(7) = "20"
        mData(8) = "1"
        mData(9) = "5"
        mData(10) = "0"
        mData(11) = "I"
        mData(12) = "\"
        mData(13) = "/"
        mData(14) = "-"
        mData(15) = "-"
        mData(16) = "-"
        mData(17) = "-"
        mData(18) = "\"
        mData(19) = "/"
        mData(20) = "181"
        mData(21) = "ITBOVZ"
        mData(22) = "WQVXGREVZ"
        mData(23) = "TVMWZZ"
        mData(24) = "OXSVNBZ"
        mData(25) = "MGRJFVZ"
        mData(26) = "JFVLFHZ"
        mData(27) = "HBOFNZ"
        mData(28) = "VOUIBY"
        mData(29) = "ORGAPIRVTY"
        mData(30) = "LFITVLRHRVY"
        mData(31) = "FHSBY"
        mData(32) = "BXOVX"
        mData(33) = "ORJFVX"
        mData(34) = "LMEVITVX"
        mData(35) = "LABX"
        mData(36) = "RMLHZFIW"
        mData(37) = "BMZNRXW"
        mData(38) = "OVXGILVMXVKSZOLTIZNV"
        mData(39) = "JFZORAZGRLMV"
        mData(40) = "OZHPU"
        mData(41) = "OZELIU"
        mData(42) = "IRHPBU"
        mData(43) = "FZIGAJ"
        mData(44) = "ZOEZMRXT"
        mData(45) = "ZDPT"
        mData(46) = "RANLT"
        mData(47) = "LDMT"
        mData(48) = "ZMWPVIXSRVUS"
        mData(49) = "VCZTLMS"
        mData(50) = "RWVLFHS"
        mData(51) = "BKMLGRXS"
        mData(52) = "TFZMZR"
        mData(53) = "MXLTMRGLR"
        mData(54) = "MWRERWFZOR"
        mData(55) = "VDVOQ"
        mData(56) = "FWTVQ"
        mData(57) = "SZPRP"
        mData(58) = "ZABO"
        mData(59) = "RXLIRXVO"
        mData(60) = "RJFRWZGVO"
        mData(61) = "LEVOBO"
        mData(62) = "ZTZARMVN"
        mData(63) = "ZWIRTZON"
        mData(64) = "VOZMXSLOBN"
        mData(65) = "ZERTZYRORGBM"
        mData(66) = "BNKSM"
        mData(67) = "YQVXGL"
        mData(68) = "KGRXL"
        mData(69) = "LTM"
        mData(70) = "BHGVIL"
        mData(71) = "ZQZNZHK"
        mData(72) = "ZIZWLCK"
        mData(73) = "SLHISLIVHXVMXVK"
        mData(74) = "BTNBK"
        mData(75) = "ILCBK"
        mData(76) = "IRXPOBK"
        mData(77) = "FZPVJ"
        mData(78) = "SZKHLWBI"
        mData(79) = "RTRWI"
        mData(80) = "SBNVI"
        mData(81) = "ZEZTVH"
        mData(82) = "XSVIALH"
        mData(83) = "XIFGRMRAVH"
        mData(84) = "ZCD"
        mData(85) = "VITVZMGH"
        mData(86) = "SZMGBH"
        mData(87) = "SZDOH"
        mData(88) = "SIREVOH"
        mData(89) = "XZOKH"
        mData(90) = "LUZH"
        mData(91) = "DZBH"
        mData(92) = "SZDG"
        mData(93) = "SBILRWG"
        mData(94) = "BKVG"
        mData(95) = "MRUBF"
        mData(96) = "MRXBXOVF"
        mData(97) = "ZMGZTVE"
        mData(98) = "ZMJFRHSE"
        mData(99) = "ZPVD"
        mData(100) = "RTDZND"
        mData(101) = "ZDMB"
        mData(102) = "ZMBA"
        mData(103) = "RMXA"
        mData(104) = "VMLMC"
        mData(105) = "BMXSO"
        mData(106) = "BOLKSLMVC"
        mData(107) = "SRXSD"
        mData(108) = "AZIX"
        mData(109) = "ZNYQ"
        mData(110) = "ZAAQ"
        mData(111) = "FRAJ"
        mData(112) = "OBU"
        mData(113) = "VKGD"
        mData(114) = "IRHPY"
        mData(115) = "XIVZ"
        mData(116) = "ZMPY"
        mData(117) = "LYX"
        mData(118) = "IVDW"
        mData(119) = "MRTNZV"
        mData(120) = "IZEBT"
        mData(121) = "ZIPS"
        mData(122) = "IPR"
        mData(123) = "ZIPO"
        mData(124) = "ROPN"
        mData(125) = "ZHGBM"
        mData(126) = "IZMTVL"
        mData(127) = "RMPH"
        mData(128) = "IZDOG"
        mData(129) = "MXOVF"
        mData(130) = "ZHGE"
        mData(131) = "ZMWD"
        mData(132) = "ZDOB"
        mData(133) = "RXVMGRLFHO"
        mData(134) = "VDWO"
        mData(135) = "MLNZGLKLVRZL"
        mData(136) = "VWRXZGVW"
        mData(137) = "VGRXVMGI"
        mData(138) = "ZMLHVXLMWM"
        mData(139) = "RXLUZIZWK"
        mData(140) = "ZXLMRXO"
        mData(141) = "IRNRGREVK"
        mData(142) = "GZIIBH"
        mData(143) = "IBLTVMRXX"
        mData(144) = "NMRKLGVMGL"
        mData(145) = "MLNZOBZ"
        mData(146) = "RHGVIMX"
        mData(147) = "RORZX"
        mData(148) = "NMRHXRVMGL"
        mData(149) = "FWRXILFHO"
        mData(150) = "ZMGLX"
        mData(151) = "BOVNC"
        mData(152) = "SOVTNK"
        mData(153) = "RGFRGZIBK"
        mData(154) = "VCGFIVG"
        mData(155) = "SVGLIRXI"
        mData(156) = "IRMTD"
        mData(157) = "GVILWZXGBOK"
        mData(158) = "VNLIISLRWS"
        mData(159) = "ZIOVJFRMS"
        mData(160) = "VNLKSRORZXS"
        mData(161) = "VMLKSLYRXC"
        mData(162) = "OZMTVU"
        mData(163) = "ROORYFHGVIU"
        mData(164) = "RIXLMA"
        mData(165) = "BNFITBA"
        mData(166) = "FZHZIJ"
        mData(167) = "FZIPJ"
        mData(168) = "BVO"
        mData(169) = "HZIG"
        mData(170) = "SLMVNVK"
        mData(171) = "LDVOE"
        mData(172) = "VIVMWRKRGBH"
        mData(173) = "NV"
        mData(174) = "LMRXR"
        mData(175) = "KLTVVZ"
        mData(176) = "ZMGRXOVX"
        mData(177) = "VVIBO"
        mData(178) = "OZNZO"
        mData(179) = "VIIZXLGGZG"
        mData(180) = "ZMTZILLP"
        mData(181) = "LGZGVI"
        mData(182) = "IZXGG"
        mData(183) = "IIVZIHZ"
        mData(184) = "RYVOO"
        mData(185) = "LMWLMVX"
        mData(186) = "VMVIRXT"
        mData(187) = "LGZR"
        mData(188) = "FHRMVHHY"
        mData(189) = "RIZUUVT"
        mData(190) = "BIISN"
        mData(191) = "MGRGSVHRHZ"
        mData(192) = "ZGHFKX"
        mData(193) = "LIZXOVX"
        mData(194) = "ZXFFNE"
        mData(195) = "ZKVM"
        mData(196) = "ZMTNZMS"
        mData(197) = "ZHVIO"
        mData(198) = "LOLTIZNS"
        mData(199) = "SROLHLKSBK"
        mData(200) = "NYIBLMRXV"
        mData(201) = "LNKGILOOVIX"
ZNUM:
        System.Console.WriteLine("")  'PRINT ""
        System.Console.WriteLine("")  'PRINT ""
        System.Console.WriteLine("")  'PRINT ""
        System.Console.WriteLine("HELLO.  WHAT IS YOUR NAME")   'PRINT "HELLO.  WHAT IS YOUR NAME"
        ' InputBox takes each answer in a dialog, while every prompt goes to the console.
        Nstr = InputBox("")   ' NAME WHICH WILL BE OUTPUT DURING GAME
        System.Console.WriteLine("HI " + Nstr + ".  THIS IS THE GAME KNOWN AS HANGMAN. DO YOU KNOW")
        System.Console.WriteLine("HOW TO PLAY ")  'PRINT "HOW TO PLAY "
        Ystr = InputBox("")
        ' Only an exact uppercase "YES" leaves the loop; "NO" jumps back to ZNUM, which greets the
        ' player and asks for the name again, and any other answer reprompts.
        Do While (Ystr = "YES") = False
            If Ystr = "NO" Then GoTo ZNUM
            System.Console.WriteLine("JUST A YES OR NO WILL DO JUST FINE HERE. ")  'PRINT "JUST A YES OR NO WILL DO JUST FINE HERE. "
            Ystr = InputBox("")    'INPUT YSTR
        Loop
1200: System.Console.WriteLine("THIS IS THE ADVANCED VOCABULARY GAME")  'PRINT "THIS IS THE ADVANCED VOCABULARY GAME"
        System.Console.WriteLine("")  'PRINT ""
        System.Console.WriteLine("LET'S PLAY HANGMAN.")  'PRINT "LET'S PLAY HANGMAN."
        ' Draws the frame before any word is chosen; the Qstrarr cells are still unset at this
        ' point, so each row shows only its left edge.
        S1490()

        System.Console.WriteLine("")

        ' plural endings, switched to the singular when the count is 1
        Wstr7 = "IES"
        Lstr7 = "S."
101: Harr(0) = 1
200:
        ' Each new word rereads the table from index 0, so the gallows data is reloaded and the
        ' word choice starts again from the first entry.
        numData = -1
        For I = 1 To 10
            numData += 1
            Farr(I) = mData(numData)
        Next

        For I = 1 To 10
            numData += 1
            Ostrarr(I) = mData(numData)
        Next

        numData += 1
        ' N9 holds the count as a string and is converted to a number in the multiplication below.
        N9 = mData(numData)
        N = 0
        Q = 0
        N2 = 0
        For J = 1 To 20
            Qstrarr(J) = " "
        Next
        I = Int((N9 * Rnd(1)) + 1)
        For J = 1 To I
            numData += 1
            Astr = mData(numData)
        Next
        A = Len(Astr)
        For I = 1 To A
            Tarr(I) = Asc(Mid(Astr, I, 1))
        Next
        ' Decoding replaces each code c with 155 - c and rotates the result right by one place:
        ' codes c1, c2, c3 become 155-c3, 155-c1, 155-c2. The loop runs from the end downward so
        ' each source is read before it is overwritten, and A5 saves the last code before the loop
        ' replaces it.
        A5 = (155 - Tarr(A))
        For I = 1 To (A - 1)
            Tarr((A - I) + 1) = (155 - Tarr(A - I))
        Next

        Tarr(1) = A5
        For I = 1 To A
            Wstrarr(I) = Chr(Tarr(I))
            ' Gstrarr starts as a copy of the decoded word.
            Gstrarr(I) = Wstrarr(I)
        Next
        For J = 1 To 20
            Cstrarr(J) = "-"
        Next
        ' Ten guesses match the ten Farr/Ostrarr pairs. N = 1 leaves slot 1 of the used list
        ' empty, because S1040 increments N before it stores, so the first guess lands in slot 2.
        X = 10
        N = 1
        N1 = 0
211:

        ' After a wrong guess the gallows has just been drawn, so the masked word is skipped for
        ' one round and label 11 clears the flag.
        If Q = 1 Then GoTo 11

        System.Console.WriteLine("THE WORD IS ")  'PRINT "THE WORD IS "
        For J = 1 To A
            System.Console.Write(Cstrarr(J) + " ")    'PRINT CSTR$(J)," "
        Next
        System.Console.WriteLine("")
11: Q = 0   'GOTO310IFQ=1
310:
        System.Console.WriteLine("GUESS")    'PRINT "GUESS"
        Gstr1 = InputBox("")      'GET GUESS

        ' "*" gives up and jumps straight to revealing the word, counting neither a win nor a
        ' loss.
        If Gstr1 = "*" Then GoTo 6   'IF GSTR1="*" THEN560
        If Gstr1 = Astr Then GoTo 5   'IF GSTR1=ASTR THEN550
        ' Only the first matching position K is needed here; label 3 reveals the rest.
        For K = 1 To A
            'ANOTHER GUESS
            If Gstr1 = Gstrarr(K) Then GoTo 3 'IF GSTR1=GSTR$(K) THEN330
        Next
        ' Reached when no unrevealed position matches. A letter that was already revealed also
        ' ends up here, because its Gstrarr slots were overwritten, and it is charged as a wrong
        ' guess.
        For L = 1 To N
            'REPEAT GUESS
            If Gstr1 = Bstrarr(L) Then
                System.Console.WriteLine("NO...YOU TRIED THIS BEFORE.")
                GoTo 2
            End If
        Next
        System.Console.WriteLine("NO")   'PRINT "NO"
2:
        ' Each wrong guess costs one of X and places glyph N2 in its cell; the first puts "0"
        ' (Ostrarr(1)) into cell 3 (Farr(1)), which is row 1, column 3. The string values in Farr
        ' are converted to indexes.
        X -= 1 'X=X-1
        N2 += 1
        Q = 1
        Qstrarr(Farr(N2)) = Ostrarr(N2) 'QSTR$(FARR(N2))=OSTR$(N2)
        ' On the tenth wrong guess, control goes straight to 7, which draws the full gallows
        ' itself.
        If X = 0 Then
            GoTo 7
        End If

        S1480()
        S1040()
        GoTo 4
3:         ' GOOD GUESS
        System.Console.WriteLine("HEY, THATS RIGHT!!!!!")    'PRINT "HEY, THATS RIGHT!!!!!"
        ' Scanning from K reveals every later match, sets that position to a marker so it cannot
        ' match again, and raises N1; a letter found at positions 2 and 5 adds 2.
        For L = K To A  ' L=KTOA
            If Gstrarr(L) = Gstr1 Then Cstrarr(L) = Gstr1 : Gstrarr(L) = "=,$*):" : N1 += 1  'IF GSTR$(L)=GSTR1 THEN CSTR$(L)=GSTR1:GSTR$(L)="=,$*):":N1=N1+1
        Next
        S1040()
4: If N1 = A Then GoTo 5
        ' Label 4 just above sends a fully revealed word to 5. Otherwise play returns to 211 while
        ' guesses remain, and when X is 0 control falls through into the loss at 7.
        If X <> 0 Then GoTo 211
7:      ' HUNG
        System.Console.WriteLine("YOU HAVE BEEN HUNG!")
        L8 = L8 + 1
        S1480()
        GoTo 6
5:
        System.Console.WriteLine("YOU WIN")  'PRINT "YOU WIN"
        W8 = W8 + 1  'W8=W8+1

6:
        ' Prints the decoded letters one per line.
        System.Console.WriteLine("THE WORD WAS ")    'PRINT "THE WORD WAS "
        For J = 1 To A
            System.Console.WriteLine(Wstrarr(J))  'PRINT WSTR$(J)
        Next

        System.Console.WriteLine("")  'PRINT ""
        System.Console.WriteLine("DO YOU WANT TO TRY ANOTHER WORD " + Nstr + ".")  'PRINT "DO YOU WANT TO TRY ANOTHER WORD " + NSTR$ + "."
        Tstr = InputBox("")
        ' Only "YES" restarts at 200, which resets everything for a new word but keeps W8, L8,
        ' Nstr and the plural endings.
        If Tstr = "YES" Then
            GoTo 200
        End If
        System.Console.WriteLine("")  'PRINT ""
        ' A count of exactly 1 switches to the singular ending, and a count of 0 keeps the plural.
        If W8 = 1 Then Wstr7 = "Y"
        If L8 = 1 Then Lstr7 = "."
        System.Console.WriteLine("WELL " + Nstr + " YOU RETIRE WITH A RECORD OF" + W8.ToString() + "VICTOR" + Wstr7 + " AND")
        System.Console.WriteLine(L8.ToString() + "DEFEAT" + Lstr7)

        System.Console.WriteLine("THANKS FOR PLAYING THE ADVANCED LEVEL OF HANGMAN.")    'PRINT "THANKS FOR PLAYING THE ADVANCED LEVEL OF HANGMAN."
        ' Waits for one last dialog before End stops the program.
        InputBox("")
        End
    End Sub

    Private Sub S1490()
        System.Console.WriteLine("-----")
        System.Console.WriteLine("I   I")
        For I = 1 To 4
            System.Console.Write("I ")
            For J = 1 To 5
                ' Row I, column J maps to cell 5*(I-1)+J, so row 2, column 3 is cell 8.
                System.Console.Write(Qstrarr(5 * (I - 1) + J)) 'PRINT QSTR$(5*(K1-1)+K2)," "
            Next J

            System.Console.WriteLine("")  'PRINT ""
        Next I
        System.Console.WriteLine("I")
        System.Console.WriteLine("--------")
    End Sub

    ''' <summary>
    ''' Draws the gallows, then the guesses remaining in X.
    ''' </summary>
    Private Sub S1480()
        S1490()
        System.Console.WriteLine("YOU HAVE " + X.ToString() + " MORE GUESSES.")
    End Sub

    ''' <summary>
    ''' Adds the latest guess to the used list, ordered by first-character code, then prints the
    ''' list; an empty guess is not added, but the list is still printed.
    ''' </summary>
    Private Sub S1040()
        V = Len(Gstr1)    'GSTR1L=LEN(GSTR1)
        If V < 1 Then
        Else
            ' ADD GSTR TO LIST OF LETTERS AND CHECK ORDER.
            N = N + 1
            Barr(N) = Asc(Gstr1)
            Bstrarr(N) = Gstr1
            ' A single downward pass swaps the new entry left while its code is smaller than its
            ' neighbour's, which is one insertion step. For stored codes 66 and 68, adding 67
            ' swaps it past 68 and then stops moving at 66. Gstr1 and A5 serve as swap
            ' temporaries, so Gstr1 no longer holds the guess afterwards.
            For I = 1 To N - 1
                If Barr((N - I) + 1) < Barr(N - I) Then
                    Gstr1 = Bstrarr(N - I)
                    Bstrarr(N - I) = Bstrarr((N - I) + 1)
                    Bstrarr((N - I) + 1) = Gstr1
                    A5 = Barr(N - I)
                    Barr(N - I) = Barr((N - I) + 1)
                    Barr((N - I) + 1) = A5
                End If
            Next
        End If
        System.Console.WriteLine("YOU HAVE USED ")    'PRINT "YOU HAVE USED "
        ' Slot 1 is never filled, so the printout starts at the first real guess, with the entries
        ' run together.
        For L = 1 To N  'L=1TON
            System.Console.Write(Bstrarr(L))  'PRINT BSTR$(L),
        Next
        System.Console.WriteLine(". ")     'PRINT ". "
    End Sub

End Module
