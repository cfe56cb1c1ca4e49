' Lets the user pick drawing attributes (level, line style, color, weight, fill color, fill mode)
' from lists built from the active design file, and stores each pick in My.Settings. On load, the
' lists are filled first, and then ReadSettings shows either the application's active attributes
' or the saved choices, depending on IsActive. Each selection handler writes its box's text to
' My.Settings unless ActiveFlag is set. Toggling the check box saves IsActive and runs
' ReadSettings again, and ReadSettings can itself toggle the box.
Imports MicroStationDGN

Public Class Settings

    Private TMPApp As Application
    ' True while ReadSettings shows the active attributes, so the handlers don't store them.
    Private ActiveFlag As Boolean = False

    Private Sub Settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Every later read of the design file and of the active settings goes through this one
        ' object.
        TMPApp = New Application

        ' This must run before ReadSettings, since the saved text is matched against the list
        ' items.
        Call InitializeSettings()
        Call ReadSettings()

    End Sub


    ''' <summary>
    ''' 属性コントロール初期化
    ''' </summary>
    Private Sub InitializeSettings()

        Dim buf As Integer = 0

        ' Level
        Me.cboLevel.Items.Add("ByCell")
        Me.cboLevel.Items.Add("ByLevel")
        For Each lv As Level In TMPApp.ActiveDesignFile.Levels
            Me.cboLevel.Items.Add(lv.Name)
        Next

        ' LineStyle
        Me.cboLStyle.Items.Add("ByCell")
        Me.cboLStyle.Items.Add("ByLevel")

        For Each ls As MicroStationDGN.LineStyle In TMPApp.ActiveDesignFile.LineStyles
            Me.cboLStyle.Items.Add(ls.Name)
        Next

        ' Color
        Me.cboColor.Items.Add("ByCell")
        Me.cboFillColor.Items.Add("ByCell")

        Me.cboColor.Items.Add("ByLevel")
        Me.cboFillColor.Items.Add("ByLevel")


        ' The colors are added as Integer items, 0 to 254, so each list holds 257 entries with the
        ' two pseudo-entries.
        For buf = 0 To 254
            Me.cboColor.Items.Add(buf)
            Me.cboFillColor.Items.Add(buf)
        Next

        ' LineWeight
        Me.cboWeight.Items.Add("ByCell")
        Me.cboWeight.Items.Add("ByLevel")
        ' The weights 0 to 31 give 34 items in all.
        For buf = 0 To 31
            Me.cboWeight.Items.Add(buf)
        Next

        ' ReadSettings sets SelectedIndex straight from ActiveSettings.FillMode, so each item's
        ' position serves as its fill mode number.
        Me.cboFillMode.Items.Add("なし")
        Me.cboFillMode.Items.Add("べた塗り")
        Me.cboFillMode.Items.Add("縁取り")

    End Sub

    ''' <summary>
    ''' コントロールに読み込まれている属性設定を表示
    ''' </summary>
    Private Sub ReadSettings()

        Dim buf As Integer = 0

        Try

            Me.chkIsActive.Checked = My.Settings.IsActive

            If Me.chkIsActive.Checked Then
                ' Setting Text here raises SelectedIndexChanged. ActiveFlag keeps the active
                ' attributes out of My.Settings, so the saved choices stay.
                ActiveFlag = True
                Me.cboLevel.Text = TMPApp.ActiveSettings.Level.Name

                buf = TMPApp.ActiveSettings.Color
                ' The ByLevel and ByCell sentinels are tested first. Any other value shows as its
                ' number, so color 3 shows "3" and matches item 3.
                If buf = TMPApp.ByLevelColor Then
                    Me.cboColor.Text = "ByLevel"
                ElseIf buf = TMPApp.ByCellColor Then
                    Me.cboColor.Text = "ByCell"
                Else
                    Me.cboColor.Text = TMPApp.ActiveSettings.Color.ToString
                End If

                Dim d As String = TMPApp.ActiveSettings.LineStyle.Name

                ' Line styles are compared by name, not by object.
                If d = TMPApp.ByCellLineStyle.Name Then
                    Me.cboLStyle.Text = "ByCell"
                ElseIf d = TMPApp.ByLevelLineStyle.Name Then
                    Me.cboLStyle.Text = "ByLevel"
                Else
                    Me.cboLStyle.Text = TMPApp.ActiveSettings.LineStyle.Name
                End If

                buf = TMPApp.ActiveSettings.LineWeight
                If buf = TMPApp.ByCellLineWeight Then
                    Me.cboWeight.Text = "ByCell"
                ElseIf buf = TMPApp.ByLevelLineWeight Then
                    Me.cboWeight.Text = "ByLevel"
                Else
                    Me.cboWeight.Text = TMPApp.ActiveSettings.LineWeight.ToString
                End If

                buf = TMPApp.ActiveSettings.FillColor
                If buf = TMPApp.ByLevelColor Then
                    Me.cboFillColor.Text = "ByLevel"
                ElseIf buf = TMPApp.ByCellColor Then
                    Me.cboFillColor.Text = "ByCell"
                Else
                    Me.cboFillColor.Text = TMPApp.ActiveSettings.FillColor.ToString
                End If

                Me.cboFillMode.SelectedIndex = TMPApp.ActiveSettings.FillMode

            Else

                ' FindStringExact returns -1 when no item matches.
                If Not Me.cboLevel.FindStringExact(My.Settings.Level) >= 0 Then
                    Me.cboLevel.BackColor = Color.Yellow
                    ' A saved level missing from the list switches the form to active attributes.
                    ' This raises CheckedChanged, which saves IsActive and re-reads nested inside
                    ' this call. The active level shown then replaces the missing one.
                    Me.chkIsActive.Checked = True
                    ' The nested ReadSettings has already shown the active level with ActiveFlag
                    ' set, so the handler skipped it. The value is stored here instead.
                    My.Settings.Level = Me.cboLevel.Text
                    ' This skips the rest, including the flag reset at the end, but the nested
                    ' call has already cleared ActiveFlag.
                    Exit Sub
                Else
                    Me.cboLevel.Text = My.Settings.Level
                End If

                ' A missing line style is only highlighted, not replaced.
                If Not Me.cboLStyle.FindStringExact(My.Settings.LStyle) >= 0 Then
                    Me.cboLStyle.BackColor = Color.Yellow
                Else
                    Me.cboLStyle.Text = My.Settings.LStyle
                End If

                Me.cboColor.Text = My.Settings.Color

                Me.cboWeight.Text = My.Settings.Weight
                Me.cboFillColor.Text = My.Settings.FillColor
                Me.cboFillMode.Text = My.Settings.FillMode
                ' Empty text falls back to ByLevel, for example when nothing has been saved yet.
                ' Because ActiveFlag is false, the handler stores that default.
                If Me.cboColor.Text = String.Empty Then Me.cboColor.Text = "ByLevel"
                If Me.cboLStyle.Text = String.Empty Then Me.cboLStyle.Text = "ByLevel"
                If Me.cboWeight.Text = String.Empty Then Me.cboWeight.Text = "ByLevel"
                If Me.cboFillColor.Text = String.Empty Then Me.cboFillColor.Text = "ByLevel"
                ' Fill mode falls back to its first item instead.
                If Me.cboFillMode.Text = String.Empty Then Me.cboFillMode.Text = Me.cboFillMode.Items.Item(0).ToString
            End If

        Catch ex As Exception
            ' Any exception from either branch ends here with the same message.
            MessageBox.Show("PowerDraftが起動していません", Me.Text, MessageBoxButtons.OK)
        End Try
        ' Reached on every path except the Exit Sub above.
        ActiveFlag = False

    End Sub

    Private Sub cboLevel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLevel.SelectedIndexChanged

        ' Every selection change, including those made in code, is stored at once, but not the
        ' active attributes that ReadSettings shows.
        If ActiveFlag = False Then My.Settings.Level = Me.cboLevel.Text

    End Sub

    Private Sub cboColor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboColor.SelectedIndexChanged

        If ActiveFlag = False Then My.Settings.Color = Me.cboColor.Text

    End Sub

    Private Sub cboLStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLStyle.SelectedIndexChanged

        If ActiveFlag = False Then My.Settings.LStyle = Me.cboLStyle.Text

    End Sub

    Private Sub cboWeight_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWeight.SelectedIndexChanged

        If ActiveFlag = False Then My.Settings.Weight = Me.cboWeight.Text

    End Sub

    Private Sub cboFillMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFillMode.SelectedIndexChanged

        If ActiveFlag = False Then My.Settings.FillMode = Me.cboFillMode.Text

    End Sub

    Private Sub cboFillColor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFillColor.SelectedIndexChanged

        If ActiveFlag = False Then My.Settings.FillColor = Me.cboFillColor.Text

    End Sub

    Private Sub chkIsActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIsActive.CheckedChanged

        ' The value is saved before the re-read, since ReadSettings picks its branch from
        ' My.Settings.IsActive. When it sets Checked itself, this handler runs again, nested.
        My.Settings.IsActive = Me.chkIsActive.Checked

        Call ReadSettings()

    End Sub

End Class
