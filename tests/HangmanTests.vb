' Plays the real exe under Mono on a private Xvfb display, typing each InputBox answer with xdotool.
Public Class HangmanTests
    Dim display As String
    ''' <summary>
    ''' lastWindow keeps the id of the box already handled, so a search that still lists that box
    ''' does not count as a new one.
    ''' </summary>
    Dim lastWindow As String = ""
    Dim output As New Text.StringBuilder
    ''' <summary>
    ''' seen counts how many characters of output NextBox has already returned. The reader thread
    ''' appends to output concurrently, so both are read and written under SyncLock.
    ''' </summary>
    Dim seen As Integer

    Function Run(file As String, args As String) As Process
        Dim info As New ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        ' DISPLAY is set only once the Xvfb display is known, so Xvfb itself starts with the
        ' inherited environment.
        If display IsNot Nothing Then info.Environment("DISPLAY") = display
        Return Process.Start(info)
    End Function

    ' Waits for a new InputBox and returns what the game printed since the last one.
    Function NextBox() As String
        Dim timer = Stopwatch.StartNew()
        Dim window As String = Nothing
        Do While window Is Nothing
            Assert.True(timer.Elapsed.TotalSeconds < 60, "no InputBox")
            Dim search = Run("xdotool", "search --onlyvisible --name ^MBasic2VB$")
            ' xdotool prints one window id per line, so the empty piece after the last line feed
            ' and the previous box are both skipped.
            window = search.StandardOutput.ReadToEnd().Split(vbLf).FirstOrDefault(Function(w) w <> "" And w <> lastWindow)
            search.WaitForExit()
            If window Is Nothing Then Threading.Thread.Sleep(100)
        Loop
        lastWindow = window
        ' --sync waits until the box really has focus, because Type sends its keys to whichever
        ' window is focused.
        Run("xdotool", "windowfocus --sync " & window).WaitForExit()
        SyncLock output
            NextBox = output.ToString(seen, output.Length - seen)
            seen = output.Length
        End SyncLock
    End Function

    Sub Type(text As String)
        ' An empty text sends only Return, which accepts the box blank.
        If text <> "" Then Run("xdotool", "type --delay 20 " & text).WaitForExit()
        Run("xdotool", "key Return").WaitForExit()
    End Sub

    <Fact>
    Public Sub PlaysWinLossRepeatAndGiveUp()
        ' -displayfd 1 makes Xvfb choose a free display number and write it to its standard
        ' output, which the next line reads.
        Dim xvfb = Run("Xvfb", "-displayfd 1 -nolisten tcp -screen 0 1024x768x24")
        Try
            display = ":" & xvfb.StandardOutput.ReadLine()
            ' Goes up from the test output folder to the repository root, then into src/bin,
            ' reusing the configuration folder name from the test's own output path.
            Dim exe = Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", "src", "bin",
                                   New DirectoryInfo(AppContext.BaseDirectory).Parent.Name, "net48", "MBasic2VB.exe")
            Dim game = Run("mono", exe)
            ' Reading one character at a time captures prompts that end without a newline before
            ' their box appears.
            Dim reader As New Threading.Thread(Sub()
                                                   Dim c = game.StandardOutput.Read()
                                                   Do While c >= 0
                                                       SyncLock output
                                                           output.Append(ChrW(c))
                                                       End SyncLock
                                                       c = game.StandardOutput.Read()
                                                   Loop
                                               End Sub)
            reader.Start()
            NextBox() : Type("BOB") : NextBox() : Type("YES")

            ' The words are random: guess common letters, and give up a word with "*" before its
            ' last miss, until a word is won.
            Dim said = NextBox()
            For round = 1 To 100
                For Each c In "ETAOINSRHLDCUMFPGWYBVKXJQZ"
                    Type(If(said.Contains("YOU HAVE 1 MORE"), "*", c.ToString()))
                    said = NextBox()
                    If said.Contains("THE WORD WAS") Then Exit For
                Next
                If said.Contains("YOU WIN") Then Exit For
                Type("YES") : said = NextBox()
            Next
            Type("YES") : NextBox()
            ' Ten misses, one of them a repeat, lose the next word.
            For Each d In "0012345678"
                Type(d) : NextBox()
            Next
            Type("NO") : NextBox() : Type("")
            Assert.True(game.WaitForExit(60000), "the game did not end")
            ' Join after the exit so every character is appended before output is read.
            reader.Join()

            Dim played = output.ToString()
            ' If the repeat message is absent, IndexOf gives -1 and Substring throws, so the test
            ' fails here.
            Dim afterRepeat = played.Substring(played.IndexOf("NO...YOU TRIED THIS BEFORE."))
            ' After the repeat, some line must be "I " plus exactly five characters that are not
            ' all spaces.
            Assert.Matches(New Regex("^I (?! {5}).{5}$", RegexOptions.Multiline), afterRepeat)
            Assert.Contains("YOU WIN", played)
            Assert.Contains("YOU HAVE BEEN HUNG!", played)
            Assert.Contains("1VICTORY", played)
            Assert.Contains("1DEFEAT.", played)
        Finally
            ' In Finally, so the display is removed even when an assertion fails.
            xvfb.Kill()
        End Try
    End Sub
End Class
