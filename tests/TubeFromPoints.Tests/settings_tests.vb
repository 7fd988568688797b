''' <summary>
''' Shows that OK in Settings saves colour, font and the checkboxes, which the next Points pick uses
''' for its temporary point and line, while Cancel saves nothing.
''' </summary>
Public Class settings_tests
    Inherits program_test

    <Fact>
    Public Sub ok_saves_what_points_then_use_and_cancel_saves_nothing()
        Dim run As program_run = start("tube")
        run.choose_settings("Red", "dotted", True, True, True)
        run.click("btn_settings")
        run.pick("0 0 0", "10 0 0", "")
        Dim printed() As String = run.printed
        Assert.Contains("Point Subfunction: Enter Point Location", printed)
        Assert.Contains("Temporary point (10, 0, 0) color 181 font 5", printed)
        Assert.Contains("Temporary line (0, 0, 0) to (10, 0, 0) color 181 font 5", printed)
        run.choose_settings("Blue", "solid", False, False, False)
        run.click("btn_settings")
        run.click("btn_exit")
        Dim again As program_run = start("tube 2")
        again.click("btn_settings")
        ' The second dialog shows Red, dotted, and so does the one in the fresh start, so the
        ' cancelled Blue was never saved.
        Assert.Equal({"Yellow, dashed", "Red, dotted"}, run.answered)
        Assert.Equal({"Red, dotted"}, again.answered)
    End Sub
End Class
