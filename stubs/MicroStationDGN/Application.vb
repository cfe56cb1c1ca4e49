' Stand-in for the CAD program's API (MicroStationDGN), not the CAD program: the open design is
' a text file named by the environment variable MICROSTATION_DESIGN (records in README.md), the
' user's picks go through its elements in file order, and what the CAD program would show or
' draw is printed on standard output.
Imports System.Globalization
Imports System.IO

''' <summary>
''' Each pick runs at once inside StartLocate, with Nothing as the view; Dynamics and Cleanup are
''' never called. The CAD program instead returns at once and raises these events later, as the user
''' moves and clicks.
''' </summary>
Public Class Application
    ' The by-level and by-cell values of colours and weights.
    Friend Const ByLevel As Integer = -1, ByCell As Integer = -2
    Public ReadOnly ByLevelColor As Integer = ByLevel, ByCellColor As Integer = ByCell
    Public ReadOnly ByLevelLineWeight As Integer = ByLevel, ByCellLineWeight As Integer = ByCell
    Public ReadOnly ByLevelLineStyle As New LineStyle With {.Name = "ByLevel"}
    Public ReadOnly ByCellLineStyle As New LineStyle With {.Name = "ByCell"}
    Public ReadOnly ActiveDesignFile As New DesignFile
    Public ReadOnly ActiveModelReference As New ModelReference
    Public ReadOnly ActiveSettings As New Symbology
    Public ReadOnly CommandState As New CommandState(Me)
    Public ReadOnly Visible As Boolean
    Friend ReadOnly Elements As New List(Of Element)

    Public Sub New()
        Dim Design As String = Environment.GetEnvironmentVariable("MICROSTATION_DESIGN")
        Visible = File.Exists(Design)
        If Not Visible Then Return
        For Each Record As String In File.ReadAllLines(Design)
            Dim f() As String = Fields(Record)
            If f.Length = 0 Then Continue For
            Select Case f(0)
                Case "unit"
                    ActiveModelReference.MasterUnit.Label = f(1)
                Case "level"
                    ActiveDesignFile.Levels.Add(New Level With {.Name = f(1)})
                Case "style"
                    ActiveDesignFile.LineStyles.Add(New LineStyle With {.Name = f(1)})
                Case "active"
                    ActiveSettings.Level = New Level With {.Name = f(1)}
                    ActiveSettings.Color = Symbol(f(2))
                    ActiveSettings.LineStyle = New LineStyle With {.Name = f(3)}
                    ActiveSettings.LineWeight = Symbol(f(4))
                    ActiveSettings.FillMode = CType(f(5), MsdFillMode)
                    ActiveSettings.FillColor = Symbol(f(6))
                Case "line"
                    Elements.Add(New LineElement With {.Points = Points(f.Skip(1))})
                Case "shape"
                    Elements.Add(New ShapeElement With {.Points = Points(f.Skip(1))})
                Case "complexstring", "complexshape"
                    Dim Parts As New List(Of Element)
                    For Each Part As String In String.Join(" ", f.Skip(1)).Split("|"c)
                        Dim p() As String = Fields(Part)
                        ' A component that isn't a line is given as a circle record, such as "arc 5,0 1".
                        If p(0).Contains(",") Then
                            Parts.Add(New LineElement With {.Points = Points(p)})
                        Else
                            Parts.Add(Circle(p))
                        End If
                    Next
                    Dim Complex As ComplexStringElement = If(f(0) = "complexstring", New ComplexStringElement, New ComplexShapeElement)
                    Complex.Components = Parts.ToArray()
                    Complex.Points = Parts.SelectMany(Function(p) p.Points).ToArray()
                    Elements.Add(Complex)
                Case Else
                    Elements.Add(Circle(f))
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Quit does nothing here, whereas the CAD program's Quit closes the application.
    ''' </summary>
    Public Sub Quit()
    End Sub

    ''' <summary>
    ''' This gives a matrix with no entries, whereas the CAD program's Matrix3dIdentity returns the
    ''' identity rotation.
    ''' </summary>
    Public Function Matrix3dIdentity() As Matrix3d
        Return New Matrix3d
    End Function

    ''' <summary>
    ''' The template is ignored, so the new line's level, colour, style and weight stay unset. The
    ''' CAD program instead copies them from the template, or from the active settings when it is
    ''' Nothing.
    ''' </summary>
    Public Function CreateLineElement1(ByVal Template As Element, ByVal Vertices As Point3d()) As LineElement
        Return New LineElement With {.Points = Vertices}
    End Function

    ''' <summary>
    ''' SecondaryRadius and Rotation are ignored, so every ellipse made here is a circle of the
    ''' primary radius, unlike in the CAD program.
    ''' </summary>
    Public Function CreateEllipseElement2(ByVal Template As Element, ByVal Origin As Point3d, ByVal PrimaryRadius As Double, ByVal SecondaryRadius As Double, ByVal Rotation As Matrix3d, ByVal FillMode As MsdFillMode) As EllipseElement
        Dim From As Symbology = If(Template, ActiveSettings)
        Return New EllipseElement With {.Points = {Origin}, .Radius = PrimaryRadius, .Level = From.Level, .Color = From.Color,
            .LineStyle = From.LineStyle, .LineWeight = From.LineWeight, .FillColor = From.FillColor,
            .FillMode = If(FillMode = MsdFillMode.msdFillModeUseActive, ActiveSettings.FillMode, FillMode)}
    End Function

    Public Sub ShowCommand(ByVal Command As String)
        Console.WriteLine("command: " & Command)
    End Sub

    Public Sub ShowPrompt(ByVal Prompt As String)
        Console.WriteLine("prompt: " & Prompt)
    End Sub

    Public Sub ShowTempMessage(ByVal Area As MsdStatusBarArea, ByVal Message As String)
        Console.WriteLine("message: " & Message)
    End Sub

    Friend Shared Function Number(ByVal Text As String) As Double
        Return Double.Parse(Text, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Fields(ByVal Text As String) As String()
        Return Text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Friend Shared Function Points(ByVal Fields As IEnumerable(Of String)) As Point3d()
        Return Fields.Select(Function(Field) Field.Split(","c)).Select(Function(xy) New Point3d With {.X = Number(xy(0)), .Y = Number(xy(1))}).ToArray()
    End Function

    ' A circle record's fields: its name, centre and radius.
    Private Shared Function Circle(ByVal Fields As String()) As EllipseElement
        Return New EllipseElement With {.Points = Points(Fields.Skip(1).Take(1)), .Radius = Number(Fields(2))}
    End Function

    ' Colours and weights: a number, or the by-level and by-cell values by name.
    Friend Shared Function Symbol(ByVal Text As String) As Integer
        Return If(Text = "ByLevel", ByLevel, If(Text = "ByCell", ByCell, CInt(Text)))
    End Function

    Friend Shared Function Symbol(ByVal Value As Integer) As String
        Return If(Value = ByLevel, "ByLevel", If(Value = ByCell, "ByCell", Value.ToString(CultureInfo.InvariantCulture)))
    End Function
End Class

Public Class CommandState
    Private ReadOnly App As Application
    Private Criteria As LocateCriteria
    Private Picked As Integer

    Friend Sub New(ByVal App As Application)
        Me.App = App
    End Sub

    Public Function CreateLocateCriteria(ByVal ReplaceCurrent As Boolean) As LocateCriteria
        Return New LocateCriteria
    End Function

    Public Sub SetLocateCriteria(ByVal Criteria As LocateCriteria)
        Me.Criteria = Criteria
    End Sub

    ''' <summary>
    ''' This does nothing here, whereas the CAD program turns AccuSnap on.
    ''' </summary>
    Public Sub EnableAccuSnap()
    End Sub

    Public Sub StartDefaultCommand()
    End Sub

    ' The user picks each element of the design once; a refused one is a missed pick, after
    ' which the command's LocateFailed goes on picking. Nothing left to pick: the user resets.
    Public Sub StartLocate(ByVal Command As ILocateCommandEvents)
        Command.Start()
        Do While Picked < App.Elements.Count
            Dim Picking As Element = App.Elements(Picked)
            Picked += 1
            If Criteria Is Nothing OrElse Not Criteria.Types.Contains(Picking.Type) Then
                Command.LocateFailed()
                Return
            End If
            Dim Point As Point3d = Picking.Points(0)
            Dim Accepted As Boolean = True
            Command.LocateFilter(Picking, Point, Accepted)
            If Accepted Then Command.Accept(Picking, Point, Nothing)
        Loop
        Command.LocateReset()
    End Sub
End Class

Public Class LocateCriteria
    Friend ReadOnly Types As New HashSet(Of MsdElementType)

    Public Sub ExcludeAllTypes()
        Types.Clear()
    End Sub

    Public Sub IncludeType(ByVal Type As MsdElementType)
        Types.Add(Type)
    End Sub
End Class

Public Interface ILocateCommandEvents
    Sub Accept(ByVal Element As _Element, ByRef Point As Point3d, ByVal View As View)
    Sub Cleanup()
    Sub Dynamics(ByRef Point As Point3d, ByVal View As View, ByVal DrawMode As MsdDrawingMode)
    Sub LocateFailed()
    Sub LocateFilter(ByVal Element As _Element, ByRef Point As Point3d, ByRef Accepted As Boolean)
    Sub LocateReset()
    Sub Start()
End Interface

Public Class DesignFile
    Public ReadOnly Levels As New Named(Of Level)
    Public ReadOnly LineStyles As New Named(Of LineStyle)
End Class

Public Class ModelReference
    Public ReadOnly MasterUnit As New MeasurementUnit

    ' Prints the added circle as a design record followed by its symbology.
    Public Sub AddElement(ByVal Element As _Element)
        ' Any element that isn't an EllipseElement throws InvalidCastException here, whereas the
        ' CAD program adds elements of every type to the model.
        Dim Circle As EllipseElement = CType(Element, EllipseElement)
        Console.WriteLine(String.Join(" ", "ellipse", Format(Circle.Points(0)), Circle.Radius.ToString(CultureInfo.InvariantCulture),
            Circle.Level.Name, Application.Symbol(Circle.Color), Circle.LineStyle.Name, Application.Symbol(Circle.LineWeight),
            CInt(Circle.FillMode), Application.Symbol(Circle.FillColor)))
    End Sub

    Private Shared Function Format(ByVal Point As Point3d) As String
        Return Point.X.ToString(CultureInfo.InvariantCulture) & "," & Point.Y.ToString(CultureInfo.InvariantCulture)
    End Function
End Class

Public Class MeasurementUnit
    Public Label As String = ""
End Class

Public MustInherit Class NamedItem
    Public Name As String
End Class

Public Class Level
    Inherits NamedItem
End Class

Public Class LineStyle
    Inherits NamedItem
End Class

' Levels and line styles in design order; Item finds one by name and throws for an unknown name.
Public Class Named(Of T As NamedItem)
    Inherits System.Collections.ObjectModel.KeyedCollection(Of String, T)

    Protected Overrides Function GetKeyForItem(ByVal Item As T) As String
        Return Item.Name
    End Function
End Class

Public Class View
End Class

Public Class Matrix3d
End Class

Public Structure Point3d
    Public X As Double
    Public Y As Double
    Public Z As Double
End Structure

Public Enum MsdElementType
    msdElementTypeLine = 3
    msdElementTypeLineString = 4
    msdElementTypeShape = 6
    msdElementTypeComplexString = 12
    msdElementTypeComplexShape = 14
    msdElementTypeEllipse = 15
End Enum

Public Enum MsdFillMode
    msdFillModeUseActive = -1
    msdFillModeNotFilled = 0
    msdFillModeFilled = 1
    msdFillModeOutlined = 2
End Enum

Public Enum MsdStatusBarArea
    msdStatusBarAreaLeft = 0
End Enum

Public Enum MsdDrawingMode
    msdDrawingModeNormal = 0
End Enum
