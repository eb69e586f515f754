Module CommandLine
    '#####################################################################
    '  Description:  Determine whether zenlerio.exe was called from the
    '  command line or an associated ini file
    '
    Function getCommandLine(ByRef sAction As String, ByRef sFile As String) As Boolean
        Dim cmdLine As String
        Dim slashParts() As String
        Dim switchAndFile() As String
        ' True only when the switch is known, the name ends in .ini and the file exists; sAction
        ' can be set even when False.
        getCommandLine = False
        cmdLine = Command()

        '////short circuit function if Command$ is blank or no forward slash exists//////
        '  ...means function was called by filename associations or manually
        '  ...preventing:  file name could contain system command arguments
        cmdLine = Replace(cmdLine, vbTab, "")
        cmdLine = Replace(cmdLine, vbNullChar, "")
        If Len(cmdLine) = 0 Then Exit Function
        ' Both a slash and a space are required, as in "/o file.ini"; a bare file name exits here.
        If InStr(cmdLine, "/") = 0 Then Exit Function

        If Not InStr(cmdLine, " ") > 0 Then Exit Function

        '///////confirm the incoming arguments//////
        slashParts = Split(cmdLine, "/")
        ' Only the text after the first slash is read. "/install C:\a.ini" gives {"install",
        ' "C:\a.ini"}.
        switchAndFile = Split(slashParts(1), " ", 2)
        If UBound(switchAndFile) <> 1 Then Exit Function
        ' A quoted path, as a file association or a path with spaces gives it, loses its quotes.
        switchAndFile(1) = Replace(switchAndFile(1), """", "")

        '///determine opening or installing/////
        Select Case Left(LCase(LTrim(switchAndFile(0))), 1)
            Case "o" : sAction = "open"
            Case "i" : sAction = "install"
            Case "d" : sAction = "desktop"
            Case Else : sAction = "no operator"
        End Select

        'what is the filename?
        If ((sAction = "open") Or (sAction = "install") Or (sAction = "desktop")) AndAlso _
           (Right(LCase(RTrim(switchAndFile(1))), 4) = ".ini") Then
            sFile = Trim(switchAndFile(1))
            If doesFileExist(sFile) Then getCommandLine = True
        End If
    End Function
End Module
