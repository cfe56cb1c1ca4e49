' Connects over COM to a running MicroStation session and places evenly spaced circles along a
' picked linear element. The execute button starts a locate command with this form as its event
' handler. Start limits picks to lines, line strings, shapes, complex strings and complex shapes.
' LocateFilter flattens the pick into a line element, builds circle symbology from either the
' active MicroStation settings or the saved ones, then walks each segment adding circles and
' reports the count. Radius and spacing live in My.Settings, follow the numeric controls once
' LoadFlag is set, and are saved on close.
Imports System.Runtime.InteropServices


Public Class Main
    Implements MicroStationDGN.ILocateCommandEvents

    ''' <summary>
    ''' COM application object created on load; every element, locate command and status-bar message
    ''' goes through it.
    ''' </summary>
    Private MSApp As MicroStationDGN.Application
    ''' <summary>
    ''' Stays False until Main_Load ends, so the ValueChanged handlers ignore the values assigned
    ''' from settings during load.
    ''' </summary>
    Private LoadFlag As Boolean = False

    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MSApp = New MicroStationDGN.Application

        ' A hidden application window means no usable session: the user is warned, the instance
        ' created above is quit and the program ends.
        If MSApp.Visible = False Then
            MessageBox.Show("Bentley製ソフトを先に起動してください。", "処理の中止", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            MSApp.Quit()
            End
        End If

        ' Both unit labels show the active model's master unit, the unit that radius and spacing
        ' are entered in.
        Me.lblUnitSpace.Text = MSApp.ActiveModelReference.MasterUnit.Label
        Me.lblUnitRadius.Text = MSApp.ActiveModelReference.MasterUnit.Label

        ' The saved Doubles are converted for the NumericUpDown controls and must lie within each
        ' control's Minimum and Maximum, or the Value setter throws.
        Me.nudRadius.Value = CType(My.Settings.Radius, Decimal)
        Me.nudSpace.Value = CType(My.Settings.Space, Decimal)

        Me.cmiTopMost.Checked = My.Settings.TopMost
        Me.TopMost = My.Settings.TopMost

        ' From here on, changes to the numeric controls are written to settings.
        LoadFlag = True
    End Sub

    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        ' The settings window is placed right under this form: a form at (100, 200) with height
        ' 150 puts it at (100, 350). It is shown only if hidden, but moved on every click.
        Dim Pnt As Point = Me.Location
        Pnt.Y += Me.Size.Height
        If Settings.Visible = False Then
            Settings.Show(Me)
        End If
        Settings.Location = Pnt
    End Sub

    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        Try
            ' Passing the form makes MicroStation call back Start, LocateFilter, LocateFailed and
            ' LocateReset on it. A COMException here ends the program with no message.
            MSApp.CommandState.StartLocate(Me)

        Catch ex As COMException
            End

        End Try

    End Sub

    ''' <summary>
    ''' Circles are placed in LocateFilter; accepting adds nothing more.
    ''' </summary>
    Public Sub Accept(ByVal Element As MicroStationDGN._Element, ByRef Point As MicroStationDGN.Point3d, ByVal View As MicroStationDGN.View) Implements MicroStationDGN.ILocateCommandEvents.Accept

    End Sub

    Public Sub Cleanup() Implements MicroStationDGN.ILocateCommandEvents.Cleanup

    End Sub

    Public Sub Dynamics(ByRef Point As MicroStationDGN.Point3d, ByVal View As MicroStationDGN.View, ByVal DrawMode As MicroStationDGN.MsdDrawingMode) Implements MicroStationDGN.ILocateCommandEvents.Dynamics
    End Sub

    ''' <summary>
    ''' A miss restarts the locate command so the user can pick again right away.
    ''' </summary>
    Public Sub LocateFailed() Implements MicroStationDGN.ILocateCommandEvents.LocateFailed
        MSApp.CommandState.StartLocate(Me)
    End Sub

    ''' <summary>
    ''' Converts the pick to a line, sets up symbology, then places circles segment by segment
    ''' through a chain of template ellipses, counting them in RetCount for the status bar.
    ''' </summary>
    Public Sub LocateFilter(ByVal Element As MicroStationDGN._Element, ByRef Point As MicroStationDGN.Point3d, ByRef Accepted As Boolean) Implements MicroStationDGN.ILocateCommandEvents.LocateFilter
        Dim LineElm As MicroStationDGN.LineElement
        Dim TemplateElm As MicroStationDGN.Element
        Dim VertElm(2) As MicroStationDGN.Point3d
        Dim SegmentLength As Double
        Dim Counter As Integer
        Dim r As Double
        Dim CircleCount As Integer = 0
        Dim RetCount As Integer = 0
        Dim j As Double
        Dim Segments(2) As Double
        Dim Origin3D As MicroStationDGN.Point3d
        Dim ColorInt As Integer = 0
        Dim CircleElm As MicroStationDGN.EllipseElement
        Dim Fill As MicroStationDGN.MsdFillMode

        Dim VertArray As Array

        ' Each case must produce a plain line, because the loop below walks its vertices and
        ' measures distances along it. A complex element with a component that isn't a line
        ' gives Nothing and gets no circles.
        Select Case Element.Type
            Case MicroStationDGN.MsdElementType.msdElementTypeShape
                VertArray = CType(Element.AsShapeElement.GetVertices, MicroStationDGN.Point3d())
                LineElm = MSApp.CreateLineElement1(Nothing, VertArray)
            Case MicroStationDGN.MsdElementType.msdElementTypeComplexString
                LineElm = AsComplexString2Line(Element.AsComplexStringElement)
            Case MicroStationDGN.MsdElementType.msdElementTypeComplexShape
                LineElm = AsComplexShape2Line(Element.AsComplexShapeElement)
            Case Else
                LineElm = Element.AsLineElement
        End Select
        If LineElm Is Nothing Then Exit Sub

        ' The template is a circle at the picked point; it is never added to the model and only
        ' carries symbology into the first real circle.
        TemplateElm = MSApp.CreateEllipseElement2(Nothing, Point, My.Settings.Radius, My.Settings.Radius, MSApp.Matrix3dIdentity, MicroStationDGN.MsdFillMode.msdFillModeUseActive)

        ' IsActive copies the current MicroStation symbology; otherwise each property comes from
        ' the saved settings.
        If My.Settings.IsActive = True Then
            TemplateElm.Level = MSApp.ActiveSettings.Level
            TemplateElm.Color = MSApp.ActiveSettings.Color
            TemplateElm.LineStyle = MSApp.ActiveSettings.LineStyle
            TemplateElm.LineWeight = MSApp.ActiveSettings.LineWeight
            ColorInt = MSApp.ActiveSettings.FillColor
            Fill = MSApp.ActiveSettings.FillMode
        Else
            ' The saved Level value is the key used to look up the level in the design file's
            ' Levels collection.
            TemplateElm.Level = MSApp.ActiveDesignFile.Levels.Item(My.Settings.Level)

            ' Any other value is a colour number. Line style and weight below work the same way,
            ' the line style by its name in the design.
            Select Case My.Settings.Color
                Case "ByCell"
                    TemplateElm.Color = MSApp.ByCellColor
                Case "ByLevel"
                    TemplateElm.Color = MSApp.ByLevelColor
                Case Else
                    TemplateElm.Color = CType(My.Settings.Color, Integer)
            End Select

            Select Case My.Settings.LStyle
                Case "ByCell"
                    TemplateElm.LineStyle = MSApp.ByCellLineStyle
                Case "ByLevel"
                    TemplateElm.LineStyle = MSApp.ByLevelLineStyle
                Case Else
                    TemplateElm.LineStyle = MSApp.ActiveDesignFile.LineStyles.Item(My.Settings.LStyle)
            End Select

            Select Case My.Settings.Weight
                Case "ByCell"
                    TemplateElm.LineWeight = MSApp.ByCellLineWeight
                Case "ByLevel"
                    TemplateElm.LineWeight = MSApp.ByLevelLineWeight
                Case Else
                    TemplateElm.LineWeight = CType(My.Settings.Weight, Integer)
            End Select

            ' Any other fill color setting is a colour number.
            Select Case My.Settings.FillColor
                Case "ByCell"
                    ColorInt = MSApp.ByCellColor
                Case "ByLevel"
                    ColorInt = MSApp.ByLevelColor
                Case Else
                    ColorInt = CType(My.Settings.FillColor, Integer)
            End Select

            ' The first text gives solid fill, the second outline, and any other text no fill.
            Select Case My.Settings.FillMode
                Case "べた塗り"
                    Fill = MicroStationDGN.MsdFillMode.msdFillModeFilled
                Case "縁取り"
                    Fill = MicroStationDGN.MsdFillMode.msdFillModeOutlined
                Case Else
                    Fill = MicroStationDGN.MsdFillMode.msdFillModeNotFilled
            End Select
        End If

        ' Vertex is read 1-based here, so Counter and Counter + 1 are the two ends of one segment;
        ' Segments holds their distances along the whole line.
        For Counter = 1 To LineElm.VerticesCount - 1
            VertElm(0) = LineElm.Vertex(Counter)
            VertElm(1) = LineElm.Vertex(Counter + 1)

            Segments(0) = LineElm.DistanceAtPoint(VertElm(0))
            Segments(1) = LineElm.DistanceAtPoint(VertElm(1))

            ' On the last segment of a shape or complex shape, the end distance is the whole line
            ' length, not DistanceAtPoint of the last vertex.
            If (Element.Type = MicroStationDGN.MsdElementType.msdElementTypeShape Or _
                Element.Type = MicroStationDGN.MsdElementType.msdElementTypeComplexShape) _
                And Counter = LineElm.VerticesCount - 1 Then
                SegmentLength = LineElm.Length - Segments(0)
            Else
                SegmentLength = Segments(1) - Segments(0)
                ' A negative length means the end vertex measured before the start; measuring then
                ' restarts at 0. For example, start 10 and end 4 give start 0 and length 4.
                If SegmentLength < 0 Then
                    Segments(0) = 0
                    SegmentLength = Segments(1)
                End If
            End If

            ' Rounds to the nearest whole count, ties to even: length 25 and spacing 10 give 2.5,
            ' then 2 circles, 12.5 apart. A spacing of 0 makes the quotient infinite, and the
            ' conversion to Integer throws.
            CircleCount = CType(Math.Round(SegmentLength / My.Settings.Space), Integer)

            ' A segment shorter than half the spacing still gets one circle, at its start.
            If CircleCount = 0 Then CircleCount = 1

            j = SegmentLength / CircleCount

            r = 0
            Do While CircleCount > 0
                ' Circles sit at start, start + j, and so on; none lands on the segment's end,
                ' which is the next segment's start.
                Origin3D = LineElm.PointAtDistance(Segments(0) + r)
                CircleElm = MSApp.CreateEllipseElement2(TemplateElm, Origin3D, My.Settings.Radius, My.Settings.Radius, MSApp.Matrix3dIdentity, Fill)
                CircleElm.FillColor = ColorInt
                ' Each new circle becomes the template for the next, passing its symbology along.
                TemplateElm = CircleElm

                MSApp.ActiveModelReference.AddElement(CircleElm)

                CircleCount -= 1
                RetCount += 1
                r += j
            Loop

        Next

        ' Open elements get one more circle at the end point, which the loop never reaches. Shapes
        ' and complex shapes skip this step.
        If (Not (Element.Type = MicroStationDGN.MsdElementType.msdElementTypeShape)) And _
            (Not (Element.Type = MicroStationDGN.MsdElementType.msdElementTypeComplexShape)) Then
            RetCount += 1

            CircleElm = MSApp.CreateEllipseElement2(TemplateElm, LineElm.EndPoint, My.Settings.Radius, My.Settings.Radius, MSApp.Matrix3dIdentity, Fill)
            CircleElm.FillColor = ColorInt
            TemplateElm = CircleElm

            MSApp.ActiveModelReference.AddElement(CircleElm)
        End If

        ' The count shown includes that end circle.
        MSApp.ShowTempMessage(MicroStationDGN.MsdStatusBarArea.msdStatusBarAreaLeft, CType(RetCount, String) & "個のコーンを配置しました")

    End Sub

    ''' <summary>
    ''' A reset ends the tool and returns MicroStation to its default command.
    ''' </summary>
    Public Sub LocateReset() Implements MicroStationDGN.ILocateCommandEvents.LocateReset
        MSApp.CommandState.StartDefaultCommand()
    End Sub

    Public Sub Start() Implements MicroStationDGN.ILocateCommandEvents.Start
        Dim Locate As MicroStationDGN.LocateCriteria

        ' The criteria start from all types excluded, so only the five types added below can be
        ' picked.
        Locate = MSApp.CommandState.CreateLocateCriteria(False)
        Locate.ExcludeAllTypes()

        Locate.IncludeType(MicroStationDGN.MsdElementType.msdElementTypeLine)
        Locate.IncludeType(MicroStationDGN.MsdElementType.msdElementTypeLineString)
        Locate.IncludeType(MicroStationDGN.MsdElementType.msdElementTypeShape)
        Locate.IncludeType(MicroStationDGN.MsdElementType.msdElementTypeComplexString)
        Locate.IncludeType(MicroStationDGN.MsdElementType.msdElementTypeComplexShape)

        MSApp.CommandState.SetLocateCriteria(Locate)

        ' AccuSnap helps pick an element, and the status bar shows the command name and a prompt.
        MSApp.CommandState.EnableAccuSnap()
        MSApp.ShowCommand("コーン")
        MSApp.ShowPrompt("線分要素を選択してください")
    End Sub

    ''' <summary>
    ''' Saves the current radius and spacing and ends the locate command. Any exception is swallowed
    ''' so closing still proceeds.
    ''' </summary>
    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            My.Settings.Radius = Convert.ToDouble(nudRadius.Value)
            My.Settings.Space = Convert.ToDouble(nudSpace.Value)
            My.Settings.Save()

            MSApp.CommandState.StartDefaultCommand()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The TopMost setting changes in memory here and reaches disk only through Save on close.
    ''' </summary>
    Private Sub cmiTopMost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiTopMost.Click
        Me.TopMost = cmiTopMost.Checked
        My.Settings.TopMost = cmiTopMost.Checked
    End Sub

    Private Sub cmiRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiRefresh.Click
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Opens the manual beside the executable using the shell's file association; any failure shows
    ''' the full exception text.
    ''' </summary>
    Private Sub Main_HelpButtonClicked(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Try
            System.Diagnostics.Process.Start(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Torisetsu.pdf"))
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub cmiHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiHelp.Click
        Try
            System.Diagnostics.Process.Start(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Torisetsu.pdf"))
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' LocateFilter reads My.Settings.Space on each pick, so a new value applies to the next pick
    ''' without closing the form.
    ''' </summary>
    Private Sub nudSpace_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudSpace.ValueChanged
        If LoadFlag = True Then
            My.Settings.Space = Convert.ToDouble(nudSpace.Value)
        End If
    End Sub

    Private Sub nudRadius_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudRadius.ValueChanged
        If LoadFlag = True Then
            My.Settings.Radius = Convert.ToDouble(nudRadius.Value)
        End If
    End Sub

    ''' <summary>
    ''' Joins the complex string's components into one line string in order. If any component is not
    ''' a line element, it returns Nothing. Repeated points are found by X and Y only; Z is ignored.
    ''' </summary>
    Public Function AsComplexString2Line(ByVal cString As MicroStationDGN.ComplexStringElement) As MicroStationDGN.LineElement
        Dim ElmEnum As MicroStationDGN.ElementEnumerator
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim VertArray(0) As MicroStationDGN.Point3d
        Dim VertPoint() As MicroStationDGN.Point3d

        ' VertArray starts with one spare slot and grows by each component's vertex count. The
        ' spare slot is trimmed at the end. A shared end point is kept once. For example, two
        ' 2-vertex lines joined end to start give 1→3→5→4 slots, 3 filled, trimmed to 3.
        ElmEnum = cString.Drop

        Do Until ElmEnum.MoveNext = False
            If ElmEnum.Current.IsLineElement = False Then
                Return Nothing
            End If

            VertPoint = CType(ElmEnum.Current.AsLineElement.GetVertices, MicroStationDGN.Point3d())

            Array.Resize(VertArray, VertArray.Length + VertPoint.Length)

            For j = 0 To VertPoint.GetUpperBound(0)
                If (i > 0) AndAlso ((VertArray(i - 1).X = VertPoint(j).X) And (VertArray(i - 1).Y = VertPoint(j).Y)) Then
                    ' Instead of filling the slot, shrinking keeps the length one more than the
                    ' filled count, which the trim at the end relies on.
                    Array.Resize(VertArray, VertArray.Length - 1)
                Else
                    VertArray(i) = VertPoint(j)
                    i += 1
                End If
            Next
        Loop

        ' Drops the one spare slot, leaving only filled vertices.
        Array.Resize(VertArray, VertArray.Length - 1)

        AsComplexString2Line = MSApp.CreateLineElement1(Nothing, VertArray)
    End Function

    ''' <summary>
    ''' Does the same flattening as AsComplexString2Line, with the same rules, for a complex shape.
    ''' The result is an open line element, so LocateFilter handles its last segment by the shape
    ''' rule.
    ''' </summary>
    Public Function AsComplexShape2Line(ByVal cString As MicroStationDGN.ComplexShapeElement) As MicroStationDGN.LineElement
        Dim ElmEnum As MicroStationDGN.ElementEnumerator
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim VertArray(0) As MicroStationDGN.Point3d
        Dim VertPoint() As MicroStationDGN.Point3d

        ElmEnum = cString.Drop

        Do Until ElmEnum.MoveNext = False
            If ElmEnum.Current.IsLineElement = False Then
                Return Nothing
            End If

            VertPoint = CType(ElmEnum.Current.AsLineElement.GetVertices, MicroStationDGN.Point3d())

            Array.Resize(VertArray, VertArray.Length + VertPoint.Length)

            For j = 0 To VertPoint.GetUpperBound(0)
                If (i > 0) AndAlso ((VertArray(i - 1).X = VertPoint(j).X) And (VertArray(i - 1).Y = VertPoint(j).Y)) Then
                    Array.Resize(VertArray, VertArray.Length - 1)
                Else
                    VertArray(i) = VertPoint(j)
                    i += 1
                End If
            Next
        Loop

        Array.Resize(VertArray, VertArray.Length - 1)

        AsComplexShape2Line = MSApp.CreateLineElement1(Nothing, VertArray)
    End Function
End Class
