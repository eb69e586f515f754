Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Module MyRegStuff
    Dim kname() As String
    Dim kvalue() As String
    Dim dir, baseDir As String
    Dim lastNum As Integer

    ''' <summary>
    ''' Exactly one edition's entries are enabled: MTM1 enables item 1, MTM2 enables item 2, and the
    ''' trial enables items 2 and 3. Any other MTM_VERSION, such as "Unknown", leaves the items as
    ''' they were.
    ''' </summary>
    Public Sub setMenu()
        With FormReg
            If MTM_VERSION = "MTM2 Unpatched" Or _
             MTM_VERSION = "MTM2 Patched" Then
                .menuRegistry(1).Enabled = False
                .menuRegistry(2).Enabled = True
                .menuRegistry(3).Enabled = False
            ElseIf MTM_VERSION = "MTM1 Unpatched" Or _
                   MTM_VERSION = "MTM1 Patched" Then
                .menuRegistry(1).Enabled = True
                .menuRegistry(2).Enabled = False
                .menuRegistry(3).Enabled = False
            ElseIf MTM_VERSION = "MTM2 Trial" Then
                .menuRegistry(1).Enabled = False
                .menuRegistry(2).Enabled = True
                .menuRegistry(3).Enabled = True
            End If
        End With
    End Sub

    Public Sub regedit_getValues()
        Dim i As Integer
        Dim tmpStr() As String

        With FormReg
            ' Clear every slot first so values from a previously shown edition don't linger when
            ' the new key has fewer names.
            For i = 0 To 6
                .mLabel(i).Text = ""
                .mValue(i).Text = ""
            Next
            For i = 0 To 4
                .dpLabel(i).Text = ""
                .dpValue(i).Text = ""
            Next
            For i = 0 To 2
                .uLabel(i).Text = ""
                .uValue(i).Text = ""
            Next

            ' This local shadows the module-level baseDir, so the regedit_set* subs are not
            ' affected by it.
            Dim baseDir As String = "SOFTWARE\Microsoft\"
            Dim dpDir As String = "SOFTWARE\Microsoft\DirectPlay\"
            Dim uDir As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"

            If MTM_VERSION = "MTM2 Unpatched" Or _
              MTM_VERSION = "MTM2 Patched" Then
                baseDir = baseDir & "Microsoft Games\Monster Truck Madness\2.0"
                dpDir = dpDir & "Applications\Monster Truck Madness 2"
                uDir = uDir & "Monster Truck Madness 2.0"
            ElseIf MTM_VERSION = "MTM1 Unpatched" Or _
              MTM_VERSION = "MTM1 Patched" Then
                baseDir = baseDir & "Monster Truck Madness\1.0"
                ' MTM1 has no DirectPlay entry, matching regedit_setDirectPlay, which has no mtm1
                ' branch.
                dpDir = ""
                uDir = uDir & "Monster Truck Madness"
            ElseIf MTM_VERSION = "MTM2 Trial" Then
                baseDir = baseDir & "Microsoft Games\Monster Truck Madness\2.00Trial"
                dpDir = dpDir & "Applications\Monster Truck Madness 2 Trial"
                uDir = uDir & "Monster Truck Madness 2.00Trial"
            End If

            .Text = "Registry Values for " & MTM_VERSION
            .frmMTM2.Text = MTM_VERSION

            'GET MAIN
            tmpStr = GetAllKeyNames(baseDir)
            ' One label pair per value name. The slots run 0-6 here, 0-4 for DirectPlay and 0-2
            ' for uninstall, as cleared above; names past the last slot are not shown.
            For i = LBound(tmpStr) To Math.Min(UBound(tmpStr), UBound(.mLabel))
                .mLabel(i).Text = tmpStr(i)
                .mValue(i).Text = GetKeyValue(baseDir, tmpStr(i))
            Next

            'GET DIRECT PLAY DETAILS
            If MTM_VERSION <> "MTM1 Unpatched" And _
               MTM_VERSION <> "MTM1 Patched" And _
               MTM_VERSION <> "Unknown" Then
                tmpStr = GetAllKeyNames(dpDir)
                For i = LBound(tmpStr) To Math.Min(UBound(tmpStr), UBound(.dpLabel))
                    .dpLabel(i).Text = tmpStr(i)
                    .dpValue(i).Text = GetKeyValue(dpDir, tmpStr(i))
                Next
            End If

            'GET UNINSTALL DETAILS
            tmpStr = GetAllKeyNames(uDir)
            For i = LBound(tmpStr) To Math.Min(UBound(tmpStr), UBound(.uLabel))
                .uLabel(i).Text = tmpStr(i)
                .uValue(i).Text = GetKeyValue(uDir, tmpStr(i))
            Next

        End With
    End Sub

    Public Sub regedit_setProgram(ByVal thisVersion As String)
        baseDir = "SOFTWARE\Microsoft\"
        If thisVersion = "mtm2" Then
            dir = baseDir & "Microsoft Games\Monster Truck Madness\2.0"
            lastNum = 7
            ' ReDim gives indexes 0..lastNum. Slot 0 stays unused because regedit_writeValues
            ' starts at 1.
            ReDim kname(lastNum), kvalue(lastNum)
            kname(1) = "Version" : kvalue(1) = "2.0"
            kname(2) = "Launched" : kvalue(2) = "1"
            ' absoluteDir and PATH_TO_MTM_EXE are read at call time, so they must already point at
            ' the game folder.
            kname(3) = "InstalledPath" : kvalue(3) = absoluteDir
            kname(4) = "VersionType" : kvalue(4) = "RetailVersion"
            kname(5) = "InstalledGroup" : kvalue(5) = "1"
            kname(6) = "ProductID" : kvalue(6) = "83622-442-0000000-00000"
            kname(7) = "PID" : kvalue(7) = "83622-442-0000000-00000"
        ElseIf thisVersion = "mtm1" Then
            dir = baseDir & "Monster Truck Madness\1.0"
            lastNum = 6
            ReDim kname(lastNum), kvalue(lastNum)
            kname(1) = "Path" : kvalue(1) = PATH_TO_MTM_EXE
            kname(2) = "InstalledTo" : kvalue(2) = absoluteDir
            kname(3) = "Version" : kvalue(3) = "1.0"
            kname(4) = "ProductID" : kvalue(4) = "52919-450-0000000-00000"
            kname(5) = "Name" : kvalue(5) = "DriverX"
            kname(6) = "Organization" : kvalue(6) = " "
        ElseIf thisVersion = "trial" Then
            dir = baseDir & "Microsoft Games\Monster Truck Madness\2.00Trial"
            lastNum = 7
            ReDim kname(lastNum), kvalue(lastNum)
            kname(1) = "InstallType" : kvalue(1) = "1"
            kname(2) = "InstallationDirectory" : kvalue(2) = absoluteDir
            kname(3) = "Launched" : kvalue(3) = "1"
            kname(4) = "PID" : kvalue(4) = " "
            kname(5) = "Path" : kvalue(5) = absoluteDir
            kname(6) = "VersionType" : kvalue(6) = "TrialVersion"
            kname(7) = "InstalledGroup" : kvalue(7) = "1"
        End If
        regedit_writeValues(HKEY_LOCAL_MACHINE, dir, kname, kvalue, lastNum)
    End Sub

    Public Sub regedit_setUninstall(ByVal thisVersion As String)
        baseDir = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"
        If thisVersion = "mtm2" Then
            dir = baseDir & "Monster Truck Madness 2.0"
            lastNum = 2
            ReDim kname(lastNum), kvalue(lastNum)
            kname(1) = "DisplayName" : kvalue(1) = "Microsoft Monster Truck Madness 2"
            kname(2) = "UninstallString" : kvalue(2) = absoluteDir & "\UNINSTAL.EXE"
        ElseIf thisVersion = "mtm1" Then
            dir = baseDir & "Monster Truck Madness"
            lastNum = 2
            ReDim kname(lastNum), kvalue(lastNum)
            kname(1) = "DisplayName" : kvalue(1) = "Microsoft Monster Truck Madness"
            kname(2) = "UninstallString" : kvalue(2) = absoluteDir & "\setup\setup.exe /Z customui.dll"
        ElseIf thisVersion = "trial" Then
            dir = baseDir & "Monster Truck Madness 2.00Trial"
            lastNum = 2
            ReDim kname(lastNum), kvalue(lastNum)
            kname(1) = "DisplayName" : kvalue(1) = "Microsoft Monster Truck Madness 2 Trial"
            kname(2) = "UninstallString" : kvalue(2) = absoluteDir & "\UNINSTAL.EXE"
        End If
        regedit_writeValues(HKEY_LOCAL_MACHINE, dir, kname, kvalue, lastNum)
    End Sub

    Public Sub regedit_setDirectPlay(ByVal thisVersion As String)
        baseDir = "SOFTWARE\Microsoft\DirectPlay\Applications\"
        If thisVersion = "mtm2" Then
            dir = baseDir & "Monster Truck Madness 2"
            lastNum = 5
            ReDim kname(lastNum), kvalue(lastNum)
            ' The two editions' GUIDs differ only in the final digit, which gives each its own
            ' lobby entry.
            kname(1) = "Guid" : kvalue(1) = "{6cd1c6e0-96fb-11d1-a268-00a02f29c995}"
            kname(2) = "File" : kvalue(2) = MTM_EXE
            kname(3) = "CommandLine" : kvalue(3) = " "
            kname(4) = "CurrentDirectory" : kvalue(4) = absoluteDir
            kname(5) = "Path" : kvalue(5) = absoluteDir
        ElseIf thisVersion = "trial" Then
            dir = baseDir & "Monster Truck Madness 2 Trial"
            lastNum = 5
            ReDim kname(lastNum), kvalue(lastNum)
            kname(1) = "Guid" : kvalue(1) = "{6cd1c6e0-96fb-11d1-a268-00a02f29c996}"
            kname(2) = "File" : kvalue(2) = MTM_EXE
            kname(3) = "CommandLine" : kvalue(3) = " "
            kname(4) = "CurrentDirectory" : kvalue(4) = absoluteDir
            kname(5) = "Path" : kvalue(5) = absoluteDir
        End If
        regedit_writeValues(HKEY_LOCAL_MACHINE, dir, kname, kvalue, lastNum)
    End Sub

    ''' <summary>
    ''' Hvalue is a hive code as mapped in RootKey. Only indexes 1..num are written, and element 0
    ''' is ignored.
    ''' </summary>
    Public Sub regedit_writeValues(ByVal Hvalue As Integer, ByVal dir As String, ByVal keyName() As String, ByVal keyValue() As String, ByVal num As Integer)
        Dim i As Integer
        For i = 1 To num
            CreateValue(Hvalue, dir, keyName(i), keyValue(i))
        Next
    End Sub

    Public Sub regedit_setExternals(ByVal what As String)
        ' Sized before the branch so that both the "cpod" and "tx" branches fill slots 1 and 2.
        lastNum = 2
        ReDim kname(lastNum), kvalue(lastNum)
        If what = "cpod" Then
            kname(1) = "Left" : kvalue(1) = "0"
            kname(2) = "Top" : kvalue(2) = "0"
            dir = "Software\VB and VBA Program Settings\C-POD.1.0.56\Startup"
        ElseIf what = "tx" Then
            kname(1) = "Name" : kvalue(1) = "ZENLERIO"
            kname(2) = "Key" : kvalue(2) = "<TRAXX_REGISTRATION_KEY>"
            dir = "Software\SoftParts\Traxx\1.0"
        End If
        regedit_writeValues(HKEY_CURRENT_USER, dir, kname, kvalue, lastNum)
    End Sub

    Public Sub regedit_delExternals(ByVal what As String)
        ' Only slot 1 is used: the child key name passed with its parent path.
        ReDim kname(1)
        Dim txt As String = ""
        If what = "cpod" Then
            dir = "Software\VB and VBA Program Settings\C-POD.1.0.56"
            kname(1) = "Startup" : txt = "C-pod "
        ElseIf what = "tx" Then
            dir = "Software\SoftParts\Traxx"
            kname(1) = "1.0" : txt = "Traxx "
        End If
        If deleteDirectory(HKEY_CURRENT_USER, dir, kname(1)) = True Then
            MessageBox.Show(txt & "key deleted!")
        Else
            MessageBox.Show("Not done or nothing to delete.")
        End If
    End Sub

    ''' <summary>
    ''' Adds three verbs on the inifile class. Each needs a label key and a "command" subkey, for
    ''' six writes in total.
    ''' </summary>
    Public Sub regedit_setZenlerioShellExtensions()
        Dim i As Integer
        Dim base_array(2), prefix_array(2) As String
        Dim propDefault As String = ""
        base_array(0) = "inifile\shell\zenlerioO"
        base_array(1) = "inifile\shell\zenlerioI"
        base_array(2) = "inifile\shell\zenlerioD"
        prefix_array(0) = "ZENLERIO - open with"
        prefix_array(1) = "ZENLERIO - install as pod.ini"
        prefix_array(2) = "ZENLERIO - send to desktop"


        ' Starts at 0 and counts successful writes, so the message shows how many of the six took
        ' effect.
        Dim sCounter As Integer
        For i = 0 To UBound(base_array)
            If CreateValue(HKEY_CLASSES_ROOT, base_array(i), propDefault, prefix_array(i)) = True Then
                sCounter = sCounter + 1
            End If
        Next
        base_array(0) = "inifile\shell\zenlerioO\command"
        base_array(1) = "inifile\shell\zenlerioI\command"
        base_array(2) = "inifile\shell\zenlerioD\command"
        ' %1 receives the clicked file's path, and the switch selects the action. Both paths are
        ' quoted, as either may hold spaces.
        prefix_array(0) = """" & App.Path & "\" & App.EXEName & ".exe"" /open ""%1"""
        prefix_array(1) = """" & App.Path & "\" & App.EXEName & ".exe"" /install ""%1"""
        prefix_array(2) = """" & App.Path & "\" & App.EXEName & ".exe"" /desktop ""%1"""
        For i = 0 To UBound(base_array)
            If CreateValue(HKEY_CLASSES_ROOT, base_array(i), propDefault, prefix_array(i)) = True Then
                sCounter = sCounter + 1
            End If
        Next
        MessageBox.Show("Registered " & sCounter & " of 6")
    End Sub

    Public Sub regedit_delZenlerioShellExtensions()
        Dim i As Integer
        Dim base_array(2), suffix_array(2) As String
        base_array(0) = "inifile\shell\zenlerioO"
        base_array(1) = "inifile\shell\zenlerioI"
        base_array(2) = "inifile\shell\zenlerioD"
        suffix_array(0) = "command"

        Dim sCounter As Integer
        ' Removes the three "command" children first, then the verb keys themselves below.
        For i = 0 To 2
            If deleteDirectory(HKEY_CLASSES_ROOT, base_array(i), suffix_array(0)) = True Then
                sCounter = sCounter + 1
            End If
        Next

        ' Reused as the common parent. suffix_array now holds the three verb names.
        base_array(0) = "inifile\shell"
        suffix_array(0) = "zenlerioO"
        suffix_array(1) = "zenlerioI"
        suffix_array(2) = "zenlerioD"
        For i = 0 To 2
            If deleteDirectory(HKEY_CLASSES_ROOT, base_array(0), suffix_array(i)) = True Then
                sCounter = sCounter + 1
            End If
        Next
        MessageBox.Show("removed " & sCounter & " of 6")
    End Sub

End Module

''' <summary>
''' Creates .lnk and .url files through the WScript.Shell COM object.
''' </summary>
Public Class CShortcut
    Private oshell As Object
    Public Sub New()
        Try
            ' If creation fails, oshell stays Nothing, and every member except WriteUrlFile then
            ' fails when it is called.
            oshell = CreateObject("WScript.Shell")
        Catch ex As Exception
        End Try
    End Sub
    Public Sub CreateShortcut(ByVal sName As String, _
                              ByVal sPath As String, _
                              Optional ByVal sArg As String = "", _
                              Optional ByVal sDesc As String = "", _
                              Optional ByVal sDir As String = "", _
                              Optional ByVal sIcon As String = "", _
                              Optional ByVal DestLoc As String = "AllUsersDeskTop", _
                              Optional ByVal winStyle As Integer = 1)
        Dim sDestination As String = GetSpecialFolder(DestLoc)
        SaveLink(sDestination & "\" & sName & ".lnk", sPath, sArg, sDesc, sDir, sIcon, winStyle)
    End Sub
    Public Sub CreateShortcutAt(ByVal sFolder As String, _
                                ByVal sName As String, _
                                ByVal sPath As String, _
                                Optional ByVal sArg As String = "", _
                                Optional ByVal sDesc As String = "", _
                                Optional ByVal sDir As String = "", _
                                Optional ByVal sIcon As String = "", _
                                Optional ByVal winStyle As Integer = 1)
        SaveLink(sFolder & "\" & sName & ".lnk", sPath, sArg, sDesc, sDir, sIcon, winStyle)
    End Sub

    Private Sub SaveLink(ByVal lnkPath As String, _
                         ByVal sPath As String, _
                         ByVal sArg As String, _
                         ByVal sDesc As String, _
                         ByVal sDir As String, _
                         ByVal sIcon As String, _
                         ByVal winStyle As Integer)
        Dim oLink As Object = oshell.CreateShortcut(lnkPath)
        oLink.TargetPath = ExpandEnvStrings(sPath)
        ' An empty optional argument leaves that shortcut property unset.
        If (Len(sDesc) <> 0) Then
            oLink.Description = sDesc
        End If
        If (Len(sArg) <> 0) Then
            oLink.Arguments = ExpandEnvStrings(sArg)
        End If
        If (Len(sDir) <> 0) Then
            oLink.WorkingDirectory = ExpandEnvStrings(sDir)
        End If
        If (Len(sIcon) <> 0) Then
            oLink.IconLocation = ExpandEnvStrings(sIcon)
        End If
        ' These are the WScript window styles: 1 is a normal window, 3 maximized, 7 minimized.
        oLink.WindowStyle = winStyle
        oLink.Save()
    End Sub


    Public Function LinkExists(ByVal LinkName As String, Optional ByVal SpcFolder As String = "") As Boolean
        Dim Path As String
        ' For example, SpcFolder "C:\Links" and "Game" give "C:\Links\Game.lnk". A name already
        ' ending in ".LNK" in any case is kept as is.
        If (Len(SpcFolder) <> 0) Then
            Path = Trim(SpcFolder)
            If Not Path.EndsWith("\") Then Path = Path & "\"
            Path = Path & LinkName
        Else
            ' Looks at the current user's desktop, not the all-users desktop that CreateShortcut
            ' uses by default. Pass SpcFolder to check elsewhere.
            Path = oshell.SpecialFolders.Item("DeskTop") & "\" & LinkName
        End If
        If LCase(Right(Path, 4)) <> ".lnk" Then Path = Path & ".lnk"
        Return System.IO.File.Exists(Path)
    End Function


    Public Sub CreateInternetShortcut(ByVal sName As String, _
                                      ByVal sPath As String, _
                                      Optional ByVal sType As String = "file")
        WriteUrlFile(oshell.SpecialFolders.Item("Desktop") & "\" & sName & ".url", sPath, sType)
    End Sub

    Public Sub CreateInternetShortcutAt(ByVal sFolder As String, _
                                        ByVal sName As String, _
                                        ByVal sPath As String, _
                                        Optional ByVal sType As String = "file")
        WriteUrlFile(Trim(sFolder) & "\" & sName & ".url", sPath, sType)
    End Sub

    Private Shared Sub WriteUrlFile(ByVal urlPath As String, _
                                    ByVal sPath As String, _
                                    ByVal sType As String)

        Dim type As String = If(LCase(sType) = "file", _
                        "file://", _
                        "http://")

        ' This overwrites an existing file of the same name.
        System.IO.File.WriteAllLines(urlPath, _
            New String() {"[InternetShortcut]", _
                          "URL=" & type & sPath})
    End Sub

    Public Function URLExists(ByVal URLName As String) As Boolean
        'Method to see if a .url (internet shortcut exists)
        Dim Path As String = oshell.SpecialFolders.Item("Desktop") & "\" & URLName
        If LCase(Right(Path, 4)) <> ".url" Then Path = Path & ".url"
        Return System.IO.File.Exists(Path)
    End Function

End Class


''' <summary>
''' Wraps one open registry key at a time. OpenRegistry must succeed before the other members are
''' used.
''' </summary>
Public Class CReadWriteEasyReg
    Private _base As RegistryKey
    Private _key As RegistryKey
    Private _isSub As Boolean

    Public Sub New()
    End Sub

    Private Function RootKey(ByVal rt As Integer) As RegistryKey
        Dim rKey As RegistryHive

        Select Case rt
            Case HKEY_CLASSES_ROOT : rKey = RegistryHive.ClassesRoot
            Case HKEY_CURRENT_USER : rKey = RegistryHive.CurrentUser
            Case HKEY_LOCAL_MACHINE : rKey = RegistryHive.LocalMachine
            Case HKEY_USERS : rKey = RegistryHive.Users
            Case HKEY_CURRENT_CONFIG : rKey = RegistryHive.CurrentConfig
            ' Unlisted codes fall back to LocalMachine.
            Case Else : rKey = RegistryHive.LocalMachine
        End Select

        ' The 32-bit view puts SOFTWARE paths where a 32-bit program reads them on 64-bit Windows.
        Return RegistryKey.OpenBaseKey(rKey, RegistryView.Registry32)
    End Function

    Public Function OpenRegistry(ByVal RtHKey As Integer, ByVal SbDr As String) As Boolean
        ' Releases the handles from any earlier open before replacing them.
        CloseRegistry()

        _base = RootKey(RtHKey)

        If SbDr Is Nothing OrElse SbDr = "" Then
            _key = _base
            _isSub = False
        Else
            Try
                _key = _base.OpenSubKey(SbDr, True)
            Catch
                _key = Nothing
            End Try

            If _key Is Nothing Then
                Try
                    ' Falls back to read-only access, so later writes return False rather than
                    ' throwing.
                    _key = _base.OpenSubKey(SbDr, False)
                Catch
                    _key = Nothing
                End Try
            End If
            ' Set even if both opens failed. CloseRegistry skips a Nothing key.
            _isSub = True
        End If

        Return _key IsNot Nothing
    End Function

    Public Function GetAllValues()
        Dim d() As String

        Try
            ' If this fails, d becomes a zero-length array.
            d = _key.GetValueNames
        Catch
            ReDim d(-1)
        End Try
        ' The registry does not guarantee the order of names, so they are sorted
        ' case-insensitively for stable output.
        Array.Sort(d, StringComparer.OrdinalIgnoreCase)
        Return d
    End Function

    Public Function GetValue(ByVal VarName As String, Optional ByVal ReturnBinStr As Boolean = False)
        Try
            ' CStr turns a DWORD of 1 into "1". Binary or multi-string data makes CStr throw,
            ' which returns "". A missing value also returns "".
            Dim o As Object = _key.GetValue(VarName)
            If o Is Nothing Then
                Return ""
            Else
                Return CStr(o)
            End If
        Catch
            Return ""
        End Try
    End Function

    Public Function CreateDirectory(ByVal sNewDirName As String) As Boolean
        Try
            ' CreateSubKey opens the subkey if it exists. On a key opened read-only it throws,
            ' which returns False.
            Dim k As RegistryKey = _key.CreateSubKey(sNewDirName)

            If k IsNot Nothing Then
                k.Close()
                Return True
            End If
        Catch
        End Try

        Return False
    End Function

    Public Function deleteDirectory(ByVal sKeyName As String) As Boolean
        Try
            ' Removes the whole subtree. A missing subkey is not an error and still returns True.
            _key.DeleteSubKeyTree(sKeyName, False)
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function CreateValue(ByVal sValueName As String, ByVal vWriteThis As Object, ByVal ldValueDataType As Integer, Optional ByVal Multi_SZ_AddtlStrings As Object = Nothing) As Boolean
        Try
            ' The value is always stored as REG_SZ.
            _key.SetValue(sValueName, vWriteThis, RegistryValueKind.String)
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function DeleteValue(ByVal sValueName As String) As Boolean
        Try
            ' A missing value is not an error and still returns True.
            _key.DeleteValue(sValueName, False)
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function CloseRegistry() As Boolean
        Try
            ' Closed only as a subkey. Without a subpath, _key is _base and is closed once below.
            If _key IsNot Nothing AndAlso _isSub Then _key.Close()
        Catch
        End Try

        Try
            If _base IsNot Nothing Then _base.Close()
        Catch
        End Try

        _key = Nothing
        _base = Nothing
        _isSub = False

        Return True
    End Function
End Class
