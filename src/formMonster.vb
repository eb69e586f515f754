' Loads seventeen settings from the INI file named by MonsterINI (fourteen under "Fonts", three
' under "Game"), shows them in checkboxes, labels and option buttons, and writes them back on
' Save. The keyValue array is the hub: ReadIni fills it on load, fillOutTheForm copies it into the
' controls, loadPresets overwrites it and then refills the controls, and buildArrayFromFormValues
' copies the controls back into it just before writing. The suppressCombo flag stops code that
' resets the preset combo from applying a preset.
Imports System.Text

Public Class formMonster
    ' ==================================================================================
    ' Configuration — graphic fonts, languages and miscellaneous toggles
    ' ==================================================================================
    Private Shared ReadOnly CatNames() As String =
        {"Pitboard (Overlay)", "Dashboard & Gauges", "Race Loading Screen", "Scrolling Messages"}
    ''' <summary>
    ''' Parallel arrays of 17 entries (upper bound 16): 0-4 are use flags, 5-8 font names, 9-12 font
    ''' sizes, 13 the language file and 14-16 game flags. Names are only filled in Load, so every
    ''' read and write depends on Load running first.
    ''' </summary>
    Private ReadOnly keyName(16) As String
    Private ReadOnly keyValue(16) As String
    ''' <summary>
    ''' True while code sets Combo1.SelectedIndex itself, so the change handler skips loadPresets.
    ''' </summary>
    Private suppressCombo As Boolean

    ' ==================================================================================
    ' INI Access Methods
    ' ==================================================================================
    Private Declare Ansi Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileString" ( _
        ByVal section As String, ByVal key As String, ByVal def As String, _
        ByVal retVal As StringBuilder, ByVal size As Integer, _
        ByVal file As String) As Integer

    Private Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileString" ( _
        ByVal section As String, ByVal key As String, ByVal value As String, _
        ByVal file As String) As Integer

    ' ==================================================================================
    ' Building
    ' ==================================================================================
    Private Shared Function Lbl(text As String, x As Integer, y As Integer) As Label
        ' UseMnemonic is off so an ampersand, as in "Dashboard & Gauges", is shown literally
        ' instead of becoming an access key.
        Return New Label() With {
            .AutoSize = True, .UseMnemonic = False,
            .Location = New Point(x, y), .Text = text,
            .Font = New Font("Segoe UI", 8)}
    End Function

    ' ==================================================================================
    ' Control events
    ' ==================================================================================
    Private Sub formMonster_Load(sender As System.Object, e As System.EventArgs) _
        Handles MyBase.Load

        ' Wire events
        For Each c In chkValue : AddHandler c.CheckedChanged, AddressOf chkValue_Changed : Next
        ' The Tag of each font button and each command button must hold an integer, which
        ' commFont_Click and Command_Click use as an index.
        For Each c In commFont : AddHandler c.Click, AddressOf commFont_Click : Next
        AddHandler Command(0).Click, AddressOf Command_Click
        AddHandler Command(1).Click, AddressOf Command_Click

        ' Read INI
        keyName(0) = "gOSFontUseGlobal"
        keyName(1) = "gOSFontUse_SmallLCD"
        keyName(2) = "gOSFontUse_Small"
        keyName(3) = "gOSFontUse_Medium"
        keyName(4) = "gOSFontUse_Large"
        keyName(5) = "gOSFontName_SmallLCD"
        keyName(6) = "gOSFontName_Small"
        keyName(7) = "gOSFontName_Medium"
        keyName(8) = "gOSFontName_Large"
        keyName(9) = "gOSFontSize_SmallLCD"
        keyName(10) = "gOSFontSize_Small"
        keyName(11) = "gOSFontSize_Medium"
        keyName(12) = "gOSFontSize_Large"
        keyName(13) = "gLocalizationFile"
        keyName(14) = "kookyHornFlag"
        keyName(15) = "latencyDisplay"
        keyName(16) = "showHiddenTrack"
        ' Keys 0-13 are read from the Fonts section and 14-16 from Game; Command_Click writes them
        ' back with the same split.
        For I = 0 To 13
            keyValue(I) = ReadIni("Fonts", keyName(I))
        Next I
        For I = 14 To 16
            keyValue(I) = ReadIni("Game", keyName(I))
        Next I

        ' Fill in the form
        suppressCombo = True
        ' Item 0 is a placeholder, and selecting it inside the suppressCombo guard applies no
        ' preset.
        Combo1.Items.AddRange({"~ Use Presets ~", "Preset (Stock)", "Preset (M)",
            "Preset (C)", "Preset (J)", "Preset (S)", "Preset (B)"})
        Combo1.SelectedIndex = 0
        suppressCombo = False
        fillOutTheForm()
    End Sub

    Private Function ReadIni(ByVal section As String, _
        ByVal key As String) As String

        Dim sb As New System.Text.StringBuilder(255)

        ' A missing key yields "Empty", which matches no expected value: its checkbox stays
        ' unchecked, its label shows "Empty" and no language option is set. Values longer than the
        ' 255-character buffer are cut short.
        GetPrivateProfileString(section, key, "Empty", _
            sb, sb.Capacity, MonsterINI)

        ReadIni = Trim(sb.ToString)
    End Function

    Private Sub fillOutTheForm()
        For I = 0 To 4
            ' Only the exact text "1" checks a box; "0", "Empty" or anything else leaves it
            ' unchecked.
            chkValue(I).Checked = keyValue(I) = "1"
        Next I
        For I = 0 To 3
            ' Labels 0-3 show the names (keys 5-8) and labels 4-7 the sizes (keys 9-12); for
            ' example, labelVal(5) shows keyValue(10), the Small size.
            labelVal(I).Text = keyValue(I + 5)
            labelVal(I + 4).Text = keyValue(I + 9)
        Next I

        ' Determine language file
        Select Case LCase(keyValue(13))
            ' The value was lowercased, so "UI\MTM2.loc" matches; an unknown file leaves the
            ' option buttons as they were.
            Case "ui\mtm2.loc" : opLoc(0).Checked = True
            Case "ui\mtm2-fun.loc" : opLoc(1).Checked = True
            Case "ui\mtm2-pig.loc" : opLoc(2).Checked = True
        End Select

        ' Some miscellaneous flags & setting
        chkThings(0).Checked = keyValue(14) = "1"
        chkThings(1).Checked = keyValue(15) = "1"
        ' The hidden-track box is checked only for "666"; every other value, including "1", leaves
        ' it unchecked.
        chkThings(2).Checked = keyValue(16) = "666"

        ' Enable/disable on controls
        RefreshEnableStates()
    End Sub

    Private Sub Combo1_SelectedIndexChanged(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Combo1.SelectedIndexChanged

        ' The SelectedIndex > 0 test keeps the placeholder at index 0 from applying a preset.
        If Not suppressCombo AndAlso Combo1.SelectedIndex > 0 AndAlso
            Combo1.SelectedIndex < Combo1.Items.Count Then

            loadPresets(Combo1.SelectedIndex)
        End If
    End Sub

    Private Sub chkValue_Changed(sender As Object, e As EventArgs)
        RefreshEnableStates()
    End Sub

    Private Sub RefreshEnableStates()
        ' chkValue(0) is the master switch: while it is off, the combo, the four size checkboxes
        ' and all font buttons are disabled. Each font button i-1 also needs its own size box i to
        ' be checked.
        Dim formOn As Boolean = chkValue(0).Checked
        Combo1.Enabled = formOn
        For i As Integer = 1 To 4
            chkValue(i).Enabled = formOn
            commFont(i - 1).Enabled = formOn AndAlso chkValue(i).Checked
        Next
    End Sub

    Private Sub commFont_Click(sender As Object, e As EventArgs)
        ' Tag 0-3 picks the font slot, the same index used for the name labels; its size label is
        ' index + 4.
        Dim index As Integer = CType(CType(sender, Control).Tag, Integer)

        ' Choosing a font by hand sets the combo back to the placeholder without applying a
        ' preset.
        suppressCombo = True
        Combo1.SelectedIndex = 0
        suppressCombo = False

        Using dlg As New FontDialog() With {.ShowEffects = True}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return

            Dim pickedFont As Font = dlg.Font
            Dim selectedFont = pickedFont.Name

            ' The name is repeated three times and the style is added to the last part, so Tahoma
            ' Bold becomes "Tahoma,Tahoma,Tahoma Bold", the same form the presets use.
            Dim fontName As String = selectedFont & "," & selectedFont & "," & selectedFont
            If pickedFont.Bold Then fontName &= " Bold"
            If pickedFont.Italic Then fontName &= " Italic"
            labelVal(index).Text = fontName

            ' CInt rounds half to even, so 10.5pt gives 10. Slots 0-1 get the "-9,-9,-" prefix and
            ' slots 2-3 get "-10,-10,-"; for example, 12pt on slot 2 gives "-10,-10,-12".
            Dim FontSize As Integer = CInt(pickedFont.SizeInPoints)
            If index = 0 OrElse index = 1 Then
                labelVal(index + 4).Text = "-9,-9,-" & FontSize
            Else
                labelVal(index + 4).Text = "-10,-10,-" & FontSize
            End If
        End Using
    End Sub

    Private Sub loadPresets(index As Integer)
        Select Case index
            Case 1 ' Arial (stock)
                ' Each preset passes thirteen values in keyValue order: five use flags, four
                ' names, four sizes. The stock preset clears every flag, including the master
                ' switch.
                SetFonts("0", "0", "0", "0", "0",
                        "Arial,Arial,Arial", "Arial,Arial,Arial",
                        "Arial,Arial,Arial Bold", "Arial,Arial,Arial Bold",
                        "-9,-9,-16", "-9,-9,-16", "-10,-10,-16", "-10,-10,-26")
            Case 2 ' M
                SetFonts("1", "1", "1", "0", "1",
                        "Modern,Modern,Modern", "Modern,Modern,Modern",
                        "Arial,Arial,Arial Bold", "Modern,Modern,Modern",
                        "-9,-9,-10", "-9,-9,-10", "-10,-10,-16", "-10,-10,-6")
            Case 3 ' C
                SetFonts("1", "1", "1", "0", "1",
                        "Modern,Modern,Modern", "Modern,Modern,Modern",
                        "Arial,Arial,Arial Bold", "System,System,System",
                        "-9,-9,-10", "-9,-9,-10", "-10,-10,-16", "-10,-10,-8")
            Case 4 ' J
                SetFonts("1", "1", "1", "0", "1",
                        "Modern,Modern,Modern ", "Modern,Modern,Modern ",
                        "Arial,Arial,Arial Bold", "Modern,Modern,Modern",
                        "-9,-9,-10", "-9,-9,-10", "-10,-10,-16", "-10,-10,-12")
            Case 5 ' S
                SetFonts("1", "1", "1", "0", "1",
                         "Tahoma,Tahoma,Tahoma", "Tahoma,Tahoma,Tahoma",
                         "Tahoma,Tahoma,Tahoma Bold", "Tahoma,Tahoma,Tahoma",
                         "-9,-9,-10", "-9,-9,-10", "-10,-10,-16", "-10,-10,-12")
            Case 6 ' B
                SetFonts("1", "1", "1", "1", "1",
                        "Tahoma,Tahoma,Tahoma Bold", "Verdana,Verdana,Verdana Italic",
                        "Tahoma,Tahoma,Tahoma Bold", "Lucida Console,Lucida Console,Lucida Console Bold",
                        "-9,-9,-14", "-9,-9,-12", "-10,-10,-14", "-10,-10,-28")
        End Select
        ' Every call, even with an index outside 1-6 that leaves the fonts unchanged, resets the
        ' language file and game flags. "2" for key 15 leaves the latency box unchecked.
        keyValue(13) = "UI\MTM2.loc"
        keyValue(14) = "1"
        keyValue(15) = "2"
        keyValue(16) = "0"
        ' Refreshing the controls also reruns RefreshEnableStates, so the enabled states follow
        ' the preset's flags.
        fillOutTheForm()
    End Sub

    Private Sub SetFonts(ParamArray vals() As String)
        ' Callers must pass at least thirteen values, and any extra values are ignored.
        For I = 0 To 12
            keyValue(I) = vals(I)
        Next I
    End Sub

    Private Sub buildArrayFromFormValues()
        For I = 0 To 4
            keyValue(I) = If(chkValue(I).Checked, "1", "0")
        Next I
        For I = 0 To 3
            keyValue(I + 5) = labelVal(I).Text
            keyValue(I + 9) = labelVal(I + 4).Text
        Next I

        ' If no option is checked, keyValue(13) keeps its earlier value, such as the one read from
        ' the INI.
        If opLoc(0).Checked Then
            keyValue(13) = "UI\MTM2.loc"
        ElseIf opLoc(1).Checked Then
            keyValue(13) = "UI\MTM2-FUN.loc"
        ElseIf opLoc(2).Checked Then
            keyValue(13) = "UI\MTM2-PIG.loc"
        End If

        keyValue(14) = If(chkThings(0).Checked, "1", "0")
        ' An unchecked latency box is stored as "2", not "0".
        keyValue(15) = If(chkThings(1).Checked, "1", "2")
        keyValue(16) = If(chkThings(2).Checked, "666", "0")
    End Sub

    Private Sub Command_Click(sender As Object, e As EventArgs)
        ' Tag 0 closes without writing anything; Tag 1 saves and then closes.
        Select Case CType(CType(sender, Control).Tag, Integer)
            Case 0  ' Cancel
                Close()

            Case 1  ' Save
                ' With the master switch off, the stock preset is written into the controls first
                ' and then read back. The saved fonts become stock values, and the language and
                ' game flags are reset, whatever the user chose.
                If Not chkValue(0).Checked Then loadPresets(1)
                buildArrayFromFormValues()

                ' Each key goes back to the same section it was read from.
                For c As Integer = 0 To 13
                    WritePrivateProfileString("Fonts", keyName(c), keyValue(c), MonsterINI)
                Next
                For c As Integer = 14 To 16
                    WritePrivateProfileString("Game", keyName(c), keyValue(c), MonsterINI)
                Next
                Close()
        End Select
    End Sub

End Class
