' Loads and saves the pod list in pod.ini, a text file whose first line is a count followed by one
' pod path per line. readPodini passes each name through addPodtoList, which enforces the pod
' limit, checks that the path resolves and rejects names with spaces. In view mode 1, List3 holds
' the entries and its selection marks the active ones; writePodini first copies the selected
' entries into List1 and then writes List1. restoreStockers rebuilds the list from a fixed set of
' stock names when pod.ini is missing.
Option Explicit On
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Module Podini

    Sub readPodini(Optional ByVal import As String = "", Optional ByVal sFile As String = "")

        Dim podiniPath As String

        With Form1

            ' An import uses the given file, or asks for one when none is given. Otherwise the
            ' program's own pod.ini is read.
            If import = "import" Then

                podiniPath = If(String.IsNullOrEmpty(sFile), openBrowseBox("open"), sFile)

            Else

                podiniPath = podiniFile

            End If

            ' Outside an import, a missing pod.ini causes the stock set to be loaded instead.
            If import <> "import" AndAlso doesPodiniExist() = "false" Then

                restoreStockers("all")
                Return

            End If

            If String.IsNullOrEmpty(podiniPath) Then Return

            Try

                ' Both lists are cleared before reading, so a read that fails partway leaves only
                ' the entries added before the error.
                .List1.Clear()
                .List3.Clear()

                Using FileReader As New StreamReader(podiniPath)

                    Dim index As Integer
                    Dim podName As String, podINICount As Integer

                    ' A count line that is not numeric leaves the count at 0, so no names are
                    ' read. A count above podLimit is cut down to podLimit.
                    Integer.TryParse(Trim$(FileReader.ReadLine), podINICount)
                    If podINICount > podLimit Then podINICount = podLimit

                    For index = 1 To podINICount

                        podName = FileReader.ReadLine

                        ' Stops early when the file has fewer names than its count line says.
                        If podName Is Nothing Then Exit For

                        addPodtoList(podName.Trim)

                    Next

                End Using

                ' In view mode 1 the entries went into List3.
                removeDuplicates(If(ViewMode = 1, .List3, .List1))

                upDateCounters()

            Catch ex As Exception

                MessageBox.Show("Could not read:" & vbCrLf & podiniPath & vbCrLf & vbCrLf & ex.Message, "Open failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End Try

        End With

    End Sub

    ''' <summary>
    ''' Returns the text "true" or "false", not a Boolean, and enables or disables the menu and
    ''' toolbar items that depend on pod.ini.
    ''' </summary>
    Function doesPodiniExist(Optional ByVal calledFrom As String = "") As String

        With Form1

            If Not doesFileExist(podiniFile) Then

                .menuFile(0).Enabled = False
                .toolbar(8).Enabled = False

                doesPodiniExist = "false"

                ' Only the "lastCall" caller is offered the chance to create the file; the result
                ' is "true" only if the file exists after the write.
                If calledFrom = "lastCall" Then

                    If MessageBox.Show("Pod.ini does not exist." & ControlChars.CrLf & "Do you want to create it now?", "File Not Found", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then

                        ' Creates pod.ini from whatever is currently in the lists, unless the write
                        ' fails.
                        writePodini()
                        If doesFileExist(podiniFile) Then
                            doesPodiniExist = "true"
                            .menuFile(0).Enabled = True
                            .toolbar(8).Enabled = True
                        End If

                    End If

                End If

            Else

                doesPodiniExist = "true"
                .menuFile(0).Enabled = True
                .toolbar(8).Enabled = True

            End If

        End With

    End Function

    Function addPodtoList(ByVal File As String) As Boolean

        With Form1

            ' The limit is checked against List1's count before anything else.
            If .List1.ListCount >= podLimit Then

                MessageBox.Show(MTM_VERSION & " pod limit is " & podLimit & " pods", "Pod Limit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False

            End If

            ' Accepts only names that resolve to a file or folder and contain no spaces. In view
            ' mode 1 the new entry is added to List3 and selected.
            If doesFileExist(File) AndAlso numSpaces(File) = 0 Then

                If ViewMode = 1 Then

                    .List3.AddItem(File)
                    .List3.Selected(.List3.ListCount - 1) = True

                    If LCase$(sortMode) = "yes" Then Quicksort(.List3, keepOnTop, .List3.ListCount - 1)

                Else

                    .List1.AddItem(File)

                    If LCase$(sortMode) = "yes" Then Quicksort(.List1, keepOnTop, .List1.ListCount - 1)

                End If

                addPodtoList = True

            Else

                addPodtoList = False

            End If

        End With

    End Function

    Sub refreshPodiniList()

        With Form1

            ' In view mode 1, List3 is rebuilt from its selected entries only, sorted and all
            ' selected, so unselected entries are dropped. List1 is used as temporary space and
            ' cleared at the end.
            If ViewMode = 1 Then

                Dim ct, idx As Integer

                .List1.Clear()

                For ct = 0 To .List3.ListCount - 1

                    If .List3.Selected(ct) Then .List1.AddItem(.List3.List(ct))

                Next

                If LCase$(sortMode) = "yes" Then Quicksort(.List1, keepOnTop, .List1.ListCount - 1)

                .List3.Clear()

                For idx = 0 To .List1.ListCount - 1

                    .List3.AddItem(.List1.List(idx))
                    .List3.Selected(.List3.ListCount - 1) = True

                Next

                .List1.Clear()

            Else

                ' Otherwise each entry is added back through addPodtoList, which drops names that
                ' no longer resolve or contain spaces and re-sorts when sorting is on.
                If .List1.ListCount <= 0 Then Return

                Dim strPods As New List(Of String)

                For y As Integer = 0 To .List1.ListCount - 1

                    strPods.Add(.List1.List(y))

                Next

                .List1.Clear()

                For Each pod In strPods

                    addPodtoList(pod)

                Next

                upDateCounters()

            End If

        End With

    End Sub

    Sub restoreStockers(Optional ByVal what As String = "")

        ' "minimal" loads indexes 0 to 6 (seven names); any other value loads all twenty.
        Dim upTo As Integer = If(what = "minimal", 6, 19)

        Dim stockPodName() As String = {"fixmore4.pod", "startup.pod", "music.pod", "sound.pod", "truck2.pod",
                                        "cockpit.pod", "ui.pod", "tpark.pod", "alaska.pod", "junk.pod",
                                        "crazy98.pod", "snake.pod", "main.pod", "aztec.pod", "outback.pod",
                                        "rockqry.pod", "baja.pod", "summit1.pod", "summit2.pod", "summit3.pod"}

        With Form1

            .List1.Clear()
            .List3.Clear()

            For idx As Integer = 0 To upTo

                ' Each name is tried under Fixes\ first, then Stock\, then on its own; the first
                ' one that addPodtoList accepts is used.
                If Not addPodtoList("Fixes\" & stockPodName(idx)) AndAlso
                   Not addPodtoList("Stock\" & stockPodName(idx)) Then

                    addPodtoList(stockPodName(idx))

                End If

            Next

            .menuRefresh_Click()
            upDateCounters()

        End With

    End Sub

    Sub writePodini(Optional ByVal export As String = "")

        Dim podiniPath As String

        With Form1

            ' In view mode 1 the selected List3 entries are copied into List1 so that the same
            ' write code can be used.
            If ViewMode = 1 Then

                Dim ct As Integer

                .List1.Clear()

                For ct = 0 To .List3.ListCount - 1

                    If .List3.Selected(ct) Then .List1.AddItem(.List3.List(ct))

                Next

            End If

            podiniPath = If(export = "export", checkINI(openBrowseBox("save")), podiniFile)

            ' A cancelled export gives an empty path; paths of four characters or fewer are also
            ' skipped.
            If String.IsNullOrEmpty(podiniPath) OrElse podiniPath.Length <= 4 Then Return

            Try

                ' Overwrites the file, using the same count-then-names layout that readPodini
                ' reads. A write error is shown.
                Using FileWriter As New StreamWriter(podiniPath, False)

                    FileWriter.WriteLine(.List1.ListCount)

                    For i As Integer = 0 To .List1.ListCount - 1

                        FileWriter.WriteLine(.List1.List(i))

                    Next

                End Using

            Catch ex As Exception

                MessageBox.Show("Could not write:" & vbCrLf & podiniPath & vbCrLf & vbCrLf & ex.Message, "Save failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End Try

        End With

    End Sub

End Module
