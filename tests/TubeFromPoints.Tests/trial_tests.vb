''' <summary>
''' Checks the trial: the first pick logs its start and sets an end 90 days on, later sets leave
''' that end, an expired end disables Points, and messages are looked up by language and number.
''' </summary>
Public Class trial_tests
    Inherits program_test

    <Fact>
    Public Sub the_first_pick_starts_90_days_that_a_later_set_does_not_change()
        Dim run As program_run = start("tube")
        Assert.Empty(run.log)
        run.pick("0 0 0", "10 0 0", "")
        Assert.Contains("Program initialized", run.log)
        ' The one-minute range allows for time passing between the pick and this check.
        Assert.InRange(run.trial_end, Now.AddDays(90).AddMinutes(-1), Now.AddDays(90))
        run.trial_end = Now.AddDays(1000)
        Assert.InRange(run.trial_end, Now.AddDays(90).AddMinutes(-1), Now.AddDays(90))
        run.click("btn_exit")
        run.run_main(program)
        ' The restart in the same domain logs only the remaining days, and either count is
        ' accepted.
        Assert.Contains(run.log.Single, {"90 Days remain", "89 Days remain"})
        Assert.True(run.points_enabled)
    End Sub

    <Fact>
    Public Sub an_expired_trial_disables_points()
        Dim run As program_run = start("tube")
        run.trial_end = Now.AddDays(-1)
        run.click("btn_exit")
        run.run_main(program)
        Assert.Equal({"Program expired at " & Now.AddDays(-1).ToShortDateString}, run.log)
        Assert.False(run.points_enabled)
    End Sub

    <Fact>
    Public Sub messages_answer_by_language_and_number()
        Dim run As program_run = start(Nothing)
        Assert.Equal("Unable to determine System Data", run.trial_message("eng", 0))
        Assert.Equal("Hinweis", run.trial_message("ger", 2))
        ' An unknown language gives an empty string.
        Assert.Equal("", run.trial_message("fra", 0))
    End Sub
End Class
