' Plays the real exe under Mono on a private Xvfb display, typing each InputBox answer with xdotool.
Public Class HangmanTests
    Dim display As String
    Dim lastWindow As String = ""

    Function Run(file As String, args As String) As Process
        Dim info As New ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        If display IsNot Nothing Then info.Environment("DISPLAY") = display
        Return Process.Start(info)
    End Function

    ' Waits for a new InputBox, then types the answer into it.
    Sub Answer(text As String)
        Dim timer = Stopwatch.StartNew()
        Dim window As String = Nothing
        Do While window Is Nothing
            Assert.True(timer.Elapsed.TotalSeconds < 60, "no InputBox for " & text)
            Dim search = Run("xdotool", "search --onlyvisible --name ^MBasic2VB$")
            window = search.StandardOutput.ReadToEnd().Split(vbLf).FirstOrDefault(Function(w) w <> "" And w <> lastWindow)
            search.WaitForExit()
            If window Is Nothing Then Threading.Thread.Sleep(100)
        Loop
        lastWindow = window
        Run("xdotool", "windowfocus --sync " & window).WaitForExit()
        If text <> "" Then Run("xdotool", "type --delay 20 " & text).WaitForExit()
        Run("xdotool", "key Return").WaitForExit()
    End Sub

    Function Play(ParamArray answers As String()) As String
        Dim exe = Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", "src", "bin",
                               New DirectoryInfo(AppContext.BaseDirectory).Parent.Name, "net48", "MBasic2VB.exe")
        Dim game = Run("mono", exe)
        Dim output = game.StandardOutput.ReadToEndAsync()
        For Each a In answers
            Answer(a)
        Next
        Assert.True(game.WaitForExit(60000), "the game did not end")
        Return output.Result
    End Function

    <Fact>
    Public Sub PlaysWinLossRepeatAndGiveUp()
        Dim xvfb = Run("Xvfb", "-displayfd 1 -nolisten tcp -screen 0 1024x768x24")
        Try
            display = ":" & xvfb.StandardOutput.ReadLine()
            ' Rnd is never seeded, so both runs get the same first word: learn it by giving up.
            Dim first = Play("BOB", "YES", "*", "NO", "")
            Assert.Contains("THE WORD WAS", first)
            Dim shown = first.Substring(first.IndexOf("THE WORD WAS")).Split(vbLf).Skip(1).TakeWhile(Function(s) s <> "")
            Dim letters = shown.Distinct().ToList()

            Dim guesses As New List(Of String) From {"BOB", "YES", letters(0)}
            guesses.AddRange(letters)
            guesses.Add("YES")
            guesses.AddRange("0123456789".Select(Function(c) c.ToString()))
            guesses.AddRange({"NO", ""})
            Dim second = Play(guesses.ToArray())

            Dim afterRepeat = second.Substring(second.IndexOf("NO...YOU TRIED THIS BEFORE."))
            Assert.Matches(New Regex("^I (?! {5}).{5}\d+$", RegexOptions.Multiline), afterRepeat)
            Assert.Contains("YOU WIN", second)
            Assert.Contains("YOU HAVE BEEN HUNG!", second)
            Assert.Contains("1VICTORY", second)
            Assert.Contains("1DEFEAT.", second)
        Finally
            xvfb.Kill()
        End Try
    End Sub
End Class
