''' <summary>
''' Drives the 詳細設定 dialog, opened from the main window, over designs that have levels and line
''' styles. It checks where the dialog opens and which lists it fills from the design and from fixed
''' ranges. It checks which values the dialog shows from the active record or from My.Settings, and
''' how it reacts to a saved level the design lacks. Detail needs the dialog to be the main window's
''' only owned form, since Single fails otherwise.
''' </summary>
Public Class SettingsTests
    Private Const Records As String = "unit m;level A;level B;style S1;style S2;active B 7 S2 3 2 9"

    ' 詳細設定 as the main window opens it; a test disposes it, so the next one opens anew.
    Private Shared Function Detail(ByVal Form As PD_Cone.Main) As PD_Cone.Settings
        Form.btnSettings.PerformClick()
        Return CType(Form.OwnedForms.Single(), PD_Cone.Settings)
    End Function

    Private Shared Function Texts(ByVal Detail As PD_Cone.Settings) As String
        Return String.Join(" ", Detail.cboLevel.Text, Detail.cboColor.Text, Detail.cboLStyle.Text,
                           Detail.cboWeight.Text, Detail.cboFillMode.Text, Detail.cboFillColor.Text)
    End Function

    Private Shared Function Items(ByVal List As ComboBox) As String
        Return String.Join(" ", List.Items.Cast(Of Object)())
    End Function

    <Fact>
    Public Sub OpensUnderTheMainWindowWithTheDesignsLists()
        Saved.IsActive = True
        Using Form = Open(Records), Shown = Detail(Form)
            Assert.Equal(New Point(Form.Left, Form.Bottom), Shown.Location)
            Assert.Equal("ByCell ByLevel A B", Items(Shown.cboLevel))
            Assert.Equal("ByCell ByLevel S1 S2", Items(Shown.cboLStyle))
            ' Range(0, 255) gives the 255 colours 0 to 254, and Range(0, 32) gives weights 0 to
            ' 31, each after ByCell and ByLevel.
            Assert.Equal("ByCell ByLevel " & String.Join(" ", Enumerable.Range(0, 255)), Items(Shown.cboColor))
            Assert.Equal(Items(Shown.cboColor), Items(Shown.cboFillColor))
            Assert.Equal("ByCell ByLevel " & String.Join(" ", Enumerable.Range(0, 32)), Items(Shown.cboWeight))
            Assert.Equal("なし べた塗り 縁取り", Items(Shown.cboFillMode))
        End Using
    End Sub

    <Theory>
    <InlineData("active B 7 S2 3 2 9", "B 7 S2 3 縁取り 9")>
    <InlineData("active A ByLevel ByCell ByCell 0 ByCell", "A ByLevel ByCell ByCell なし ByCell")>
    Public Sub ShowsTheActiveAttributes(ByVal Active As String, ByVal Expected As String)
        Saved.IsActive = True
        Using Form = Open("level A;level B;style S1;style S2;" & Active)
            Using Shown = Detail(Form)
                ' Fill mode 2 shows as 縁取り and 0 as なし, while ByLevel and ByCell values show by
                ' name.
                Assert.Equal(Expected, Texts(Shown))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ASavedLevelTheDesignLacksTurnsYellowAndSwitchesToTheActiveAttributes()
        Saved.IsActive = False
        Saved.Level = "Gone"
        Saved.Color = "12"
        Using Form = Open(Records), Shown = Detail(Form)
            Assert.Equal(Color.Yellow, Shown.cboLevel.BackColor)
            Assert.True(Shown.chkIsActive.Checked)
            Assert.True(Saved.IsActive)
            Assert.Equal("B 7 S2 3 縁取り 9", Texts(Shown))
            ' The level falls back to the active record's B and is saved, but the saved colour
            ' keeps 12 while the dialog shows the active 7.
            Assert.Equal("B", Saved.Level)
            Assert.Equal("12", Saved.Color)
        End Using
    End Sub

    <Fact>
    Public Sub ShowsTheSavedChoicesAndStoresANewOne()
        Saved.IsActive = False
        Saved.Level = "A"
        Saved.Color = "12"
        Saved.LStyle = "ByCell"
        Saved.Weight = "ByCell"
        Saved.FillMode = "べた塗り"
        Saved.FillColor = "ByLevel"
        Using Form = Open(Records), Shown = Detail(Form)
            Assert.Equal("A 12 ByCell ByCell べた塗り ByLevel", Texts(Shown))
            Shown.chkIsActive.Checked = True
            ' Turning IsActive on and off again must bring back the saved choices, not leave the
            ' active ones.
            Shown.chkIsActive.Checked = False
            Assert.Equal("A 12 ByCell ByCell べた塗り ByLevel", Texts(Shown))
            ' Index 9 is colour 7, because ByCell and ByLevel take indexes 0 and 1.
            Shown.cboColor.SelectedIndex = 9
            Assert.Equal("7", Saved.Color)
        End Using
    End Sub
End Class
