' Stands in for NX Open, the API of Siemens NX, with only the members that TubeFromPoints calls.
' It is not NX: it keeps what the program builds and prints it on UpdateManager.DoUpdate.
Imports System.Globalization

Public Enum Tag As Integer
    Null = 0
End Enum

Public Structure Point3d
    Public X, Y, Z As Double
    Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
        Me.X = x
        Me.Y = y
        Me.Z = z
    End Sub
    Public Overrides Function ToString() As String
        Return String.Format(CultureInfo.InvariantCulture, "({0}, {1}, {2})", X, Y, Z)
    End Function
End Structure

Public Class Session
    Private Shared the_session As Session
    Public ReadOnly Property Parts As New PartCollection
    Public ReadOnly Property UpdateManager As New Update
    Public Enum MarkVisibility
        Visible
    End Enum
    ''' <summary>Remembers how many features and groups the work part had.</summary>
    Public Class UndoMarkId
        Friend part As Part
        Friend features, groups As Integer
    End Class
    Public Shared Function GetSession() As Session
        If the_session Is Nothing Then the_session = New Session
        Return the_session
    End Function
    ''' <summary>
    ''' Only the counts of the work part's features and groups are kept. The name and visibility are
    ''' ignored, and no undo state is recorded, unlike NX.
    ''' </summary>
    Public Function SetUndoMark(ByVal visibility As MarkVisibility, ByVal name As String) As UndoMarkId
        Dim mark As New UndoMarkId
        mark.part = Parts.Work
        mark.features = mark.part.feature_list.Count
        mark.groups = mark.part.group_list.Count
        Return mark
    End Function
End Class

Public Class Update
    ''' <summary>Prints the features and groups made since the mark, one line each.</summary>
    Public Function DoUpdate(ByVal mark As Session.UndoMarkId) As Integer
        Dim p As Part = mark.part
        For idx As Integer = mark.features To p.feature_list.Count - 1
            Dim f As Features.Feature = p.feature_list(idx)
            Console.WriteLine("Feature " & f.Name & ": " & TypeName(f) & " " & f.ToString)
        Next
        For idx As Integer = mark.groups To p.group_list.Count - 1
            Dim g As FeatureGroup = p.group_list(idx)
            Dim names As IEnumerable(Of String) = g.members.Select(Function(t) p.feature_list.Find(Function(f) f.Tag = t).Name)
            Console.WriteLine("Group " & g.Name & ": " & String.Join(", ", names))
        Next
        ' Always 0 here, while NX's DoUpdate returns the number of update errors.
        Return 0
    End Function
End Class

Public Class PartCollection
    Public ReadOnly Property Work As Part
    ''' <summary>For the host: opens a new part and makes it the work part.</summary>
    Public Function NewWork(ByVal name As String, ByVal history_mode As Boolean) As Part
        _Work = New Part
        _Work.SetName(name)
        _Work.Preferences.Modeling.history_mode = history_mode
        Return _Work
    End Function
End Class

Public Class Part
    Inherits NXObject
    Friend ReadOnly feature_list As New List(Of Features.Feature)
    Friend ReadOnly group_list As New List(Of FeatureGroup)
    Public ReadOnly Property Preferences As New PartPreferences
    Public ReadOnly Property Expressions As ExpressionCollection
    Public ReadOnly Property Scalars As New ScalarCollection
    Public ReadOnly Property Points As New PointCollection
    Public ReadOnly Property Features As Global.NXOpen.Features.FeatureCollection
    Public ReadOnly Property BaseFeatures As Global.NXOpen.Features.FeatureCollection
    Public ReadOnly Property ScRuleFactory As New ScRuleFactory
    Public ReadOnly Property WCS As New WCS
    Public ReadOnly Property Views As New ViewCollection
    Friend Sub New()
        _Expressions = New ExpressionCollection(Me)
        _Features = New Global.NXOpen.Features.FeatureCollection(Me)
        _BaseFeatures = _Features
    End Sub
End Class

Public Class PartPreferences
    Public ReadOnly Property Modeling As New PartModelingPreferences
End Class

Public Class PartModelingPreferences
    Friend history_mode As Boolean = True
    Public Function GetHistoryMode() As Boolean
        Return history_mode
    End Function
End Class

Public Class NXObject
    Private Shared last_tag As Integer
    Private obj_name As String = ""
    ''' <summary>The feature that made this entity, if any.</summary>
    Friend owner As Features.Feature
    Public ReadOnly Property Tag As Tag = CType(Threading.Interlocked.Increment(last_tag), Tag)
    Public ReadOnly Property Name As String
        Get
            Return obj_name
        End Get
    End Property
    Public Sub SetName(ByVal name As String)
        obj_name = name
    End Sub
    Friend Function label() As String
        If owner IsNot Nothing Then Return owner.Name
        Return Name
    End Function
End Class

Friend Class FeatureGroup
    Inherits NXObject
    Friend members() As Tag
End Class

Public Class DisplayableObject
    Inherits NXObject
    Friend blanked As Boolean
    Public Sub Blank()
        blanked = True
    End Sub
End Class

Public Class SmartObject
    Inherits DisplayableObject
    Friend visibility As VisibilityOption
    Public Enum UpdateOption
        WithinModeling
    End Enum
    Public Enum VisibilityOption
        Visible
    End Enum
    Public Sub SetVisibility(ByVal visibility As VisibilityOption)
        Me.visibility = visibility
    End Sub
End Class

Public Class Point
    Inherits SmartObject
    Public ReadOnly Property Coordinates As Point3d
    Friend Sub New(ByVal coordinates As Point3d)
        _Coordinates = coordinates
    End Sub
    Public Overrides Function ToString() As String
        Return Coordinates.ToString
    End Function
End Class

Public Class Curve
    Inherits DisplayableObject
End Class

Public Class Line
    Inherits Curve
    Public ReadOnly Property StartPoint As Point3d
    Public ReadOnly Property EndPoint As Point3d
    Friend Sub New(ByVal start_point As Point3d, ByVal end_point As Point3d)
        _StartPoint = start_point
        _EndPoint = end_point
    End Sub
    Public Overrides Function ToString() As String
        Return StartPoint.ToString & " to " & EndPoint.ToString
    End Function
End Class

Public Class Arc
    Inherits Curve
    Friend radius As Double
    Friend start_tangent, end_tangent As SelectNXObject
    Public Overrides Function ToString() As String
        Return "radius " & radius.ToString(CultureInfo.InvariantCulture) & _
            " tangent to " & start_tangent.Value.label & " at " & start_tangent.help_point.ToString & _
            " and " & end_tangent.Value.label & " at " & end_tangent.help_point.ToString
    End Function
End Class

Public Class Spline
    Inherits Curve
    Friend degree As Integer
    Friend poles() As Point3d
    Public Overrides Function ToString() As String
        Return "degree " & degree & " poles " & String.Join(" ", poles)
    End Function
End Class

Public Class CartesianCoordinateSystem
    Inherits NXObject
    Friend origin As Point3d
End Class

Public Class WCS
    Public ReadOnly Property CoordinateSystem As New CartesianCoordinateSystem
End Class

Public Class View
    Inherits NXObject
End Class

Public Class ViewCollection
    Public ReadOnly Property WorkView As New View
End Class

''' <summary>An expression's right-hand side is a number or the name of another expression of the part.</summary>
Public Class Expression
    Inherits NXObject
    Private ReadOnly part As Part
    Public Property RightHandSide As String
    Friend Sub New(ByVal part As Part)
        Me.part = part
    End Sub
    Friend Function value() As Double
        Dim v As Double
        If Double.TryParse(RightHandSide, v) Then Return v
        ' A right-hand side that is neither a number nor an expression name, which NX would
        ' evaluate as a formula, finds no expression here and throws.
        Return part.Expressions.all.Find(Function(e) e.Name = RightHandSide).value
    End Function
End Class

Public Class ExpressionCollection
    Private ReadOnly part As Part
    Friend ReadOnly all As New List(Of Expression)
    Friend Sub New(ByVal part As Part)
        Me.part = part
    End Sub
    ''' <summary>
    ''' The type argument is ignored here, and names run p0, p1 and so on in order of creation
    ''' within the part.
    ''' </summary>
    Public Function CreateExpression(ByVal type As String, ByVal right_hand_side As String) As Expression
        Dim e As New Expression(part)
        e.SetName("p" & all.Count)
        e.RightHandSide = right_hand_side
        all.Add(e)
        Return e
    End Function
    Public Function CreateSystemExpression(ByVal right_hand_side As String) As Expression
        Return CreateExpression("Number", right_hand_side)
    End Function
End Class

Public Class Scalar
    Inherits SmartObject
    Friend expression As Expression
    Public Enum DimensionalityType
        Length
    End Enum
End Class

Public Class ScalarCollection
    ''' <summary>
    ''' The dimensionality and update option are ignored here. The scalar only holds its expression,
    ''' which is read when a point is made from it.
    ''' </summary>
    Public Function CreateScalarExpression(ByVal expression As Expression, ByVal type As Scalar.DimensionalityType, ByVal update As SmartObject.UpdateOption) As Scalar
        Dim s As New Scalar
        s.expression = expression
        Return s
    End Function
End Class

Public Class PointCollection
    Public Function CreatePoint(ByVal coordinates As Point3d) As Point
        Return New Point(coordinates)
    End Function
    ''' <summary>
    ''' The xform is ignored here, so the new point copies the coordinates unchanged.
    ''' </summary>
    Public Function CreatePoint(ByVal point As Point, ByVal xform As NXObject, ByVal update As SmartObject.UpdateOption) As Point
        Return New Point(point.Coordinates)
    End Function
    Public Function CreatePoint(ByVal x As Scalar, ByVal y As Scalar, ByVal z As Scalar, ByVal update As SmartObject.UpdateOption) As Point
        Return CreatePoint(New CartesianCoordinateSystem, x, y, z, update)
    End Function
    Public Function CreatePoint(ByVal csys As CartesianCoordinateSystem, ByVal x As Scalar, ByVal y As Scalar, ByVal z As Scalar, ByVal update As SmartObject.UpdateOption) As Point
        Dim o As Point3d = csys.origin
        Return New Point(New Point3d(o.X + x.expression.value, o.Y + y.expression.value, o.Z + z.expression.value))
    End Function
End Class

Public Class SelectionIntentRule
    Friend curves() As Curve
End Class

Public Class ScRuleFactory
    Public Function CreateRuleCurveDumb(ByVal curves() As Curve) As SelectionIntentRule
        Dim r As New SelectionIntentRule
        r.curves = curves
        Return r
    End Function
End Class

Public Class ScCollector
    Friend ReadOnly rules As New List(Of SelectionIntentRule)
    Public Sub ReplaceRules(ByVal rules() As SelectionIntentRule, ByVal create_rules_wo_update As Boolean)
        Me.rules.Clear()
        Me.rules.AddRange(rules)
    End Sub
    Friend Function curves() As List(Of Curve)
        Return rules.SelectMany(Function(r) r.curves).ToList
    End Function
End Class

Public Class Section
    Inherits ScCollector
    Public Enum Mode
        Create
    End Enum
    ''' <summary>
    ''' The seed, connectors, help point and mode are ignored. The rules are appended as given, with
    ''' no chaining of connected curves as NX does.
    ''' </summary>
    Public Sub AddToSection(ByVal rules() As SelectionIntentRule, ByVal seed As NXObject, ByVal start_connector As NXObject, ByVal end_connector As NXObject, ByVal help_point As Point3d, ByVal mode As Mode, ByVal chain_within_feature As Boolean)
        Me.rules.AddRange(rules)
    End Sub
End Class

Public Class SelectNXObject
    Public Property Value As NXObject
    Friend help_point As Point3d
    Public Sub SetValue(ByVal selection As NXObject, ByVal view As View, ByVal point As Point3d)
        Value = selection
        help_point = point
    End Sub
End Class

Public Class SelectNXObjectList
    Friend ReadOnly items As New List(Of NXObject)
    ''' <summary>
    ''' Every call here appends the object and answers True, even for one already in the list, where
    ''' NX answers False and does not add it again.
    ''' </summary>
    Public Function Add(ByVal selection As NXObject) As Boolean
        items.Add(selection)
        Return True
    End Function
    Public Function Add(ByVal selection As NXObject, ByVal view As View, ByVal point As Point3d) As Boolean
        Return Add(selection)
    End Function
End Class
