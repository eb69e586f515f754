' Holds the shared settings and the list helpers that the forms and Podini use. applyMainPath must
' run first, because it sets mainPath, absoluteDir and the ini paths. getCurrentVersion then uses
' absoluteDir to find the game executable, label it and set podLimit. getUserPreferences reads the
' stored preferences and applies them to the UI. The list helpers work on IVB6List objects and
' compare names case-insensitively. Sorting starts at index keepOnTop, so the entries above it
' keep their order.
Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Module CommonFunctions

    ''' <summary>
    ''' Shared state for the program: applyMainPath sets the paths, getCurrentVersion sets the
    ''' executable details and podLimit, and getUserPreferences sets the rest.
    ''' </summary>
    Public userPaths(3) As String,
           podiniFile As String,
           MonsterINI As String,
           MTM_EXE As String,
           PATH_TO_MTM_EXE As String,
           MTM_VERSION As String,
           podLimit As Integer,
           mainPath As String,
           absoluteDir As String,
           displayToolbar As String,
           sortMode As String

    ''' <summary>
    ''' ViewMode 1 means List3 holds every pod and its selection marks the active ones; in any other
    ''' mode List1 holds the active pods.
    ''' </summary>
    Public keepOnTop As Integer,
           ViewMode As Integer

    Sub applyMainPath()

        ''Pod directory

        Dim sMainPath As String = GetSetting(App.Title, "Prefs", "MainPath", "")

        ' Falls back to the application folder when no setting is stored or the stored folder no
        ' longer exists.
        If String.IsNullOrEmpty(sMainPath) OrElse Not Directory.Exists(sMainPath) Then sMainPath = App.Path

        ' Trailing backslashes are trimmed so that joining with "\pod.ini" gives a single
        ' separator, for example "C:\Game\" becomes "C:\Game\pod.ini".
        mainPath = sMainPath.TrimEnd("\"c)
        absoluteDir = mainPath
        podiniFile = mainPath & "\pod.ini"
        MonsterINI = mainPath & "\system\Monster.ini"

    End Sub

    Sub getUserPreferences(Optional ByVal calledFrom As String = "")

        ' Reads the four stored user directories; a slot whose path does not resolve keeps
        ' whatever userPaths(i) held before.
        For i = 0 To 3

            Dim FPath As String = "path(" & i & ")"
            Dim thisPath As String = GetSetting(App.Title,
                                                "userDir",
                                                FPath,
                                                "")

            If doesFileExist(thisPath) Then

                If calledFrom = "preferences" Then formDirectories.userDir(i).Text = thisPath
                userPaths(i) = thisPath

            End If

        Next

        displayToolbar = GetSetting(App.Title,
                                    "Prefs",
                                    "ToolbarDisplay",
                                    "yes")

        Call toggleToolbar(displayToolbar, "load")

        ' CInt throws if the stored text is not numeric; with no setting the default is 2.
        ViewMode = CInt(GetSetting(App.Title,
                                   "Prefs",
                                   "ViewMode",
                                   "2"))

        Call toggleViewmode(ViewMode, "load")

        ' With no setting, the default of 24 means sorting leaves entries 0 to 23 in place.
        keepOnTop = GetSetting(App.Title,
                               "Prefs",
                               "KeepOnTop",
                               24)

        sortMode = GetSetting(App.Title,
                              "Prefs",
                              "SortMode",
                              "no")

        Call DontToggleSortModeJustSetTheSortMenuCheckMarks()

        Call shortcutLinkCheck("all")

    End Sub

    Sub CopyToClipboard(ByVal thisList As IVB6List, Optional ByVal selected As Boolean = False)

        Dim strData As New StringBuilder

        ' The first line written is a count and the following lines are the names. In view mode 1
        ' only entries whose selection state equals `selected` are included, so the count is
        ' SelCount or its complement. For example, with 5 entries and 2 selected and selected =
        ' False, the text is "3" followed by the 3 unselected names.
        If ViewMode = 1 Then

            strData.Append(If(selected, thisList.SelCount, thisList.ListCount - thisList.SelCount))

            For Index As Integer = 0 To thisList.ListCount - 1

                If thisList.Selected(Index) = selected Then strData.Append(ControlChars.CrLf & thisList(Index))

            Next

        Else

            strData.Append(thisList.ListCount)

            For Index As Integer = 0 To thisList.ListCount - 1

                strData.Append(ControlChars.CrLf & thisList(Index))

            Next

        End If

        strData.Append(ControlChars.CrLf)

        ' Clipboard errors are ignored, so a failed copy leaves the clipboard as it was and shows
        ' nothing.
        Try
            Clipboard.Clear()
            Clipboard.SetText(strData.ToString)
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the first occurrence of each name and removes later copies, comparing
    ''' case-insensitively.
    ''' </summary>
    Sub removeDuplicates(ByVal thisList As IVB6List)

        Dim index As Integer

        '---search for duplicates
        '---compare one entry against entire list

        For listCT1 As Integer = 0 To thisList.ListCount - 1

            index = listCT1 + 1

            For listCT2 As Integer = index To thisList.ListCount - 1

                If LCase$(thisList(listCT1)) = LCase$(thisList(listCT2)) Then

                    thisList.RemoveItem(listCT2)
                    ' Steps back one so that the item which moved into the freed slot is compared
                    ' on the next pass.
                    listCT2 -= 1

                End If

            Next

        Next

    End Sub

    Sub SendToOtherList(ByVal Index As Integer,
                        ByVal source As IVB6List,
                        ByVal target As IVB6List,
                        Optional ByVal checkLimit As String = "")

        Dim Value As String
        Dim Matched As Boolean

        ' The value is lowercased so that the duplicate check against the target ignores case.
        Value = LCase$(source(Index))

        For listCT As Integer = 0 To target.ListCount - 1

            If LCase$(target(listCT)) = Value Then

                Matched = True
                Exit For

            End If

        Next

        ' In limit mode, a full target leaves both lists unchanged and shows a message. A name
        ' already in the target is removed from the source without being added again.
        If checkLimit = "checkLimit" Then

            If target.ListCount < podLimit Then

                If Not Matched Then

                    target.AddItem(source(Index))
                    source.RemoveItem(Index)

                    ' The sort starts at keepOnTop, so the entries above that index keep their
                    ' positions.
                    If LCase$(sortMode) = "yes" Then Quicksort(target, keepOnTop, target.ListCount - 1)

                Else

                    source.RemoveItem(Index)

                End If

            Else

                MessageBox.Show(MTM_VERSION & " pod limit is " & podLimit & " pods", "Pod Limit", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Else

            If Not Matched Then target.AddItem(source(Index))
            source.RemoveItem(Index)

        End If

        upDateCounters()

    End Sub

    Sub upDateCounters()

        With Form1

            ' In view mode 1 the counter is the number of selected entries in List3; otherwise it
            ' is List1's count, and Label4 shows List2's count.
            If ViewMode = 1 Then

                .Label3.Text = .List3.SelCount & "/" & podLimit

            Else

                .Label3.Text = .List1.ListCount & "/" & podLimit
                .Label4.Text = .List2.ListCount.ToString()

            End If

        End With

    End Sub

    Sub moveInList(ByVal Index As Integer,
                   ByVal thisList As IVB6List,
                   ByVal direction As String)

        Dim Value As String

        ' The first item cannot move up and the last cannot move down; these cases return without
        ' changing anything.
        If direction = "up" AndAlso Index <= 0 Then Return
        If direction = "down" AndAlso Index >= thisList.ListCount - 1 Then Return

        ' Swaps the item with its neighbour, the one above for "up" and the one below for any
        ' other direction.
        Value = thisList(Index + If(direction = "up", -1, 1))
        thisList(Index + If(direction = "up", -1, 1)) = thisList(Index)
        thisList(Index) = Value

    End Sub

    Sub getCurrentVersion()

        ' Prefers monster.exe and uses monsterx.exe only when the first does not exist;
        ' absoluteDir must already be set by applyMainPath.
        MTM_EXE = "monster.exe"
        PATH_TO_MTM_EXE = absoluteDir & "\" & MTM_EXE

        If Not File.Exists(PATH_TO_MTM_EXE) Then

            MTM_EXE = "monsterx.exe"
            PATH_TO_MTM_EXE = absoluteDir & "\" & MTM_EXE

        End If

        Dim FileByteLength As Long = 0

        If File.Exists(PATH_TO_MTM_EXE) Then

            FileByteLength = New FileInfo(PATH_TO_MTM_EXE).Length

        End If

        ' The version label comes only from the exact file size in bytes. A missing executable
        ' keeps the length at 0, which gives "Unknown".
        Select Case FileByteLength

            Case 2455552
                MTM_VERSION = "MTM1 Patched"
            Case 2707505
                MTM_VERSION = "MTM2 Community2"
            Case 2918400
                MTM_VERSION = "MTM2 Trial"
            Case 2920448
                MTM_VERSION = "MTM2 Unpatched"
            Case 2925568
                MTM_VERSION = "MTM2 Patched"
            Case 3109888
                MTM_VERSION = "MTM1 Unpatched"
            Case Else
                MTM_VERSION = "Unknown"

        End Select

        ' Reads the pod limit from the ini file rather than deriving it from the version.
        podLimit = ReadPodLimitFromMonsterIni()

        Dim pathToMonster As Boolean = File.Exists(PATH_TO_MTM_EXE)
        Dim patchedByteLength As Boolean = MTM_VERSION <> "Unknown"
        Dim hasCorePods As Boolean = MTM_VERSION = "MTM1 Unpatched" OrElse
                                    MTM_VERSION = "MTM1 Patched"
        Dim pathToMonsterINI As Boolean = File.Exists(MonsterINI)

        ' Enables or disables menu and toolbar items according to whether the executable exists,
        ' whether its size is known, which version it is, and whether Monster.ini exists.
        Form1.menuFile(5).Enabled = pathToMonster
        Form1.commFile(0).Enabled = pathToMonster
        Form1.toolbar(7).Enabled = patchedByteLength
        Form1.menuPrefs(1).Enabled = patchedByteLength
        Form1.menuReset.Enabled = Not hasCorePods
        Form1.menuPrefs(2).Enabled = pathToMonsterINI
        Form1.toolbar(9).Enabled = pathToMonsterINI

    End Sub
    ''' <summary>
    ''' Returns the first positive integer from a line shaped like "podLimit = N", matched
    ''' case-insensitively and allowing leading spaces. For example, "  PodLimit=120" gives 120,
    ''' while "podLimit = 0" is skipped. A value too large for Integer fails TryParse and is
    ''' skipped. A missing file, no matching line or a read error all give 99.
    ''' </summary>
    Function ReadPodLimitFromMonsterIni() As Integer

        Const defaultLimit As Integer = 99

        Try
            If File.Exists(MonsterINI) Then

                For Each line In File.ReadAllLines(MonsterINI)

                    Dim match = Regex.Match(line, "^\s*podLimit\s*=\s*(\d+)", RegexOptions.IgnoreCase)
                    Dim limit As Integer

                    If match.Success AndAlso Integer.TryParse(match.Groups(1).Value, limit) AndAlso limit > 0 Then

                        Return limit

                    End If

                Next

            End If
        Catch
        End Try

        Return defaultLimit

    End Function

    ''' <summary>
    ''' Opens the document or path through the shell; the result is 33 on success and 0 when
    ''' Process.Start throws.
    ''' </summary>
    Function StartDoc(ByVal DocName As String) As Long

        Try

            Dim psi As New ProcessStartInfo(DocName) With {.UseShellExecute = True}
            Process.Start(psi)

            StartDoc = 33

        Catch

            StartDoc = 0

        End Try

    End Function

    Function openBrowseBox(ByVal mode As String) As String

        ' Dialogs open in absoluteDir\ini when that folder exists, and in absoluteDir otherwise.
        Dim filePath As String = "",
                strFilter As String = "Pod Files (*.ini)|*.ini|All Files (*.*)|*.*",
                iniPath As String = If(DirExists(absoluteDir & "\ini"), absoluteDir & "\ini", absoluteDir)

        If mode = "save" Then

            Using saveDialog As New SaveFileDialog With {.Filter = strFilter,
                                                         .InitialDirectory = iniPath,
                                                         .Title = "Save File"}

                If saveDialog.ShowDialog(Form1) = DialogResult.OK Then filePath = saveDialog.FileName

            End Using

        Else

            Using openDialog As New OpenFileDialog With {.Filter = strFilter,
                                                         .InitialDirectory = iniPath,
                                                         .Title = "Open File"}

                If openDialog.ShowDialog(Form1) = DialogResult.OK Then filePath = openDialog.FileName

            End Using

        End If

        ' Returns an empty string when the dialog is cancelled.
        Return filePath

    End Function

    ''' <summary>
    ''' Matches files and folders alike. Only drive-letter and "/" paths count as absoluteDir-free;
    ''' everything else, including UNC paths, is joined to absoluteDir.
    ''' </summary>
    Function doesFileExist(ByVal sFileName As String) As Boolean

        ''file path from prefrences are absolute
        ''file path from open box are absolute
        ''file path from pod.ini are relative

        If String.IsNullOrEmpty(sFileName) Then Return False

        Dim sPath As String = If(isThisAUserPreference(sFileName), sFileName, absoluteDir & "\" & sFileName)

        Return File.Exists(sPath) OrElse Directory.Exists(sPath)

    End Function

    Function DirExists(ByVal dName As String) As Boolean

        Return Directory.Exists(dName)

    End Function

    Function numSpaces(ByVal source As String) As Integer

        ' Counts spaces by comparing lengths; for example, "a b c" gives 5 - 3 = 2.
        Return Len(source) - Len(Replace(source, " ", ""))

    End Function

    Private Function isThisAUserPreference(ByVal File As String) As Boolean

        ' True when characters 2 and 3 are ":\" or the path starts with "/", so "C:\x" and "/home/x"
        ' are true and "Stock\a.pod" is false.
        Return Right$(Left$(File, 3), 2) = ":\" OrElse Left$(File, 1) = "/"

    End Function

    Function checkINI(ByVal thisPath As String) As String

        If String.IsNullOrEmpty(thisPath) Then Return thisPath

        ' Adds ".ini" unless the path already ends with it in any letter case, so "pods" becomes
        ' "pods.ini" and "A.INI" is unchanged.
        Return If(Right$(LCase$(thisPath), 4) <> ".ini", thisPath & ".ini", thisPath)

    End Function

    Function StripNulls(ByVal OriginalStr As String) As String

        Dim NullChrPosition As Integer

        ' INSTR returns the first occurrence of the searched character
        ' it accepts two parameters: (searched string, searched character)

        NullChrPosition = InStr(OriginalStr, Chr(0))

        ' If there is a Chr$(0) in OriginalStr
        If NullChrPosition > 0 Then

            ' Return the part of the OriginalStr that appears in the string before 
            ' the occurence of the first Chr$(0). LEFT$ returns a string containing a 
            ' specified number of characters from the left side of a string.

            StripNulls = Left$(OriginalStr, NullChrPosition - 1)

        Else

            ' otherwise return the string itself
            StripNulls = OriginalStr

        End If

    End Function

    '  The QuickSort algorithm.
    '  This algorithm will order the items in the list between the indexes lower and upper
    '  which are passed to the function.

    Sub Quicksort(thisList As IVB6List, ByVal lower As Integer, ByVal upper As Integer)

        ' Ranges of one item or fewer need no work. A call that starts at keepOnTop on a list no
        ' longer than keepOnTop + 1 entries sorts nothing.
        If lower >= upper Then Exit Sub

        Dim index1, index2, midpoint As Integer
        Dim MidItem As String

        index1 = lower
        index2 = upper
        ' The pivot is the lowercased middle item; the midpoint formula avoids adding the two
        ' bounds together.
        midpoint = lower + (upper - lower) \ 2
        MidItem = LCase$(thisList(midpoint))

        Do While index1 <= index2

            ' The scans stop at the range bounds and at items equal to the pivot, so they cannot
            ' run past the partition.
            While index1 < upper AndAlso LCase$(thisList(index1)) < MidItem
                index1 += 1
            End While

            While index2 > lower AndAlso LCase$(thisList(index2)) > MidItem
                index2 -= 1
            End While

            If index1 <= index2 Then

                If index1 < index2 Then

                    Dim temp = thisList(index1)
                    thisList(index1) = thisList(index2)
                    thisList(index2) = temp

                End If

                index1 = index1 + 1
                index2 = index2 - 1

            End If

        Loop

        ' Recurses into the two partitions that are left, both within the original lower and upper
        ' bounds.
        If lower < index2 Then Quicksort(thisList, lower, index2)
        If index1 < upper Then Quicksort(thisList, index1, upper)

    End Sub

End Module
