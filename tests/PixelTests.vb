''' <summary>
''' Runs the program under mono, dismisses its output box with Return via xdotool, and checks for
''' exit code 0 and for the pixels read back through GetPixles.
''' </summary>
Public Class PixelTests
    <Fact>
    Sub ProgramPaintsTwoRedPixelsAndEndsOnOk()
        ' Seeding a known colour means any 255 read later must have been written by the program.
        For y = 20 To 22
            SetPixles(Nothing, 20, y, &H102030)
        Next
        Dim app = Process.Start("mono", GetType(mWinMain).Assembly.Location)
        For i = 1 To 30 ' a key pressed before the box takes focus is lost: press again
            Process.Start("xdotool", "search --onlyvisible --name Ausgabe-Box windowfocus key Return").WaitForExit()
            If app.WaitForExit(1000) Then Exit For
        Next
        Assert.True(app.HasExited)
        Assert.Equal(0, app.ExitCode)
        ' Only rows 20 and 22 should change; row 21 keeps its seed.
        Assert.Equal({255, &H102030, 255}, {GetPixles(Nothing, 20, 20), GetPixles(Nothing, 20, 21), GetPixles(Nothing, 20, 22)})
    End Sub

    <Fact>
    Sub PixelReadsBackAndOffScreenIsInvalid()
        SetPixles(Nothing, 30, 30, &H123456)
        Assert.Equal(&H123456, GetPixles(Nothing, 30, 30))
        Assert.Equal(-1, GetPixles(Nothing, -1, 30))
    End Sub
End Class
