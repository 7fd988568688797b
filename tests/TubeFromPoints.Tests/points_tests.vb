''' <summary>
''' Drives the program's tube command through program_run and checks either the Feature and Group
''' lines it prints or the one message it answers for bad input. Each run gets its sizes through
''' set_texts on named text boxes and its picks as text lines. The NX stub reads one line per point
''' dialog, and an empty line cancels it. Expected lines are compared in order, so any change in
''' build order or naming breaks these tests.
''' </summary>
Public Class points_tests
    Inherits program_test

    ''' <summary>
    ''' The empty last entry cancels the dialog and ends picking, so the three inner corners become
    ''' two arcs between three lines.
    ''' </summary>
    Private Shared ReadOnly corners() As String = {"0 0 0", "100 0 0", "100 100 0", "200 100 50", ""}
    Private Shared ReadOnly centreline() As String = {
        "Feature LINE 1: AssociativeLine (0, 0, 0) to (100, 0, 0)",
        "Feature LINE 2: AssociativeLine (100, 0, 0) to (100, 100, 0)",
        "Feature LINE 3: AssociativeLine (100, 100, 0) to (200, 100, 50)",
        "Feature ARC 1: AssociativeArc radius 5 tangent to LINE 1 at (100, 0, 0) and LINE 2 at (100, 0, 0)",
        "Feature ARC 2: AssociativeArc radius 5 tangent to LINE 2 at (100, 100, 0) and LINE 3 at (100, 100, 0)",
        "Feature TRIM 1: TrimCurve (0, 0, 0) to (100, 0, 0) bounded by ARC 1",
        "Feature TRIM 2: TrimCurve (100, 0, 0) to (100, 100, 0) bounded by ARC 1, ARC 2",
        "Feature TRIM 3: TrimCurve (100, 100, 0) to (200, 100, 50) bounded by ARC 2",
        "Feature Tube: Tube outer 12 inner 8 along TRIM 1, ARC 1, TRIM 2, ARC 2, TRIM 3"}
    Private Const members As String = "LINE 1, LINE 2, LINE 3, ARC 1, ARC 2, TRIM 1, TRIM 2, TRIM 3, Tube"

    ''' <summary>The features and groups that the run built, as NX printed them.</summary>
    Private Function built(ByVal run As program_run) As String()
        Return run.printed.Where(Function(l) l.StartsWith("Feature ") OrElse l.StartsWith("Group ")).ToArray
    End Function

    Private Function start_with_sizes() As program_run
        Dim run As program_run = start("tube")
        run.set_texts("txt_crvrad", "5", "txt_diam_out", "12", "txt_diam_in", "8")
        Return run
    End Function

    <Fact>
    Public Sub builds_points_lines_arcs_trims_tube_and_group()
        Dim run As program_run = start_with_sizes()
        run.pick(corners)
        Assert.Equal({
            "Feature P1: PointFeature (0, 0, 0)",
            "Feature P2: PointFeature (100, 0, 0)",
            "Feature P3: PointFeature (100, 100, 0)",
            "Feature P4: PointFeature (200, 100, 50)"}.Concat(centreline).Concat({
            "Group Tube from Points: P1, P2, P3, P4, " & members}), built(run))
    End Sub

    <Fact>
    Public Sub use_spline_builds_through_the_poles_of_a_degree_1_spline()
        Dim run As program_run = start_with_sizes()
        run.use_spline(True)
        run.pick(corners)
        ' The spline and point set get no name, so they print as "Feature :" and leave two empty
        ' names at the head of the group. No P1 to P4 points are made in this mode.
        Assert.Equal({
            "Feature : StudioSpline degree 1 poles (0, 0, 0) (100, 0, 0) (100, 100, 0) (200, 100, 50)",
            "Feature : PointSet (0, 0, 0), (100, 0, 0), (100, 100, 0), (200, 100, 50)"}.Concat(centreline).Concat({
            "Group Tube from Points: , , " & members}), built(run))
    End Sub

    <Fact>
    Public Sub a_repeated_pick_ends_input_and_two_points_give_one_line()
        Dim run As program_run = start("tube")
        ' Picking stops at the repeat of the first point, so the fourth pick is not used. Without
        ' set_texts the diameters come out as 20 and 16, and two points give one line and one trim
        ' but no arc.
        run.pick("0 0 0", "0 0 100", "0 0 0", "100 100 0")
        Assert.Equal({
            "Feature P1: PointFeature (0, 0, 0)",
            "Feature P2: PointFeature (0, 0, 100)",
            "Feature LINE 1: AssociativeLine (0, 0, 0) to (0, 0, 100)",
            "Feature TRIM 1: TrimCurve (0, 0, 0) to (0, 0, 100)",
            "Feature Tube: Tube outer 20 inner 16 along TRIM 1",
            "Group Tube from Points: P1, P2, LINE 1, TRIM 1, Tube"}, built(run))
    End Sub

    <Fact>
    Public Sub bad_input_shows_its_message_and_builds_nothing()
        Dim run As program_run = start("tube")
        Dim cases(,) As String = {
            {"10", "20", "16", "A Minimum of 2 Points is required"},
            {"r5", "20", "16", "r5 is not a valid Radius"},
            {"10", "d", "16", "d is not a valid Diameter"},
            {"10", "20", "e", "e is not a valid Diameter"},
            {"10", "20", "20", "Inner Diameter must be less than outer Diameter"}}
        For idx As Integer = 0 To cases.GetUpperBound(0)
            run.set_texts("txt_crvrad", cases(idx, 0), "txt_diam_out", cases(idx, 1), "txt_diam_in", cases(idx, 2))
            ' The first case cancels after one point, so its sizes pass and only the point count
            ' fails. Each case expects exactly one message and no Feature or Group line.
            run.pick(If(idx = 0, {"0 0 0", ""}, corners))
            Assert.Equal({cases(idx, 3)}, run.answered)
            Assert.Empty(built(run))
        Next
    End Sub
End Class
