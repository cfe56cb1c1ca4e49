' The tests share the environment variable, standard output and My.Settings: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' A test's own design file for the stand-in, and the Main form shown on it as the program does.
Module Design
    ReadOnly Property Saved As PD_Cone.My.MySettings
        Get
            Return PD_Cone.My.MySettings.Default
        End Get
    End Property

    ' Records are split by ";".
    Function Open(ByVal Records As String) As PD_Cone.Main
        Dim File As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(File, Records.Split(";"c))
        Environment.SetEnvironmentVariable("MICROSTATION_DESIGN", File)
        Dim Form As New PD_Cone.Main
        Form.Show()
        Return Form
    End Function

    ' Clicks 配置 and returns the lines that the CAD program printed.
    Function Place(ByVal Form As PD_Cone.Main) As String()
        Dim Printed As New IO.StringWriter, Before As IO.TextWriter = Console.Out
        Console.SetOut(Printed)
        Try
            Form.btnExecute.PerformClick()
        Finally
            Console.SetOut(Before)
        End Try
        Return Printed.ToString().Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ' The printed circles' fields after the record's name: centre, radius and symbology.
    Function Circles(ByVal Printed As String()) As String()()
        Return Printed.Where(Function(l) l.StartsWith("ellipse ")).Select(Function(l) l.Split(" "c).Skip(1).ToArray()).ToArray()
    End Function

    ' The circles' centres, rounded to 3 decimals, split by spaces.
    Function Centres(ByVal Printed As String()) As String
        Return String.Join(" ", Circles(Printed).Select(Function(c) String.Join(",", c(0).Split(","c).Select(
            Function(v) Math.Round(Double.Parse(v, Globalization.CultureInfo.InvariantCulture), 3).ToString(Globalization.CultureInfo.InvariantCulture)))))
    End Function
End Module
