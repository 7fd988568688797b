''' <summary>
''' Checks the program's start: the window opens only with a part open in history mode, About
''' reports title and version, and Exit keeps entered values and window bounds for the next start.
''' </summary>
Public Class start_tests
    Inherits program_test

    <Fact>
    Public Sub opens_the_window_only_on_a_part_in_history_mode()
        Dim run As program_run = load()
        ' Starting with no part gives a message box instead of the window; the no-part and
        ' history-free cases each answer exactly one.
        run.run_main(program)
        Assert.False(run.has_window)
        Assert.Equal({"Please open a Part before using this Program"}, run.answered)
        run.open_part("history free", False)
        run.run_main(program)
        Assert.False(run.has_window)
        Assert.Equal({"Create or edit of a Feature needs History Mode," & vbLf & vbCr & "but Session is in History-Free Mode."}, run.answered)
        run.open_part("tube", True)
        run.run_main(program)
        Assert.Equal("Tube from Points", run.title)
        Assert.Equal({"10", "20", "16"}, run.texts("txt_crvrad", "txt_diam_out", "txt_diam_in"))
        Assert.True(run.points_enabled)
    End Sub

    <Fact>
    Public Sub about_shows_the_title_and_version()
        Dim run As program_run = start("tube")
        run.click("btn_about")
        Assert.Equal({"Tube from Points, Version 1.0.0.0"}, run.answered)
    End Sub

    <Fact>
    Public Sub clear_empties_the_log_and_exit_keeps_the_window_and_values_for_the_next_start()
        Dim run As program_run = start("tube")
        run.pick("0 0 0", "10 0 0", "")
        Assert.NotEmpty(run.log)
        run.click("btn_clear")
        Assert.Empty(run.log)
        ' Values and bounds change just before Exit so the next start, in a new AppDomain, shows
        ' whether Exit stored them; txt_diam_in keeps 16.
        run.set_texts("txt_crvrad", "7", "txt_diam_out", "30")
        run.bounds = New Rectangle(40, 50, 320, 310)
        run.click("btn_exit")
        Assert.False(run.has_window)
        Dim again As program_run = start("tube 2")
        Assert.Equal(New Rectangle(40, 50, 320, 310), again.bounds)
        Assert.Equal({"7", "30", "16"}, again.texts("txt_crvrad", "txt_diam_out", "txt_diam_in"))
    End Sub
End Class
