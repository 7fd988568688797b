Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The host's side of a test run inside the program's AppDomain: besides starting the program as
''' nx_host does, it types the points, answers the program's dialogs and message boxes, and reads
''' back its window and what NX printed.
''' </summary>
Public Class program_run
    Inherits host_session

    ''' <summary>
    ''' Receives everything written to Console in this AppDomain once the constructor redirects it;
    ''' printed() reads and then empties it.
    ''' </summary>
    Private ReadOnly output As New IO.StringWriter
    ''' <summary>
    ''' Texts of the dialogs the timer answered, in the order answered; answered() hands them over
    ''' and empties the list.
    ''' </summary>
    Private ReadOnly shown As New List(Of String)
    ''' <summary>
    ''' A Tick-driven timer is handled on the message loop, so its ticks also come while a dialog's
    ''' own message loop blocks the call that opened it.
    ''' </summary>
    Private WithEvents dialogs As New Timer With {.Interval = 50}
    ' What the next Settings dialog is given: colour, font, temporary display, single click, OK.
    Private settings_choice() As Object

    ''' <summary>
    ''' Output is captured and the timer started before any other call, so nothing printed or shown
    ''' early is missed.
    ''' </summary>
    Public Sub New()
        Console.SetOut(output)
        dialogs.Start()
    End Sub

    Private Function window() As Form
        Return Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(f) f.Name = "frm_main")
    End Function

    ''' <summary>
    ''' Searches child controls at every depth; with no match the (0) index throws, and of several
    ''' matches the first is used.
    ''' </summary>
    Private Function find(ByVal f As Form, ByVal name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    Public Function has_window() As Boolean
        Return window() IsNot Nothing
    End Function

    Public Function title() As String
        Return window().Text
    End Function

    Public Function texts(ByVal ParamArray names() As String) As String()
        Return names.Select(Function(n) find(window(), n).Text).ToArray
    End Function

    ''' <summary>
    ''' Takes name, text pairs: ("txt_crvrad", "7", "txt_diam_out", "30") sets two boxes; an odd
    ''' count makes the last index run past the array.
    ''' </summary>
    Public Sub set_texts(ByVal ParamArray name_text() As String)
        For idx As Integer = 0 To name_text.Length - 1 Step 2
            find(window(), name_text(idx)).Text = name_text(idx + 1)
        Next
    End Sub

    Public Sub use_spline(ByVal checked As Boolean)
        DirectCast(find(window(), "chk_spline"), CheckBox).Checked = checked
    End Sub

    Public Function points_enabled() As Boolean
        Return find(window(), "btn_pnts").Enabled
    End Function

    Public Property bounds As Rectangle
        Get
            Return window().Bounds
        End Get
        Set(ByVal value As Rectangle)
            window().Bounds = value
        End Set
    End Property

    ''' <summary>Clicks Points with these lines typed for the point dialog.</summary>
    Public Sub pick(ByVal ParamArray lines() As String)
        ' Input is set before the click because the point dialog reads it during that click; every
        ' line ends with a line feed, the last included.
        Console.SetIn(New IO.StringReader(String.Join(vbLf, lines) & vbLf))
        click("btn_pnts")
    End Sub

    Public Sub click(ByVal name As String)
        DirectCast(find(window(), name), Button).PerformClick()
    End Sub

    Public Function log() As String()
        Return DirectCast(find(window(), "lst_log"), ListBox).Items.Cast(Of String).ToArray
    End Function

    ''' <summary>What NX printed since the last call.</summary>
    Public Function printed() As String()
        ' Blank lines are dropped, and clearing the buffer makes the next call return only later
        ' output.
        Dim lines() As String = output.ToString.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        output.GetStringBuilder.Clear()
        Return lines
    End Function

    ''' <summary>The message boxes and dialogs answered since the last call.</summary>
    Public Function answered() As String()
        answered = shown.ToArray
        shown.Clear()
    End Function

    Public Sub choose_settings(ByVal color As String, ByVal font As String, ByVal temp As Boolean, ByVal single_click As Boolean, ByVal ok As Boolean)
        settings_choice = {color, font, temp, single_click, ok}
    End Sub

    Private Sub dialogs_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles dialogs.Tick
        ' The open forms are copied first because closing one changes the collection being walked.
        For Each f As Form In Application.OpenForms.OfType(Of Form).ToList
            If TypeName(f) = "MessageBoxForm" Then
                shown.Add(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                f.Close()
            ElseIf f.Name = "frm_about" Then
                shown.Add(find(f, "lbl_title").Text & ", " & find(f, "lbl_version").Text)
                DirectCast(find(f, "btn_ok"), Button).PerformClick()
            ElseIf f.Name = "frm_settings" Then
                Dim col As ComboBox = find(f, "cmb_col"), font As ComboBox = find(f, "cmb_font")
                ' The shown colour and font are recorded before the choice replaces them, so a
                ' dialog showing Yellow and dashed records "Yellow, dashed" even when Red is
                ' chosen.
                shown.Add(col.Text & ", " & font.Text)
                ' Without a choice the shown colour and font are kept, both boxes are cleared and
                ' Cancel is pressed; a choice is used once, then cleared.
                Dim c() As Object = If(settings_choice, {col.Text, font.Text, False, False, False})
                settings_choice = Nothing
                ' Items are matched by name, so a name not in the list makes First throw.
                col.SelectedItem = col.Items.Cast(Of Object).First(Function(i) i.ToString = c(0))
                font.SelectedItem = font.Items.Cast(Of Object).First(Function(i) i.ToString = c(1))
                DirectCast(find(f, "chk_temp"), CheckBox).Checked = c(2)
                DirectCast(find(f, "chk_single"), CheckBox).Checked = c(3)
                DirectCast(find(f, If(c(4), "btn_ok", "btn_cancel")), Button).PerformClick()
            End If
        Next
    End Sub

    Public Property trial_end As Date
        Get
            ' Each get and set works on a new trial object, so no value is held in this class.
            Return New triallib.trial().EndDate
        End Get
        Set(ByVal value As Date)
            Dim t As New triallib.trial
            t.EndDate = value
        End Set
    End Property

    Public Function trial_message(ByVal lng As String, ByVal nr As Integer) As String
        Return triallib.trial.Messages(lng, nr)
    End Function
End Class
