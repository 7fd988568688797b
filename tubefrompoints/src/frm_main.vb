' Collects 3D points picked in an NX session and builds an associative tube along them. The
' constructor checks for a work part in History Mode, loads the display settings and runs the
' trial check. btn_pnts_Click then gathers points into pnts3d and hands over to btn_run_Click.
' That method creates point features (or a degree-1 spline with a pole point set), lines between
' consecutive points, tangent arcs between consecutive lines, a trim of each line to its arcs, and
' a tube along the result. Each stage reads the feature lists filled by the stage before, so they
' must run in that order. The whole chain ends in one feature group and one update against a
' single undo mark.
Imports NXOpen
Imports NXOpen.UF
Imports NXOpen.Utilities

Public Class frm_main

    Dim sess As Session
    Dim ufs As UFSession
    Dim wp As Part
    Dim fmt As String
    ''' <summary>
    ''' Undo mark set in btn_run_Click and then passed to DoUpdate. PoiAssoCommonRel and
    ''' btn_test_Click overwrite it with their own marks.
    ''' </summary>
    Dim udm As Session.UndoMarkId
    ''' <summary>
    ''' Set by the constructor; Main shows the form only when this is False.
    ''' </summary>
    Dim init_error As Boolean
    ''' <summary>
    ''' Picked locations in pick order, filled by btn_pnts_Click. btn_run_Click removes entries that
    ''' almost coincide with their predecessor before building anything.
    ''' </summary>
    Private pnts3d As List(Of Point3d)
    ''' <summary>
    ''' NX points used as line endpoints. They are the point-set poles in spline mode, otherwise the
    ''' first entity of each point feature.
    ''' </summary>
    Private pnts As List(Of Point)
    Private pfeats As List(Of Features.Feature)
    ''' <summary>
    ''' lfeats(k) joins pnts(k) and pnts(k+1); a line that fails to build is logged and left out.
    ''' </summary>
    Private lfeats As List(Of Features.Feature)
    ''' <summary>
    ''' Tangent arcs of the entered radius, one per successfully built pair of consecutive lines, in
    ''' line order.
    ''' </summary>
    Private afeats As List(Of Features.Feature)
    ''' <summary>
    ''' Trim features named "TRIM k". CreateTube finds them by that name, not by position.
    ''' </summary>
    Private tfeats As List(Of Features.Feature)
    Private tube_feat As Features.Feature
    Private spl_feat As Features.Feature
    Private pnt_set As Features.Feature
    'Settings Variables
    Private sfrm As frm_settings
    ''' <summary>
    ''' Colour and font for the temporary point markers, copied from the settings form so the pick
    ''' loop can use them without reopening it.
    ''' </summary>
    Private tcol As frm_settings.colors
    Private tfont As frm_settings.fonts
    Private disp_supp As Boolean
    Private disp_temp As Boolean
    Private sng_click As Boolean
    'From Trial Library
    Private trial_inited As Boolean
    Private trial_ok As Boolean

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf unhandled
        ' Both handlers are registered before init_trial, so creating triallib.trial can already
        ' be resolved through resolver.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf resolver
        sess = Session.GetSession()
        ufs = UFSession.GetUFSession()
        wp = sess.Parts.Work
        fmt = "F4"
        Dim no_splash_machine As String = "HPX"
        Dim t As Threading.Thread = Nothing
        ' The splash runs on its own STA thread, since a Windows Forms form needs one, except on
        ' the machine named no_splash_machine.
        If My.Computer.Name <> no_splash_machine Then
            t = New Threading.Thread(AddressOf show_splash)
            ' The splash takes 250 fade steps and holds fully visible for 3000 ms; see
            ' show_splash.
            Dim args() As Object = {250, 3000}
            t.SetApartmentState(Threading.ApartmentState.STA)
            t.Start(args)
        End If
        If My.Computer.Name <> no_splash_machine Then
            ' The main thread waits roughly as long as the hold, then joins, so the form is only
            ' built further once the splash has closed.
            Threading.Thread.Sleep(3000)
            t.Join()
            Threading.Thread.Sleep(200)
        End If
        ' Every feature below is created in the work part, so nothing can proceed without one.
        If wp Is Nothing Then
            init_error = True
            Me.Text = "Tube from Points, No Part"
            MessageBox.Show("Please open a Part before using this Program", "No Work Part", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log("Please open a Part before using this Program")
        ElseIf wp.Preferences.Modeling.GetHistoryMode Then
            init_error = False
            Me.Text = "Tube from Points"
            sfrm = New frm_settings
            ' Initial colour and font come from the selected items of a fresh frm_settings
            ' instance. The three flags come straight from My.Settings.
            tcol = sfrm.cmb_col.SelectedItem
            tfont = sfrm.cmb_font.SelectedItem
            disp_supp = My.Settings.suppress_display
            disp_temp = My.Settings.Temp_line
            sng_click = My.Settings.single_click
        Else
            init_error = True
            Me.Text = "Session is not in History Mode"
            MessageBox.Show("Create or edit of a Feature needs History Mode," & vbLf & vbCr & "but Session is in History-Free Mode.", "Not in History Mode", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log("Create or edit of a Feature needs History Mode," & vbLf & vbCr & "but Session is in History-Free Mode.")
        End If

        ' Runs even when init_error is set; the form is then never shown.
        init_trial()

        If Not trial_ok Then
            ' With an expired trial, picking cannot start; the other controls stay enabled.
            btn_pnts.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the stored end date from the trial library. The parsed default date means no end date
    ''' has been stored: picking is allowed, and the first pick starts the trial. Otherwise the
    ''' remaining days are rounded up. An end date 2.3 days ahead gives 3 and is allowed. One half a
    ''' day past gives Ceiling(-0.5) = 0 and counts as expired.
    ''' </summary>
    Private Sub init_trial()

        Dim ctl As New triallib.trial
        Dim ed As DateTime = ctl.EndDate
        If ed = DateTime.Parse("01.01.0001 00:00:00") Then
            trial_inited = False
            trial_ok = True
            Exit Sub
        End If
        trial_inited = True
        Dim curr_date As DateTime = DateTime.Now
        Dim trial_days As Integer = CInt(Math.Ceiling(ed.Subtract(curr_date).TotalDays))
        If trial_days > 0 Then
            log(trial_days & " Days remain")
            trial_ok = True
        Else
            log("Program expired at " & ed.ToShortDateString)
            trial_ok = False
        End If

    End Sub
    'EVENT HANDLERS
    Private Function resolver(ByVal sender As Object, ByVal args As System.ResolveEventArgs) As System.Reflection.Assembly
        ' An assembly already loaded under exactly the requested full name is reused.
        For Each assem As System.Reflection.Assembly In My.Application.Info.LoadedAssemblies
            If assem.FullName = args.Name Then Return assem
        Next
        ' Requests for satellite resource assemblies of mscorlib, triallib and this program return
        ' Nothing, so the runtime continues with the neutral resources.
        If args.Name.StartsWith("mscorlib.resources,") Then
            Return Nothing
        ElseIf args.Name.StartsWith("triallib.resources, Version=1.0.0.0,") Then
            Return Nothing
        ElseIf args.Name.StartsWith("TubeFromPoints.resources, Version=1.0.0.0,") Then
            Return Nothing
        ElseIf args.Name.StartsWith("triallib, Version=1.0.0.0,") Then
            ' triallib itself is loaded from bytes embedded in the program's resources rather than
            ' from a file.
            Return System.Reflection.Assembly.Load(My.Resources.triallib)
        Else
            Console.WriteLine("Could not load " & args.Name)
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Logs each assembly as it loads, apart from those whose names start with the two prefixes
    ''' tested.
    ''' </summary>
    Private Sub loaded(ByVal sender As Object, ByVal e As System.AssemblyLoadEventArgs)
        If Not e.LoadedAssembly.FullName.StartsWith("System.Web, Version=") AndAlso Not e.LoadedAssembly.FullName.StartsWith("MIcrosoft.VisualStudio.Debugger.Runtime,") Then log("Loaded " & e.LoadedAssembly.FullName)
        For Each li As Object In lst_log.Items
            Dim a As String = li
        Next
    End Sub
    Private Sub unhandled(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
        ' Logs the sender and the full exception text, then the message alone; the cast assumes
        ' the exception object is an Exception.
        log("Unhandled Error from " & sender.ToString & ": " & e.ExceptionObject.ToString)
        Dim ex As Exception = e.ExceptionObject
        log(ex.Message)
    End Sub
    ''' <summary>
    ''' Entry point: the form is shown modeless and only when the constructor raised no init_error.
    ''' </summary>
    Public Shared Sub Main()
        Dim fm As New frm_main
        If (Not fm.init_error) Then
            fm.Show()
        End If
    End Sub
    Private Sub frm_main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Size and position come from the values saved in frm_main_FormClosing.
        Me.Size = My.Settings.size
        Me.Location = My.Settings.pos
    End Sub
    Private Sub frm_main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Returning to Normal before reading Location and Size stores the normal-state bounds
        ' instead of maximised or minimised ones.
        If Me.WindowState <> FormWindowState.Normal Then
            Me.WindowState = FormWindowState.Normal
        End If
        My.Settings.pos = Me.Location
        My.Settings.size = Me.Size
        My.Settings.Save()
    End Sub
    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_exit.Click
        Me.Close()
    End Sub
    Private Sub btn_clear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_clear.Click
        lst_log.Items.Clear()
    End Sub
    ''' <summary>
    ''' Reached from the button or directly at the end of btn_pnts_Click, with the points already in
    ''' pnts3d.
    ''' </summary>
    Private Sub btn_run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_run.Click
        If pnts3d.Count < 2 Then
            MessageBox.Show("A Minimum of 2 Points is required", "Not enough Points", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim diam_in, diam_out, rad As Double
        Dim succ As Boolean
        Dim prec As Double = 0.00000001
        Dim stat As Integer
        ' Walking backwards keeps RemoveAt from shifting indexes not yet visited. Points A, A', B
        ' with A' 1e-9 from A become A, B. The count check above runs before this pass.
        For idx As Integer = pnts3d.Count - 1 To 1 Step -1
            If p3diff(pnts3d(idx - 1), pnts3d(idx)) < prec Then
                pnts3d.RemoveAt(idx)
            End If
        Next
        ' Parsing follows the current culture, so the decimal separator must match the system
        ' settings.
        succ = Double.TryParse(txt_crvrad.Text, rad)
        If Not succ Then
            MessageBox.Show(txt_crvrad.Text & " is not a valid Radius", "Invalid Entry", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        succ = Double.TryParse(txt_diam_out.Text, diam_out)
        If Not succ Then
            MessageBox.Show(txt_diam_out.Text & " is not a valid Diameter", "Invalid Entry", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        succ = Double.TryParse(txt_diam_in.Text, diam_in)
        If Not succ Then
            MessageBox.Show(txt_diam_in.Text & " is not a valid Diameter", "Invalid Entry", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Equal diameters are rejected as well, so the wall thickness is always positive.
        If diam_out <= diam_in Then
            MessageBox.Show("Inner Diameter must be less than outer Diameter", "Invalid Entry", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' One visible mark covers every feature created below and is the mark DoUpdate processes
        ' at the end.
        udm = sess.SetUndoMark(Session.MarkVisibility.Visible, Me.Text)
        ' Display is switched off during creation when the setting asks for it, and switched back
        ' on after the update.
        If disp_supp Then ufs.Disp.SetDisplay(0)
        pnts = New List(Of Point)
        If chk_spline.Checked Then
            ' CreateSpline must come first, because CreatePSet reads spl_feat. The point-set
            ' entities, the spline poles, are then cast to Point one by one.
            spl_feat = CreateSpline()
            pnt_set = CreatePSet()
            pnts.AddRange(Array.ConvertAll(Of NXObject, Point)(pnt_set.GetEntities(), AddressOf NXObject2Point))
            pfeats = Nothing
        Else
            Dim p As Features.Feature
            For idx As Integer = 0 To pnts3d.Count - 1
                ' One point feature per location, named P1, P2, … from the running count of
                ' pfeats, which btn_pnts_Click emptied.
                p = PoiAssoCommonAbs(pnts3d(idx), "P" & pfeats.Count + 1)
                If p IsNot Nothing Then pfeats.Add(p)
                pnts.Add(p.GetEntities()(0))
            Next
            spl_feat = Nothing
            pnt_set = Nothing
        End If
        log(New String("-", 100))
        Dim l As Features.Feature = Nothing
        Dim line_name As String
        lfeats = New List(Of Features.Feature)
        For idx As Integer = 1 To pnts.Count - 1
            line_name = "LINE " & idx
            log("Creating " & line_name)
            Try
                l = LineAssoCommonAbs(pnts(idx - 1), pnts(idx), line_name)
                If l IsNot Nothing Then lfeats.Add(l)
            Catch exc As Exception
                log(exc.Message)
            End Try
        Next
        log(New String("-", 100))
        Dim a As Features.Feature = Nothing
        Dim arc_name As String
        afeats = New List(Of Features.Feature)
        ' One expression is shared by every arc through its name, so one edit of it changes all
        ' bend radii.
        Dim e_rad As Expression = wp.Expressions.CreateExpression("Number", rad.ToString)
        ' ARC k is tangent to lfeats(k-1) and lfeats(k). With four lines there are up to three
        ' arcs.
        For idx As Integer = 1 To lfeats.Count - 1
            arc_name = "ARC " & idx
            log("Creating " & arc_name)
            Try
                a = CreateArcBiTan(lfeats(idx - 1), lfeats(idx), e_rad, arc_name)
                If a IsNot Nothing Then afeats.Add(a)
            Catch exc As Exception
                log(exc.Message)
            End Try
        Next
        log(New String("-", 100))
        Dim tr As Features.Feature = Nothing
        Dim tr_name As String
        tfeats = New List(Of Features.Feature)
        Dim tr_arc(0 To 1) As Features.AssociativeArc
        ' Each line is bounded by the arc before it and the arc after it. With three lines and two
        ' arcs: TRIM 1 (none, ARC 1), TRIM 2 (ARC 1, ARC 2), TRIM 3 (ARC 2, none). A single line
        ' gets no bounds.
        For idx As Integer = 0 To lfeats.Count - 1
            tr_name = "TRIM " & idx + 1
            log("Trimming " & tr_name)
            If idx = 0 AndAlso idx = lfeats.Count - 1 Then
                tr_arc(0) = Nothing
                tr_arc(1) = Nothing
            ElseIf idx = 0 Then
                tr_arc(0) = Nothing
                tr_arc(1) = afeats(idx)
            ElseIf idx = lfeats.Count - 1 Then
                tr_arc(0) = afeats(idx - 1)
                tr_arc(1) = Nothing
            Else
                tr_arc(0) = afeats(idx - 1)
                tr_arc(1) = afeats(idx)
            End If
            Try
                tr = TrimLine(lfeats(idx), tr_arc(0), tr_arc(1), tr_name)
                If tr IsNot Nothing Then tfeats.Add(tr)
            Catch exc As Exception
                log(exc.Message)
            End Try
        Next
        log(New String("-", 100))
        log("Creating Tube")
        Try
            tube_feat = CreateTube(diam_out, diam_in, "Tube")
        Catch exc As Exception
            log(exc.Message)
        End Try
        log(New String("-", 100))
        log("Creating Feature Group")
        ' Members are added in creation order: spline, point set, points, lines, arcs, trims,
        ' tube. Only the lists that exist are included.
        Dim grp_name As String = "Tube from Points"
        Dim ar_tags As New List(Of Tag)
        Dim tgFeatGroup As Tag = Nothing
        Dim depth As Integer = -1
        Dim lst_feats As New List(Of Features.Feature)
        If spl_feat IsNot Nothing Then lst_feats.Add(spl_feat)
        If pnt_set IsNot Nothing Then lst_feats.Add(pnt_set)
        If pfeats IsNot Nothing Then lst_feats.AddRange(pfeats)
        If lfeats IsNot Nothing Then lst_feats.AddRange(lfeats)
        If afeats IsNot Nothing Then lst_feats.AddRange(afeats)
        If tfeats IsNot Nothing Then lst_feats.AddRange(tfeats)
        If tube_feat IsNot Nothing Then lst_feats.Add(tube_feat)
        For Each feat As Features.Feature In lst_feats
            ar_tags.Add(feat.Tag)
        Next
        ' The group is created from the tags, and then the same tags are set as its members.
        ufs.Modl.CreateSetOfFeature(grp_name, ar_tags.ToArray, ar_tags.Count, depth, tgFeatGroup)
        ufs.Modl.EditSetMembers(tgFeatGroup, ar_tags.ToArray, ar_tags.Count)
        log(New String("-", 100))
        ' A single update applies all the features created since the mark.
        stat = sess.UpdateManager.DoUpdate(udm)
        If disp_supp Then
            ufs.Disp.SetDisplay(1)
            ' After display is re-enabled, the work view is regenerated so the new geometry is
            ' drawn.
            ufs.Disp.RegenerateView(sess.Parts.Work.Views.WorkView.Tag)
        End If
    End Sub

    ''' <summary>
    ''' Converter for Array.ConvertAll; DirectCast throws if an entity is not a Point.
    ''' </summary>
    Private Function NXObject2Point(ByVal nxo As NXObject) As Point
        Return DirectCast(nxo, Point)
    End Function
    ''' <summary>
    ''' Builds an associative point set on the poles of the spline's first entity. With degree 1
    ''' these poles are the picked points. Every point of the set is then blanked, but it stays
    ''' usable as a line endpoint.
    ''' </summary>
    Private Function CreatePSet() As Features.Feature

        Dim pb As Features.PointSetBuilder = wp.Features.CreatePointSetBuilder(Nothing)
        pb.Associative = True
        pb.Type = Features.PointSetBuilder.Types.SplinePoints
        pb.SplinePointsBy = Features.PointSetBuilder.SplinePointsType.Poles
        Dim smr_col(0 To 0) As SelectionIntentRule
        smr_col(0) = wp.ScRuleFactory.CreateRuleCurveDumb({spl_feat.GetEntities()(0)})
        pb.SplineCollector.ReplaceRules(smr_col, False)
        Dim f As Features.Feature = pb.CommitFeature
        pb.Destroy()
        For Each v As DisplayableObject In f.GetEntities()
            v.Blank()
        Next

        Return f
    End Function
    ''' <summary>
    ''' A degree-1 studio spline defined by poles: one new Point per location in pnts3d, in pick
    ''' order. The result is a polyline whose poles are exactly the picked points.
    ''' </summary>
    Private Function CreateSpline() As Features.Feature

        Dim bu As Features.StudioSplineBuilder = wp.Features.CreateStudioSplineBuilder(Nothing)
        bu.Associative = True
        bu.SplineMethod = Features.StudioSplineBuilder.Method.Poles
        bu.Degree = 1
        Dim cons As New List(Of Features.GeometricConstraintData)
        Dim gd As Features.GeometricConstraintData
        For idx As Integer = 0 To pnts3d.Count - 1
            gd = bu.ConstraintManager.CreateGeometricConstraintData()
            gd.Point = wp.Points.CreatePoint(pnts3d(idx))
            cons.Add(gd)
        Next
        bu.ConstraintManager.SetContents(cons.ToArray)
        Dim f As Features.Feature = bu.CommitFeature
        bu.Destroy()
        Return f
    End Function
    ''' <summary>
    ''' Euclidean distance between two points; for (0,0,0) and (1,2,2) it is 3.
    ''' </summary>
    Private Function p3diff(ByVal p1 As Point3d, ByVal p2 As Point3d) As Double
        Return Math.Sqrt((p2.X - p1.X) ^ 2 + (p2.Y - p1.Y) ^ 2 + (p2.Z - p1.Z) ^ 2)
    End Function
    ''' <summary>
    ''' Trims a line with up to two arcs as bounds and blanks the input curve, so only the trimmed
    ''' curve shows. The point passed with the curve is the line's start point, or its end point
    ''' when there is no first arc. Any failure in CommitFeature reaches the caller's Try.
    ''' </summary>
    Private Function TrimLine(ByVal l As Features.AssociativeLine, ByVal a1 As Features.AssociativeArc, ByVal a2 As Features.AssociativeArc, ByVal name As String) As Features.Feature
        Dim b As Features.TrimCurve = Nothing
        Dim tb As Features.TrimCurveBuilder = wp.Features.CreateTrimCurveBuilder(b)
        tb.CurveEndOption = Features.TrimCurveBuilder.CurveEndOptions.Section
        tb.InteresectionDirectionOption = Features.TrimCurveBuilder.InteresectionDirectionOptions.ShortestDistance
        Dim sect_line As Line = l.GetEntities()(0)
        Dim line_point As Point3d = sect_line.StartPoint
        If a1 Is Nothing Then line_point = sect_line.EndPoint
        Dim sel As Boolean = tb.CurveList.Add(l.GetEntities()(0), Nothing, line_point)
        Dim ln_col(0 To 0) As Curve
        ln_col(0) = sect_line
        Dim smr_col(0 To 0) As SelectionIntentRule
        smr_col(0) = wp.ScRuleFactory.CreateRuleCurveDumb(ln_col)
        tb.CurvesToTrim.AddToSection(smr_col, sect_line, Nothing, Nothing, sect_line.StartPoint, Section.Mode.Create, False)
        If a1 IsNot Nothing Then tb.FirstBoundingObject.Add(a1.GetEntities()(0))
        If a2 IsNot Nothing Then tb.SecondBoundingObject.Add(a2.GetEntities()(0))
        tb.CurveOptions.InputCurveOption = GeometricUtilities.CurveOptions.InputCurve.Blank
        Dim vld As Boolean = tb.Validate
        Dim f As Features.Feature = tb.CommitFeature
        tb.Destroy()
        f.SetName(name)
        Return f
    End Function
    ''' <summary>
    ''' Builds an arc tangent to both lines whose radius is bound to rad_exp by name. The tangent
    ''' help points are ln1's end and ln2's start, the corner the lines share. The zone point is the
    ''' midpoint of ln1's start and ln2's end. For (0,0,0)-(10,0,0) followed by (10,0,0)-(10,10,0),
    ''' that gives (5,5,0), inside the corner, which selects that arc among the possible tangent
    ''' ones.
    ''' </summary>
    Private Function CreateArcBiTan(ByRef l1 As Features.AssociativeLine, ByVal l2 As Features.AssociativeLine, ByVal rad_exp As Expression, ByVal name As String) As Features.Feature
        Dim b As Features.AssociativeArc = Nothing
        Dim ab As Features.AssociativeArcBuilder = wp.BaseFeatures.CreateAssociativeArcBuilder(b)
        ab.Radius.RightHandSide = rad_exp.Name
        ab.Type = Features.AssociativeArcBuilder.Types.ThreePointArc
        ab.Limits.StartLimit.LimitOption = GeometricUtilities.CurveExtendData.LimitOptions.AtPoint
        ab.Limits.StartLimit.Distance.RightHandSide = "0"
        ab.Limits.EndLimit.LimitOption = GeometricUtilities.CurveExtendData.LimitOptions.AtPoint
        ab.Limits.EndLimit.Distance.RightHandSide = "0"
        ab.StartPointOptions = Features.AssociativeArcBuilder.StartOption.Tangent
        ab.EndPointOptions = Features.AssociativeArcBuilder.EndOption.Tangent
        ab.MidPointOptions = Features.AssociativeArcBuilder.MidOption.Radius
        Dim ln1, ln2 As Line
        ln1 = l1.GetEntities()(0)
        ln2 = l2.GetEntities()(0)
        ab.ZonePoint = New Point3d((ln1.StartPoint.X + ln2.EndPoint.X) / 2, (ln1.StartPoint.Y + ln2.EndPoint.Y) / 2, (ln1.StartPoint.Z + ln2.EndPoint.Z) / 2)
        ab.StartTangent.SetValue(ln1, Nothing, ln1.EndPoint)
        ab.EndTangent.SetValue(ln2, Nothing, ln2.StartPoint)
        Dim vld As Boolean = ab.Validate
        Dim f As Features.Feature = ab.CommitFeature
        ab.Destroy()
        f.SetName(name)
        Return f
    End Function
    Private Function CreateTube(ByVal d_out As Double, ByVal d_in As Double, ByVal name As String) As Features.Feature
        Dim b As Features.Tube = Nothing
        Dim tb As Features.TubeBuilder = wp.Features.CreateTubeBuilder(b)
        ' The diameters are written as text of the parsed doubles, so the tube keeps the numbers,
        ' not a link to the text boxes.
        tb.OuterDiameter.RightHandSide = d_out.ToString
        tb.InnerDiameter.RightHandSide = d_in.ToString
        ' The path follows the centreline: each line, as its trim where one was built, then the arc
        ' after it, since afeats(k) sits between lfeats(k) and lfeats(k+1).
        Dim path As New List(Of Curve)
        For idx As Integer = 0 To lfeats.Count - 1
            Dim tr_name As String = "TRIM " & idx + 1
            ' A line whose trim failed is used untrimmed, so the path still covers every line.
            Dim tr As Features.Feature = tfeats.Find(Function(t) t.Name = tr_name)
            If tr Is Nothing Then tr = lfeats(idx)
            path.Add(tr.GetEntities()(0))
            ' The arc is added only while arcs remain, so no arc follows the last line.
            If idx < afeats.Count Then path.Add(afeats(idx).GetEntities()(0))
        Next
        ' The first path curve must be a Line for this cast; its start point seeds the section at
        ' the first picked end.
        Dim sect_line As Line = path(0)
        Dim smr_col(0 To 0) As SelectionIntentRule
        smr_col(0) = wp.ScRuleFactory.CreateRuleCurveDumb(path.ToArray)
        tb.PathSection.AddToSection(smr_col, sect_line, Nothing, Nothing, sect_line.StartPoint, Section.Mode.Create, False)
        Dim f As Features.Feature = tb.CommitFeature
        tb.Destroy()
        f.SetName(name)
        Return f
    End Function
    ''' <summary>
    ''' Builds an associative line between two new points derived from sp and ep, updated within
    ''' modeling, so the line follows those points.
    ''' </summary>
    Private Function LineAssoCommonAbs(ByVal sp As Point, ByVal ep As Point, ByVal name As String) As Features.Feature
        Dim lb As Features.AssociativeLineBuilder
        Dim b As Features.AssociativeLine = Nothing
        lb = wp.BaseFeatures.CreateAssociativeLineBuilder(b)
        lb.StartPoint.Value = wp.Points.CreatePoint(sp, Nothing, SmartObject.UpdateOption.WithinModeling)
        lb.StartPointOptions = Features.AssociativeLineBuilder.StartOption.Point
        lb.EndPoint.Value = wp.Points.CreatePoint(ep, Nothing, SmartObject.UpdateOption.WithinModeling)
        lb.EndPointOptions = Features.AssociativeLineBuilder.EndOption.Point
        Dim vflg As Boolean = lb.Validate
        Dim f As Features.Feature = lb.CommitFeature
        lb.Destroy()
        f.SetName(name)
        Return f
    End Function
    Private Sub btn_pnts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pnts.Click
        ' On first use the trial end is set to 90 days ahead and read back. A read-back of the
        ' default date means the date could not be kept, and picking is refused.
        If Not trial_inited Then
            If trial_ok Then
                Dim ctl As New triallib.trial
                Dim ed As DateTime = DateTime.Now.AddDays(90)
                ctl.EndDate = ed
                ed = ctl.EndDate
                If ed = DateTime.Parse("01.01.0001 00:00:00") Then
                    btn_pnts.Enabled = False
                    log("Trial Period is over.")
                    Exit Sub
                Else
                    trial_inited = True
                    log("Program initialized")
                    log(New String("-", 100))
                End If
            Else
                btn_pnts.Enabled = False
            End If
        End If
        ' The inputs are locked while the NX point dialogs run, and released after the build.
        set_ui(False)
        Dim loc(0 To 2) As Double
        Dim cnt_str As String = "Enter Point Location"
        Dim res As PickPointResult
        Dim pres As PointConstructResult
        Dim bpt As Boolean
        Dim dec_cnt As Integer = 8
        pnts3d = New List(Of Point3d)
        pfeats = New List(Of Features.Feature)
        Dim view_tg As Tag = wp.Views.WorkView.Tag
        Dim nxcol As UFObj.DispProps
        Dim ptmk(0 To 1)() As Double
        ' The colour name is turned into a System.Drawing colour and then into the closest NX
        ' colour index.
        nxcol.color = get_nx_col(Color.FromName(tcol.ToString))
        nxcol.font = tfont
        Do
            If sng_click Then
                res = PointSubFunction(cnt_str, loc)
                If res = PickPointResult.Position_Returned Then bpt = True
            Else
                pres = PointConstruct(cnt_str, loc)
                If pres = PointConstructResult.OK Then bpt = True
            End If
            ' Picking stops on either exit: bpt still False, or a rounded location that is already
            ' in pnts3d. Picking an existing point again therefore ends input.
            If Not bpt Then Exit Do
            ' Rounding to 8 decimals makes Contains compare equal for repeat picks that differ
            ' only by noise below that precision.
            Dim p As New Point3d(Math.Round(loc(0), dec_cnt), Math.Round(loc(1), dec_cnt), Math.Round(loc(2), dec_cnt))
            If pnts3d.Contains(p) Then Exit Do
            pnts3d.Add(p)
            log("Creating Point " & pnts3d.Count & " at " & p.X.ToString(fmt) & ", " & p.Y.ToString(fmt) & ", " & p.Z.ToString(fmt))
            If disp_temp Then
                ' The whole temporary polyline is drawn again on each pick: the first marker, then
                ' each segment with its end marker.
                ufs.Disp.DisplayTemporaryPoint(view_tg, UFDisp.ViewType.UseWorkView, New Double(0 To 2) {pnts3d(0).X, pnts3d(0).Y, pnts3d(0).Z}, nxcol, UFDisp.PolyMarker.Plus)
                If pnts3d.Count > 1 Then
                    For idx As Integer = 1 To pnts3d.Count - 1
                        ptmk(0) = {pnts3d(idx - 1).X, pnts3d(idx - 1).Y, pnts3d(idx - 1).Z}
                        ptmk(1) = {pnts3d(idx).X, pnts3d(idx).Y, pnts3d(idx).Z}
                        ufs.Disp.DisplayTemporaryLine(view_tg, UFDisp.ViewType.UseWorkView, ptmk(0), ptmk(1), nxcol)
                        ufs.Disp.DisplayTemporaryPoint(view_tg, UFDisp.ViewType.UseWorkView, ptmk(1), nxcol, UFDisp.PolyMarker.Plus)
                    Next
                End If
            End If
        Loop
        ' Building starts directly with the collected points; a Nothing sender is not read there.
        btn_run_Click(Nothing, New EventArgs)
        set_ui(True)
    End Sub
    ''' <summary>
    ''' Both type entries and the count are zero. The integer status comes back as PickPointResult.
    ''' If the call throws, the message is logged and 0 is returned, which matches no member.
    ''' </summary>
    Private Function PointSubFunction(ByVal mess As String, ByRef loc() As Double) As PickPointResult
        Dim typs(0 To 1) As Integer
        typs(0) = 0
        typs(1) = 0
        Dim cnt As Integer = 0
        Dim pres As Integer
        Try
            pres = ufs.Ui.PointSubfunction(mess, typs, cnt, loc)
        Catch exc As Exception
            log(exc.Message)
        End Try
        Return pres
    End Function
    ''' <summary>
    ''' Uses the inferred point method and maps the three known status codes. Any other code leaves
    ''' r at 0, which callers do not treat as OK.
    ''' </summary>
    Private Function PointConstruct(ByVal mess As String, ByRef loc() As Double) As PointConstructResult
        Dim typ As UFUi.PointBaseMethod = UFUi.PointBaseMethod.PointInferred
        Dim pres As Integer
        Dim pnt_tag As Tag
        ufs.Ui.PointConstruct(mess, typ, pnt_tag, loc, pres)
        Dim r As PointConstructResult
        Select Case pres
            Case PointConstructResult.OK
                r = PointConstructResult.OK
            Case PointConstructResult.Cancel
                r = PointConstructResult.Cancel
            Case PointConstructResult.Back
                r = PointConstructResult.Back
        End Select
        Return r
    End Function
    ''' <summary>
    ''' Values are compared directly against the integer status of the point-construct call.
    ''' </summary>
    Private Enum PointConstructResult
        OK = 3
        Cancel = 2
        Back = 1
    End Enum
    ''' <summary>
    ''' Values are compared against the integer status returned by the point subfunction call.
    ''' </summary>
    Private Enum PickPointResult
        Back = 1
        Cancel = 2
        Position_Returned = 5
        No_Active_Part = 7
        Disallowed_state_unable_to_bring_up_dialog = 8
    End Enum
    ''' <summary>
    ''' Each coordinate becomes a system expression and then a length scalar, so the point's
    ''' position is held in editable expressions. The point is then wrapped in a point feature named
    ''' Name. Coordinate text follows the current culture.
    ''' </summary>
    Private Function PoiAssoCommonAbs(ByVal coords As Point3d, ByVal Name As String) As Features.Feature
        Dim nx_xpr_x As Expression = wp.Expressions.CreateSystemExpression(coords.X.ToString)
        Dim nx_xpr_y As Expression = wp.Expressions.CreateSystemExpression(coords.Y.ToString)
        Dim nx_xpr_z As Expression = wp.Expressions.CreateSystemExpression(coords.Z.ToString)
        Dim sclX As Scalar = wp.Scalars.CreateScalarExpression(nx_xpr_x, Scalar.DimensionalityType.Length, SmartObject.UpdateOption.WithinModeling)
        Dim sclY As Scalar = wp.Scalars.CreateScalarExpression(nx_xpr_y, Scalar.DimensionalityType.Length, SmartObject.UpdateOption.WithinModeling)
        Dim sclZ As Scalar = wp.Scalars.CreateScalarExpression(nx_xpr_z, Scalar.DimensionalityType.Length, SmartObject.UpdateOption.WithinModeling)
        Dim p As Point = wp.Points.CreatePoint(sclX, sclY, sclZ, SmartObject.UpdateOption.WithinModeling)
        p.SetVisibility(SmartObject.VisibilityOption.Visible)
        Dim pfb As Features.PointFeatureBuilder = wp.BaseFeatures.CreatePointFeatureBuilder(Nothing)
        pfb.Point = p
        Dim f As Features.Feature = pfb.CommitFeature
        pfb.Destroy()
        f.SetName(Name)
        Return f
    End Function
    ''' <summary>
    ''' Same as PoiAssoCommonAbs, but the coordinates are taken in the WCS. It also sets its own
    ''' undo mark in udm and updates at once. Any nonzero update result returns Nothing.
    ''' </summary>
    Private Function PoiAssoCommonRel(ByVal coords() As Double, ByVal name As String) As Features.Feature
        Dim dum As Integer
        udm = sess.SetUndoMark(Session.MarkVisibility.Visible, name)

        Dim wcs As NXOpen.CartesianCoordinateSystem = wp.WCS.CoordinateSystem
        Dim nx_xpr_x As Expression = wp.Expressions.CreateSystemExpression(coords(0).ToString)
        Dim nx_xpr_y As Expression = wp.Expressions.CreateSystemExpression(coords(1).ToString)
        Dim nx_xpr_z As Expression = wp.Expressions.CreateSystemExpression(coords(2).ToString)
        Dim sclX As Scalar = wp.Scalars.CreateScalarExpression(nx_xpr_x, Scalar.DimensionalityType.Length, SmartObject.UpdateOption.WithinModeling)
        Dim sclY As Scalar = wp.Scalars.CreateScalarExpression(nx_xpr_y, Scalar.DimensionalityType.Length, SmartObject.UpdateOption.WithinModeling)
        Dim sclZ As Scalar = wp.Scalars.CreateScalarExpression(nx_xpr_z, Scalar.DimensionalityType.Length, SmartObject.UpdateOption.WithinModeling)
        Dim p As Point = wp.Points.CreatePoint(wcs, sclX, sclY, sclZ, SmartObject.UpdateOption.WithinModeling)
        p.SetVisibility(SmartObject.VisibilityOption.Visible)
        Dim pfb As Features.PointFeatureBuilder = wp.BaseFeatures.CreatePointFeatureBuilder(Nothing)
        pfb.Point = p
        Dim f As Features.Feature = pfb.CommitFeature
        pfb.Destroy()

        p.SetName(name)
        f.SetName(name)

        dum = sess.UpdateManager.DoUpdate(udm)


        If dum <> 0 Then
            'Failure
            Return Nothing
        End If

        Return f
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub set_ui(ByVal enable As Boolean)
        If enable Then
            txt_crvrad.Enabled = True
            txt_diam_in.Enabled = True
            txt_diam_out.Enabled = True
            btn_exit.Enabled = True
            btn_pnts.Enabled = True
            chk_spline.Enabled = True
            ufs.Ui.UnlockUgAccess(1)

        Else
            txt_crvrad.Enabled = False
            txt_diam_in.Enabled = False
            txt_diam_out.Enabled = False
            btn_exit.Enabled = False
            btn_pnts.Enabled = False
            chk_spline.Enabled = False
            ufs.Ui.LockUgAccess(1)
        End If
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub log(ByVal msg As String)
        lst_log.Items.Add(msg)
        lst_log.TopIndex = lst_log.Items.Count - 1
        System.Windows.Forms.Application.DoEvents()
    End Sub
    'DECLARATIONS
    Public Shared Function GetUnloadOption(ByVal dummy As String) As Integer
        Return 2
    End Function
    ''' <summary>
    ''' For each entry of frm_settings.colors, asks for two points and draws a temporary line with
    ''' end markers in that colour. It then draws one 100-unit line for each colour number 0 to 216,
    ''' line c at x = 5c.
    ''' </summary>
    Private Sub btn_test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_test.Click
        udm = sess.SetUndoMark(Session.MarkVisibility.Visible, "Test")
        Dim am_name As String = ""
        Dim vil(0 To 2) As Double
        Dim visp() As Double = {100, 100, 0}
        Dim vosp() As Double = {200, 150, 50}
        Dim disp_props As UFObj.DispProps
        Dim view_tg As Tag = wp.Views.WorkView.Tag
        set_ui(False)
        am_name = ""
        vil = {0, 0, 0}
        Try
            For Each v As frm_settings.colors In [Enum].GetValues(GetType(frm_settings.colors))
                disp_props.color = get_nx_col(Color.FromName(v.ToString))
                log("Color " & Color.FromName(v.ToString).Name)
                PointSubFunction("Enter Start Point Location", visp)
                PointSubFunction("Enter End Point Location", vosp)
                ufs.Disp.DisplayTemporaryLine(view_tg, UFDisp.ViewType.UseWorkView, visp, vosp, disp_props)
                ufs.Disp.DisplayTemporaryPoint(view_tg, UFDisp.ViewType.UseWorkView, visp, disp_props, UFDisp.PolyMarker.Plus)
                ufs.Disp.DisplayTemporaryPoint(view_tg, UFDisp.ViewType.UseWorkView, vosp, disp_props, UFDisp.PolyMarker.Plus)
            Next
        Catch exc As Exception
            log(exc.Message)
        End Try
        visp = {0, 0, 0}
        vosp = {0, 100, 0}
        Try
            For c_num As Integer = 0 To 216
                log("Color Number " & c_num)
                disp_props.color = c_num
                ufs.Disp.DisplayTemporaryLine(view_tg, UFDisp.ViewType.UseWorkView, visp, vosp, disp_props)
                visp(0) += 5
                vosp(0) += 5
            Next
        Catch exc As Exception
        End Try
        set_ui(True)
        sess.UpdateManager.DoUpdate(udm)
    End Sub
    ''' <summary>
    ''' Scales RGB to 0..1 and asks NX for the closest palette index. Red (255,0,0) becomes {1,0,0}.
    ''' An unknown name from Color.FromName has all components zero and maps like black.
    ''' </summary>
    Private Function get_nx_col(ByVal drcol As Color) As Integer
        Dim nxcol As Integer
        Dim col(0 To 2) As Double
        col = {drcol.R / 255, drcol.G / 255, drcol.B / 255}
        ufs.Disp.AskClosestColor(0, col, 1, nxcol)
        Return nxcol
    End Function
    Private Sub txt_crvrad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_diam_in.KeyDown, txt_diam_out.KeyDown, txt_crvrad.KeyDown
        ' Enter is swallowed in the three numeric boxes, so it is not passed on as a key press.
        If e.KeyCode = Keys.Enter Then e.SuppressKeyPress = True
    End Sub
    Private Sub btn_about_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_about.Click
        Dim frm As New frm_about
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Fades the splash in and out on its own thread. cnt runs from -(ms-1) to ms-10, and fr = 1 -
    ''' |cnt|/ms rises to 1 at cnt = 0, where it holds for iar(1) ms, then falls. With ms = 250, cnt
    ''' = -125 gives fr 0.5 and opacity 0.499; the last step gives 0.04.
    ''' </summary>
    Private Sub show_splash(ByVal args As Object)
        Dim args_ar As Array = DirectCast(args, Array)
        Dim ms, cnt As Integer
        Dim iar(0 To args_ar.Length - 1) As Integer
        For Each obj As Object In args_ar
            iar(cnt) = obj
            cnt += 1
        Next
        Dim sf As New start_info
        ms = iar(0)
        sf.Opacity = 0
        sf.Show()
        Dim fr As Double
        For cnt = 0 - ms + 1 To ms - 10
            fr = Math.Round(1 - Math.Abs(cnt / ms), 3)
            sf.Opacity = fr - 0.001
            Application.DoEvents()
            If fr = 1 Then
                Threading.Thread.Sleep(iar(1))
            End If
            Threading.Thread.Sleep(1)
        Next
        sf.Close()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' All five values are reloaded from the dialog after it closes, however it was closed;
    ''' My.Settings is not written here.
    ''' </summary>
    Private Sub btn_settings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_settings.Click
        sfrm = New frm_settings
        sfrm.ShowDialog()
        tcol = sfrm.cmb_col.SelectedItem
        tfont = sfrm.cmb_font.SelectedItem
        disp_supp = sfrm.chk_supp.Checked
        disp_temp = sfrm.chk_temp.Checked
        sng_click = sfrm.chk_single.Checked
    End Sub
End Class
