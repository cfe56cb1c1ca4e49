''' <summary>
''' Checks the main window on its own design: its caption, the design's unit label beside both
''' fields, that spacing, radius and topmost are read from My.Settings and stored back as they
''' change, and that the PDF manual sits beside the program.
''' </summary>
Public Class MainTests
    <Fact>
    Public Sub StartsWithTheDesignsUnitBesideBothFields()
        Using Form = Open("unit m;line 0,0 1,0")
            Assert.Equal("コーン", Form.Text)
            Assert.Equal("m", Form.lblUnitSpace.Text)
            Assert.Equal("m", Form.lblUnitRadius.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SpacingAndRadiusAreStoredButNotTheDesignersValues()
        Saved.Space = 2.5
        Saved.Radius = 0.25
        Using Form = Open("unit m")
            Assert.Equal(2.5D, Form.nudSpace.Value)
            Assert.Equal(0.25D, Form.nudRadius.Value)
            ' Opening the form must not write the numeric fields' initial values over the saved
            ' spacing.
            Assert.Equal(2.5, Saved.Space)
            Form.nudSpace.Value = 4
            Form.nudRadius.Value = 0.5D
            Assert.Equal(4.0, Saved.Space)
            Assert.Equal(0.5, Saved.Radius)
        End Using
    End Sub

    <Fact>
    Public Sub TopMostClickTogglesAndStoresIt()
        Saved.TopMost = True
        Using Form = Open("unit m")
            Assert.True(Form.TopMost)
            Form.cmiTopMost.PerformClick()
            Assert.False(Form.TopMost)
            Assert.False(Saved.TopMost)
        End Using
    End Sub

    ' ヘルプ opens Torisetsu.pdf in the program's folder.
    <Fact>
    Public Sub TheManualStandsBesideTheProgram()
        ' CodeBase is a file URI, and LocalPath turns it into a path, so this finds the folder of
        ' the program's assembly rather than the test's.
        Dim Folder As String = IO.Path.GetDirectoryName(New Uri(GetType(PD_Cone.Main).Assembly.CodeBase).LocalPath)
        Assert.StartsWith("%PDF", IO.File.ReadAllText(IO.Path.Combine(Folder, "Torisetsu.pdf")))
    End Sub
End Class
