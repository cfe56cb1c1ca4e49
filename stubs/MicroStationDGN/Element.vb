' Stand-in for the CAD program's API (MicroStationDGN), not the CAD program: the elements of the
' design file, with their symbology and the geometry along lines and shapes.

' What an element is drawn with; the CAD program's active settings hold the same.
Public Class Symbology
    Public Level As Level
    Public Color As Integer
    Public LineStyle As LineStyle
    Public LineWeight As Integer
    Public FillMode As MsdFillMode
    Public FillColor As Integer
End Class

Public MustInherit Class _Element
    Inherits Symbology
    Friend Points As Point3d()

    Public MustOverride ReadOnly Property Type As MsdElementType

    Public ReadOnly Property IsLineElement As Boolean
        Get
            Return Type = MsdElementType.msdElementTypeLine OrElse Type = MsdElementType.msdElementTypeLineString
        End Get
    End Property

    Public Function AsLineElement() As LineElement
        Return CType(Me, LineElement)
    End Function

    Public Function AsShapeElement() As ShapeElement
        Return CType(Me, ShapeElement)
    End Function

    Public Function AsComplexStringElement() As ComplexStringElement
        Return CType(Me, ComplexStringElement)
    End Function

    Public Function AsComplexShapeElement() As ComplexShapeElement
        Return CType(Me, ComplexShapeElement)
    End Function
End Class

Public MustInherit Class Element
    Inherits _Element
End Class

' A line (two points) or a line string (more).
Public Class LineElement
    Inherits Element

    Public Overrides ReadOnly Property Type As MsdElementType
        Get
            Return If(Points.Length = 2, MsdElementType.msdElementTypeLine, MsdElementType.msdElementTypeLineString)
        End Get
    End Property

    Public ReadOnly Property VerticesCount As Integer
        Get
            Return Points.Length
        End Get
    End Property

    ' Counts from 1.
    Public ReadOnly Property Vertex(ByVal Index As Integer) As Point3d
        Get
            Return Points(Index - 1)
        End Get
    End Property

    Public ReadOnly Property EndPoint As Point3d
        Get
            Return Points(Points.Length - 1)
        End Get
    End Property

    Public ReadOnly Property Length As Double
        Get
            Return Enumerable.Range(1, Points.Length - 1).Sum(Function(i) Span(Points(i - 1), Points(i)))
        End Get
    End Property

    Public Function GetVertices() As Point3d()
        Return CType(Points.Clone(), Point3d())
    End Function

    ' The distance along the element to its point nearest the given one; where several are as
    ' near, the first of them.
    Public Function DistanceAtPoint(ByVal Point As Point3d) As Double
        Dim Nearest As Double = Double.MaxValue, Along As Double = 0, Walked As Double = 0
        For i As Integer = 1 To Points.Length - 1
            Dim A As Point3d = Points(i - 1), B As Point3d = Points(i)
            Dim Side As Double = Span(A, B), t As Double = 0
            If Side > 0 Then
                t = ((Point.X - A.X) * (B.X - A.X) + (Point.Y - A.Y) * (B.Y - A.Y) + (Point.Z - A.Z) * (B.Z - A.Z)) / (Side * Side)
                t = Math.Max(0, Math.Min(1, t))
            End If
            Dim Off As Double = Span(Point, Between(A, B, t))
            If Off < Nearest Then Nearest = Off : Along = Walked + t * Side
            Walked += Side
        Next
        Return Along
    End Function

    Public Function PointAtDistance(ByVal Distance As Double) As Point3d
        For i As Integer = 1 To Points.Length - 1
            Dim Side As Double = Span(Points(i - 1), Points(i))
            If Distance <= Side Then Return Between(Points(i - 1), Points(i), If(Side > 0, Distance / Side, 0))
            Distance -= Side
        Next
        Return EndPoint
    End Function

    Private Shared Function Span(ByVal A As Point3d, ByVal B As Point3d) As Double
        Return Math.Sqrt((B.X - A.X) ^ 2 + (B.Y - A.Y) ^ 2 + (B.Z - A.Z) ^ 2)
    End Function

    Private Shared Function Between(ByVal A As Point3d, ByVal B As Point3d, ByVal t As Double) As Point3d
        Return New Point3d With {.X = A.X + t * (B.X - A.X), .Y = A.Y + t * (B.Y - A.Y), .Z = A.Z + t * (B.Z - A.Z)}
    End Function
End Class

' A closed line string: its last point lies on its first.
Public Class ShapeElement
    Inherits LineElement

    Public Overrides ReadOnly Property Type As MsdElementType
        Get
            Return MsdElementType.msdElementTypeShape
        End Get
    End Property
End Class

' A circle: the only element of its kind, given by its centre and radius.
Public Class EllipseElement
    Inherits Element
    ''' <summary>
    ''' Only one radius is kept, so an ellipse here is always a circle; the library's EllipseElement
    ''' has primary and secondary radii and a rotation.
    ''' </summary>
    Friend Radius As Double

    Public Overrides ReadOnly Property Type As MsdElementType
        Get
            Return MsdElementType.msdElementTypeEllipse
        End Get
    End Property
End Class

Public Class ComplexStringElement
    Inherits Element
    Friend Components As Element()

    Public Overrides ReadOnly Property Type As MsdElementType
        Get
            Return MsdElementType.msdElementTypeComplexString
        End Get
    End Property

    Public Function Drop() As ElementEnumerator
        Return New ElementEnumerator With {.Items = Components}
    End Function
End Class

Public Class ComplexShapeElement
    Inherits ComplexStringElement

    Public Overrides ReadOnly Property Type As MsdElementType
        Get
            Return MsdElementType.msdElementTypeComplexShape
        End Get
    End Property
End Class

Public Class ElementEnumerator
    Friend Items As Element()
    Private Index As Integer = -1

    Public Function MoveNext() As Boolean
        Index += 1
        Return Index < Items.Length
    End Function

    Public ReadOnly Property Current As Element
        Get
            Return Items(Index)
        End Get
    End Property
End Class
