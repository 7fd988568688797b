' Stands in for NX Open's UF wrappers (Siemens NX), with only the calls that TubeFromPoints makes.
' It is not NX: display calls print a line each, and the point dialog reads a line of standard
' input.
Imports System.Globalization

Namespace UF

    Public Class UFSession
        Private Shared the_session As UFSession
        Public ReadOnly Property Disp As New UFDisp
        Public ReadOnly Property Modl As New UFModl
        Public ReadOnly Property Ui As New UFUi
        Public Shared Function GetUFSession() As UFSession
            If the_session Is Nothing Then the_session = New UFSession
            Return the_session
        End Function
    End Class

    Public Class UFObj
        Public Structure DispProps
            Public color As Integer
            Public font As Integer
        End Structure
    End Class

    Public Class UFDisp
        Public Enum ViewType
            UseWorkView
        End Enum
        Public Enum PolyMarker
            Plus
        End Enum
        Public Sub SetDisplay(ByVal display_flag As Integer)
            Console.WriteLine("Display " & display_flag)
        End Sub
        Public Sub RegenerateView(ByVal view As Tag)
            Console.WriteLine("Regenerate view " & view)
        End Sub
        Public Sub DisplayTemporaryPoint(ByVal view As Tag, ByVal view_type As ViewType, ByVal coords() As Double, ByVal props As UFObj.DispProps, ByVal marker As PolyMarker)
            Console.WriteLine("Temporary point " & text(coords) & " color " & props.color & " font " & props.font)
        End Sub
        Public Sub DisplayTemporaryLine(ByVal view As Tag, ByVal view_type As ViewType, ByVal start_coords() As Double, ByVal end_coords() As Double, ByVal props As UFObj.DispProps)
            Console.WriteLine("Temporary line " & text(start_coords) & " to " & text(end_coords) & " color " & props.color & " font " & props.font)
        End Sub
        ''' <summary>The nearest colour of a 216-colour cube, 6 levels a channel, numbered from 1.</summary>
        Public Sub AskClosestColor(ByVal color_model As Integer, ByVal color_values() As Double, ByVal color_metric As Integer, ByRef color_num As Integer)
            color_num = 1 + 36 * CInt(color_values(0) * 5) + 6 * CInt(color_values(1) * 5) + CInt(color_values(2) * 5)
        End Sub
        Private Function text(ByVal coords() As Double) As String
            Return New Point3d(coords(0), coords(1), coords(2)).ToString
        End Function
    End Class

    Public Class UFModl
        Public Sub CreateSetOfFeature(ByVal name As String, ByVal features() As Tag, ByVal number_of_features As Integer, ByVal hide_state As Integer, ByRef feature_set As Tag)
            Dim g As New FeatureGroup
            g.SetName(name)
            g.members = features.Take(number_of_features).ToArray
            Session.GetSession().Parts.Work.group_list.Add(g)
            feature_set = g.Tag
        End Sub
        Public Sub EditSetMembers(ByVal feature_set As Tag, ByVal features() As Tag, ByVal number_of_features As Integer)
            Session.GetSession().Parts.Work.group_list.Find(Function(g) g.Tag = feature_set).members = features.Take(number_of_features).ToArray
        End Sub
    End Class

    Public Class UFUi
        Public Enum PointBaseMethod
            PointInferred
        End Enum
        Public Sub LockUgAccess(ByVal lock_flag As Integer)
        End Sub
        Public Sub UnlockUgAccess(ByVal lock_flag As Integer)
        End Sub
        ''' <summary>Answers 5 for a position, 2 for cancel.</summary>
        Public Function PointSubfunction(ByVal message As String, ByVal types() As Integer, ByVal count As Integer, ByVal loc() As Double) As Integer
            Return If(read_point("Point Subfunction: " & message, loc), 5, 2)
        End Function
        ''' <summary>Responds 3 (OK) for a position, 2 for cancel.</summary>
        Public Sub PointConstruct(ByVal message As String, ByRef base_method As PointBaseMethod, ByRef point_tag As Tag, ByVal base_pt() As Double, ByRef response As Integer)
            response = If(read_point("Point Constructor: " & message, base_pt), 3, 2)
        End Sub
        ''' <summary>
        ''' Stands in for NX's point dialogs: prints the prompt and reads one line of three numbers,
        ''' separated by blanks or commas. Anything else, an empty line or the end of input cancels.
        ''' </summary>
        Private Function read_point(ByVal prompt As String, ByVal loc() As Double) As Boolean
            Console.WriteLine(prompt)
            Dim line As String = Console.ReadLine()
            If line Is Nothing Then Return False
            Dim words() As String = line.Split({" "c, ","c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            Dim v(0 To 2) As Double
            If words.Length <> 3 Then Return False
            For idx As Integer = 0 To 2
                If Not Double.TryParse(words(idx), NumberStyles.Float, CultureInfo.InvariantCulture, v(idx)) Then Return False
            Next
            v.CopyTo(loc, 0)
            Return True
        End Function
    End Class

End Namespace
