' Stands in for the feature builders of NX Open (Siemens NX). It is not NX: each builder's
' CommitFeature adds to the part a feature holding what the program gave the builder.
Imports System.Globalization

Namespace Features

    Public Class Feature
        Inherits NXObject
        Friend ReadOnly entities As New List(Of NXObject)
        Public Function GetEntities() As NXObject()
            Return entities.ToArray
        End Function
        Friend Sub add_entity(ByVal entity As NXObject)
            entity.owner = Me
            entities.Add(entity)
        End Sub
        Public Overrides Function ToString() As String
            Return String.Join(", ", entities)
        End Function
    End Class

    Public Class PointFeature
        Inherits Feature
    End Class

    Public Class AssociativeLine
        Inherits Feature
    End Class

    Public Class AssociativeArc
        Inherits Feature
    End Class

    Public Class StudioSpline
        Inherits Feature
    End Class

    Public Class PointSet
        Inherits Feature
    End Class

    Public Class TrimCurve
        Inherits Feature
        Friend bounds As New List(Of NXObject)
        Public Overrides Function ToString() As String
            If bounds.Count = 0 Then Return MyBase.ToString
            Return MyBase.ToString & " bounded by " & String.Join(", ", bounds.Select(Function(b) b.label))
        End Function
    End Class

    Public Class Tube
        Inherits Feature
        Friend outer, inner As Double
        Friend path As List(Of Curve)
        Public Overrides Function ToString() As String
            Return String.Format(CultureInfo.InvariantCulture, "outer {0} inner {1} along ", outer, inner) & _
                String.Join(", ", path.Select(Function(c) c.label))
        End Function
    End Class

    Public Class FeatureCollection
        Private ReadOnly part As Part
        Friend Sub New(ByVal part As Part)
            Me.part = part
        End Sub
        ''' <summary>
        ''' Each Create...Builder here ignores its argument and always returns a builder for a new
        ''' feature, whereas NX edits the given feature and creates a new one only when passed
        ''' Nothing.
        ''' </summary>
        Public Function CreatePointFeatureBuilder(ByVal point As Feature) As PointFeatureBuilder
            Return New PointFeatureBuilder(part)
        End Function
        Public Function CreateAssociativeLineBuilder(ByVal line As AssociativeLine) As AssociativeLineBuilder
            Return New AssociativeLineBuilder(part)
        End Function
        Public Function CreateAssociativeArcBuilder(ByVal arc As AssociativeArc) As AssociativeArcBuilder
            Return New AssociativeArcBuilder(part)
        End Function
        Public Function CreateStudioSplineBuilder(ByVal spline As Feature) As StudioSplineBuilder
            Return New StudioSplineBuilder(part)
        End Function
        Public Function CreatePointSetBuilder(ByVal point_set As Feature) As PointSetBuilder
            Return New PointSetBuilder(part)
        End Function
        Public Function CreateTrimCurveBuilder(ByVal trim_curve As TrimCurve) As TrimCurveBuilder
            Return New TrimCurveBuilder(part)
        End Function
        Public Function CreateTubeBuilder(ByVal tube As Tube) As TubeBuilder
            Return New TubeBuilder(part)
        End Function
    End Class

    Public MustInherit Class FeatureBuilder
        Protected ReadOnly part As Part
        Friend Sub New(ByVal part As Part)
            Me.part = part
        End Sub
        ''' <summary>
        ''' Always True in this stub, while NX checks the builder's inputs.
        ''' </summary>
        Public Function Validate() As Boolean
            Return True
        End Function
        Public Function CommitFeature() As Feature
            Dim f As Feature = build()
            part.feature_list.Add(f)
            Return f
        End Function
        ''' <summary>
        ''' Does nothing here, while NX frees the builder.
        ''' </summary>
        Public Sub Destroy()
        End Sub
        Friend MustOverride Function build() As Feature
    End Class

    Public Class PointFeatureBuilder
        Inherits FeatureBuilder
        Public Property Point As Point
        Friend Sub New(ByVal part As Part)
            MyBase.New(part)
        End Sub
        Friend Overrides Function build() As Feature
            Dim f As New PointFeature
            f.add_entity(Point)
            Return f
        End Function
    End Class

    Public Class AssociativeLineBuilder
        Inherits FeatureBuilder
        Public ReadOnly Property StartPoint As New SelectNXObject
        Public ReadOnly Property EndPoint As New SelectNXObject
        Public Property StartPointOptions As StartOption
        Public Property EndPointOptions As EndOption
        Public Enum StartOption
            Point
        End Enum
        Public Enum EndOption
            Point
        End Enum
        Friend Sub New(ByVal part As Part)
            MyBase.New(part)
        End Sub
        Friend Overrides Function build() As Feature
            Dim f As New AssociativeLine
            f.add_entity(New Line(CType(StartPoint.Value, Point).Coordinates, CType(EndPoint.Value, Point).Coordinates))
            Return f
        End Function
    End Class

    Public Class AssociativeArcBuilder
        Inherits FeatureBuilder
        Public ReadOnly Property Radius As Expression
        Public Property Type As Types
        Public ReadOnly Property Limits As GeometricUtilities.CurveLimitsData
        Public Property StartPointOptions As StartOption
        Public Property EndPointOptions As EndOption
        Public Property MidPointOptions As MidOption
        Public Property ZonePoint As Point3d
        Public ReadOnly Property StartTangent As New SelectNXObject
        Public ReadOnly Property EndTangent As New SelectNXObject
        Public Enum Types
            ThreePointArc
        End Enum
        Public Enum StartOption
            Tangent
        End Enum
        Public Enum EndOption
            Tangent
        End Enum
        Public Enum MidOption
            Radius
        End Enum
        Friend Sub New(ByVal part As Part)
            MyBase.New(part)
            _Radius = New Expression(part)
            _Limits = New GeometricUtilities.CurveLimitsData(part)
        End Sub
        ''' <summary>
        ''' Only the radius and the two tangent selections reach the arc. Type, Limits, ZonePoint
        ''' and the point options are ignored, and no arc geometry is solved, unlike NX.
        ''' </summary>
        Friend Overrides Function build() As Feature
            Dim f As New AssociativeArc
            Dim a As New Arc
            a.radius = Radius.value
            a.start_tangent = StartTangent
            a.end_tangent = EndTangent
            f.add_entity(a)
            Return f
        End Function
    End Class

    Public Class GeometricConstraintData
        Public Property Point As Point
    End Class

    Public Class GeometricConstraintDataManager
        Friend contents() As GeometricConstraintData
        Public Function CreateGeometricConstraintData() As GeometricConstraintData
            Return New GeometricConstraintData
        End Function
        Public Sub SetContents(ByVal contents() As GeometricConstraintData)
            Me.contents = contents
        End Sub
    End Class

    Public Class StudioSplineBuilder
        Inherits FeatureBuilder
        Public Property Associative As Boolean
        Public Property SplineMethod As Method
        Public Property Degree As Integer
        Public ReadOnly Property ConstraintManager As New GeometricConstraintDataManager
        Public Enum Method
            Poles
        End Enum
        Friend Sub New(ByVal part As Part)
            MyBase.New(part)
        End Sub
        Friend Overrides Function build() As Feature
            Dim f As New StudioSpline
            Dim s As New Spline
            s.degree = Degree
            ' Associative and SplineMethod are ignored. The constraint points become the poles in
            ' the order given.
            s.poles = ConstraintManager.contents.Select(Function(c) c.Point.Coordinates).ToArray
            f.add_entity(s)
            Return f
        End Function
    End Class

    Public Class PointSetBuilder
        Inherits FeatureBuilder
        Public Property Associative As Boolean
        Public Property Type As Types
        Public Property SplinePointsBy As SplinePointsType
        Public ReadOnly Property SplineCollector As New ScCollector
        Public Enum Types
            SplinePoints
        End Enum
        Public Enum SplinePointsType
            Poles
        End Enum
        Friend Sub New(ByVal part As Part)
            MyBase.New(part)
        End Sub
        ''' <summary>A point for each pole of the collected splines, in pole order.</summary>
        Friend Overrides Function build() As Feature
            Dim f As New PointSet
            For Each s As Spline In SplineCollector.curves
                For Each pole As Point3d In s.poles
                    f.add_entity(New Point(pole))
                Next
            Next
            Return f
        End Function
    End Class

    Public Class TrimCurveBuilder
        Inherits FeatureBuilder
        Public Property CurveEndOption As CurveEndOptions
        Public Property InteresectionDirectionOption As InteresectionDirectionOptions
        Public ReadOnly Property CurveList As New SelectNXObjectList
        Public ReadOnly Property CurvesToTrim As New Section
        Public ReadOnly Property FirstBoundingObject As New SelectNXObjectList
        Public ReadOnly Property SecondBoundingObject As New SelectNXObjectList
        Public ReadOnly Property CurveOptions As New GeometricUtilities.CurveOptions
        Public Enum CurveEndOptions
            Section
        End Enum
        Public Enum InteresectionDirectionOptions
            ShortestDistance
        End Enum
        Friend Sub New(ByVal part As Part)
            MyBase.New(part)
        End Sub
        ''' <summary>The trimmed line keeps the ends of the input line; the bounds are recorded.</summary>
        Friend Overrides Function build() As Feature
            Dim f As New TrimCurve
            ' Only the first curve of the section is taken, and it is cast to Line; NX trims every
            ' curve in the section.
            Dim input As Line = CurvesToTrim.curves()(0)
            If CurveOptions.InputCurveOption = GeometricUtilities.CurveOptions.InputCurve.Blank Then input.Blank()
            f.bounds.AddRange(FirstBoundingObject.items)
            f.bounds.AddRange(SecondBoundingObject.items)
            f.add_entity(New Line(input.StartPoint, input.EndPoint))
            Return f
        End Function
    End Class

    Public Class TubeBuilder
        Inherits FeatureBuilder
        Public ReadOnly Property OuterDiameter As Expression
        Public ReadOnly Property InnerDiameter As Expression
        Public ReadOnly Property PathSection As New Section
        Friend Sub New(ByVal part As Part)
            MyBase.New(part)
            _OuterDiameter = New Expression(part)
            _InnerDiameter = New Expression(part)
        End Sub
        ''' <summary>
        ''' No solid is made: the feature only records the diameters and the path, which NX would
        ''' sweep into a body.
        ''' </summary>
        Friend Overrides Function build() As Feature
            Dim f As New Tube
            f.outer = OuterDiameter.value
            f.inner = InnerDiameter.value
            f.path = PathSection.curves
            Return f
        End Function
    End Class

End Namespace

Namespace GeometricUtilities

    Public Class CurveLimitsData
        Public ReadOnly Property StartLimit As CurveExtendData
        Public ReadOnly Property EndLimit As CurveExtendData
        Friend Sub New(ByVal part As Part)
            _StartLimit = New CurveExtendData(part)
            _EndLimit = New CurveExtendData(part)
        End Sub
    End Class

    Public Class CurveExtendData
        Public Property LimitOption As LimitOptions
        Public ReadOnly Property Distance As Expression
        Public Enum LimitOptions
            AtPoint
        End Enum
        Friend Sub New(ByVal part As Part)
            _Distance = New Expression(part)
        End Sub
    End Class

    Public Class CurveOptions
        Public Property InputCurveOption As InputCurve
        Public Enum InputCurve
            Retain
            Blank
        End Enum
    End Class

End Namespace
