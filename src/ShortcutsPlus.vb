' Detects the running Windows version and manages the application's own .lnk shortcuts.
' GetExactOSType turns the platform and version numbers into a small integer code that whatWindows
' maps to a display name, and whatWindows falls through to whatWindowsModern for codes it has no
' entry for. GetSpecialFolder resolves folder names through the WScript.Shell COM object. The
' shortcut routines build their paths from it plus App.Title & ".lnk". shortcutLinkAction creates
' or deletes links and then calls shortcutLinkCheck, which keeps the Form1 shortcut menu ticks in
' step with what is on disk.
Imports System.IO
Imports Microsoft.VisualBasic.Strings

Module ShortcutsPlus
    ''' <summary>
    ''' Returns a code that fits whatWindows' table: Win32Windows gives 4, 5 or 7 from the minor
    ''' version, NT gives 1, 2, 6 or 8 from major and minor, and any other platform gives 8. For
    ''' example, XP reports NT 5.1, and its minor of 1 picks 8.
    ''' </summary>
    Public Function GetExactOSType() As Integer
        Dim Version As Version = Environment.OSVersion.Version
        Select Case Environment.OSVersion.Platform
            Case PlatformID.Win32Windows
                Select Case Version.Minor
                    Case 0
                        Return 4
                    ' A minor of 90 or more is treated as ME (7), and any other nonzero minor,
                    ' such as 10, gives 98 (5).
                    Case Is >= 90
                        Return 7
                    Case Else
                        Return 5
                End Select
            Case PlatformID.Win32NT
                Select Case Version.Major
                    Case 3
                        Return 1
                    Case 4
                        Return 2
                    Case 5
                        'Windows 2000/XP
                        Select Case Version.Minor
                            Case Is > 0
                                Return 8
                            Case Else
                                Return 6
                        End Select
                    ' Every NT major above 5 collapses to the same code 8 as XP, so this function
                    ' cannot tell those versions apart; whatWindowsModern reads the version itself
                    ' instead.
                    Case Else
                        'Windows Vista/7/8/8.1
                        'Windows 10/11
                        Return 8
                End Select
            Case Else
                ' Otherwise we ARE running on Unix or on a mac.
                Return 8
        End Select
    End Function

    ' Get OS (windows), using standard win32 index values
    Public Function whatWindows(ByVal Index As Integer) As String
        ' Codes with no entry here, such as 0 or 10 through 13, fall to whatWindowsModern, which
        ' ignores Index and reads the live OS version.
        Select Case Index
            Case 1 : whatWindows = "NT351"
            Case 2 : whatWindows = "NT40"
            Case 3 : whatWindows = "Win311"
            Case 4 : whatWindows = "Win95"
            Case 5 : whatWindows = "Win98"
            Case 6 : whatWindows = "Win2000"
            Case 7 : whatWindows = "WinME"
            Case 8 : whatWindows = "WinXP"
            Case 9 : whatWindows = ".NET Server"
            Case 14 : whatWindows = "Win95 OSR2"
            Case 15 : whatWindows = "Win98 SE"
            Case Else : whatWindows = whatWindowsModern()
        End Select
    End Function

    ' Since .NET seems to lump all OSes since XP into '6', we now
    ' have to try to detect more reasons.
    Private Function whatWindowsModern() As String
        Dim Version As Version = Environment.OSVersion.Version
        If Version.Major < 10 Then
            ' Major 6 is split by minor: 6.0 is Vista, 6.1 is 7, 6.2 is 8, and 6.3 or higher is
            ' 8.1. Majors below 6 only get the generic name.
            If Version.Major = 6 Then
                Select Case Version.Minor
                    Case 0 : Return "Windows Vista"
                    Case 1 : Return "Windows 7"
                    Case 2 : Return "Windows 8"
                    Case Else : Return "Windows 8.1"
                End Select
            Else
                Return "Windows"
            End If
        End If
        ' From major 10 on, only the build number separates the two: 10.0.22631 reads as Windows
        ' 11, while 10.0.19045 stays Windows 10.
        If Version.Build >= 22000 Then Return "Windows 11"

        Return "Windows 10"
    End Function

    ' Expand an environment string to its actual value
    Public Function ExpandEnvStrings(ByVal src As String) As String
        Dim trimmed As String
        trimmed = Trim(src)
        ' Len acts as a Boolean here, and any nonzero length is True. A null, empty or all-blank
        ' input returns an empty string without calling ExpandEnvironmentVariables.
        If Len(trimmed) Then
            ExpandEnvStrings = Environment.ExpandEnvironmentVariables(trimmed)
        Else
            ExpandEnvStrings = ""
        End If
    End Function

    ' Util function to get a special folder path
    Public Function GetSpecialFolder(ByVal fldr As String) As String
        Dim ret As String, objShell As Object, f As String
        ret = ""
        ' The name is trimmed and lowercased before matching, so callers may pass any casing, such
        ' as "AllusersStartMenu". An unrecognised name leaves ret as the empty string.
        f = LCase(Trim(fldr))
        objShell = CreateObject("WScript.Shell")
        Select Case f
            ' Each all-users entry treats an empty result as missing and falls back to the
            ' matching per-user folder.
            Case "allusersdesktop"
                ret = objShell.SpecialFolders.Item("AllUsersDesktop")
                If Len(ret) = 0 Then ret = objShell.SpecialFolders.Item("Desktop")
            Case "allusersstartmenu"
                ret = objShell.SpecialFolders.Item("AllUsersStartMenu")
                If Len(ret) = 0 Then ret = objShell.SpecialFolders.Item("StartMenu")
            Case "allusersprograms"
                ret = objShell.SpecialFolders.Item("AllUsersPrograms")
                If Len(ret) = 0 Then ret = objShell.SpecialFolders.Item("Programs")
            ' Unlike the other all-users entries, the startup folder has no per-user fallback and
            ' may come back empty.
            Case "allusersstartup"
                ret = objShell.SpecialFolders.Item("AllUsersStartup")
            Case "appdata"
                ret = objShell.SpecialFolders.Item("AppData")
            Case "desktop"
                ret = objShell.SpecialFolders.Item("Desktop")
            Case "favorites"
                ret = objShell.SpecialFolders.Item("Favorites")
            Case "fonts"
                ret = objShell.SpecialFolders.Item("Fonts")
            Case "mydocuments"
                ret = objShell.SpecialFolders.Item("MyDocuments")
            Case "nethood"
                ret = objShell.SpecialFolders.Item("NetHood")
            Case "printhood"
                ret = objShell.SpecialFolders.Item("PrintHood")
            Case "programs"
                ret = objShell.SpecialFolders.Item("Programs")
            Case "recent"
                ret = objShell.SpecialFolders.Item("Recent")
            Case "sendto"
                ret = objShell.SpecialFolders.Item("SendTo")
            Case "startmenu"
                ret = objShell.SpecialFolders.Item("StartMenu")
            Case "startup"
                ret = objShell.SpecialFolders.Item("Startup")
            Case "templates"
                ret = objShell.SpecialFolders.Item("Templates")
            Case "quicklaunch"
                ret = objShell.SpecialFolders.Item("AppData")
                ret = ret + "\Microsoft\Internet Explorer\Quick Launch"

                ' If no quick launch is found fallback to null
                If Len(Dir(ret + "\*.*")) = 0 Then
                    ' Only this case can return Nothing instead of an empty string; that happens
                    ' when Dir finds no file in the folder, either because it is empty or because
                    ' it does not exist.
                    ret = Nothing
                End If
        End Select
        objShell = Nothing
        GetSpecialFolder = ret
    End Function

    ''' <summary>
    ''' Looks for App.Title &amp; ".lnk" in the all-users desktop, the all-users start menu and
    ''' SendTo, and sets Form1.menuShortcuts items 1, 2 and 3 to match. The result is True only when
    ''' sTest names a single folder that holds the link, so "all" always returns False and only
    ''' updates the menu.
    ''' </summary>
    Public Function shortcutLinkCheck(ByVal sTest As String) As Boolean
        Dim bRet As Boolean = False

        Dim oLink As New CShortcut
        Dim sDT As String, sSM As String, sSE As String
        Dim sLnk As String

        sLnk = App.Title & ".lnk"
        sDT = GetSpecialFolder("AllUsersDesktop")
        sSM = GetSpecialFolder("AllusersStartMenu")
        sSE = GetSpecialFolder("SendTo")

        With Form1
            If sTest = "desktop" Or sTest = "all" Then
                If oLink.LinkExists(sLnk, sDT) Then
                    .menuShortcuts(1).Checked = True
                    If sTest = "desktop" Then bRet = True
                Else
                    .menuShortcuts(1).Checked = False
                    If sTest = "desktop" Then bRet = False
                End If
            End If
            If sTest = "startmenu" Or sTest = "all" Then
                If oLink.LinkExists(sLnk, sSM) Then
                    .menuShortcuts(2).Checked = True
                    If sTest = "startmenu" Then bRet = True
                Else
                    .menuShortcuts(2).Checked = False
                    If sTest = "startmenu" Then bRet = False
                End If
            End If
            If sTest = "sendto" Or sTest = "all" Then
                If oLink.LinkExists(sLnk, sSE) Then
                    .menuShortcuts(3).Checked = True
                    If sTest = "sendto" Then bRet = True
                Else
                    .menuShortcuts(3).Checked = False
                    If sTest = "sendto" Then bRet = False
                End If
            End If
        End With
        oLink = Nothing

        shortcutLinkCheck = bRet
    End Function

    ''' <summary>
    ''' Index 0 creates the all-users desktop link and 2 the start menu link, while 1 and 3 delete
    ''' them. A delete first calls shortcutLinkCheck for that folder, which confirms the file is
    ''' present and also updates its tick. An exception is shown in a warning box rather than passed
    ''' to the caller.
    ''' </summary>
    Public Sub shortcutLinkAction(ByVal Index As Integer)
        Dim oLink As CShortcut = Nothing
        Dim sName As String = "", sTarget As String = ""
        Dim sArg As String = "", sDesc As String = "", sStart As String = ""
        Dim sIcon As String = ""
        Dim sFile As String = "", sKey As String = ""

        Try
            ' The create indexes need a CShortcut and its target data, but the delete indexes only
            ' need the link file name, so oLink stays Nothing for them.
            If Index = 0 Or Index = 2 Or Index = 4 Then
                oLink = New CShortcut
                sName = App.Title
                sTarget = App.Path & "\" & App.EXEName & ".exe"
                sArg = ""
                sDesc = "Shortcut to Zenlerio"
                sStart = App.Path
                ' The icon location points at the executable with icon index 0.
                sIcon = sTarget & ", 0"
            Else
                sKey = App.Title & ".lnk"
            End If
            Select Case Index
                Case 0 ' desktop
                    sFile = GetSpecialFolder("AllUsersDesktop")
                    oLink.CreateShortcutAt(sFile, sName, sTarget, sArg, sDesc, sStart, sIcon, 1)
                Case 1
                    If shortcutLinkCheck("desktop") Then
                        File.Delete(GetSpecialFolder("AllUsersDesktop") & "\" & sKey)
                    End If
                Case 2 ' startmenu
                    sFile = GetSpecialFolder("AllusersStartMenu")
                    oLink.CreateShortcutAt(sFile, sName, sTarget, sArg, sDesc, sStart, sIcon, 1)
                Case 3
                    If shortcutLinkCheck("startmenu") Then
                        File.Delete(GetSpecialFolder("AllusersStartMenu") & "\" & sKey)
                    End If
            End Select
            If Index = 0 Or Index = 2 Or Index = 4 Then
                oLink = Nothing
            End If
            ' An exception above skips this refresh; the Catch shows it and refreshes the ticks.
            shortcutLinkCheck("all")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Shortcut", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            shortcutLinkCheck("all")
        End Try
    End Sub

    ''' <summary>
    ''' Puts a shortcut on the current user's desktop, named after the lowercased file name, that
    ''' starts this program with "/i" followed by the given path. Any failure is swallowed, so the
    ''' caller gets no sign that nothing was created.
    ''' </summary>
    Public Sub shortcutINI(ByVal sFile As String)
        Dim oLink As CShortcut, sName As String, sTarget As String
        Dim sArg As String, sDesc As String, sStart As String
        Dim sIcon As String, sDir As String

        Try
            oLink = New CShortcut

            sName = LCase(System.IO.Path.GetFileName(sFile))
            sTarget = App.Path & "\" & App.EXEName & ".exe"
            sArg = "/i " & sFile
            sDesc = "INI Swapper"
            sStart = App.Path
            sIcon = sTarget & ", 0"
            sDir = GetSpecialFolder("desktop")

            oLink.CreateShortcutAt(sDir, sName, sTarget, sArg, sDesc, sStart,
                sIcon, 1)
        Catch ex As Exception
        End Try
    End Sub
End Module
