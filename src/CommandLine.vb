Module CommandLine
    '#####################################################################
    '  Description:  Determine whether zenlerio.exe was called from the
    '  command line or an associated ini file
    '
    Function getCommandLine(ByRef sAction As String, ByRef sFile As String) As Boolean
        Dim temp As String
        Dim tempArray() As String
        Dim tempArray2() As String
        ' True only when the switch is known, the name ends in .ini and the file exists; sAction
        ' can be set even when False.
        getCommandLine = False
        temp = Command()

        '////short circuit function if Command$ is blank or no forward slash exists//////
        '  ...means function was called by filename associations or manually
        '  ...preventing:  file name could contain system command arguments
        temp = Replace(temp, vbTab, "")
        temp = Replace(temp, vbNullChar, "")
        If Len(temp) = 0 Then Exit Function
        ' Both a slash and a space are required, as in "/o file.ini"; a bare file name exits here.
        If InStr(temp, "/") = 0 Then Exit Function

        If Not InStr(temp, " ") > 0 Then Exit Function

        '///////confirm the incoming arguments//////
        tempArray = Split(temp, "/")
        ' Only the text after the first slash is read. "/install C:\a.ini" gives {"install",
        ' "C:\a.ini"}.
        tempArray2 = Split(tempArray(1), " ", 2)
        If UBound(tempArray2) <> 1 Then Exit Function
        ' A quoted path, as a file association or a path with spaces gives it, loses its quotes.
        tempArray2(1) = Replace(tempArray2(1), """", "")

        '///determine opening or installing/////
        Select Case Left(LCase(LTrim(tempArray2(0))), 1)
            Case "o" : sAction = "open"
            Case "i" : sAction = "install"
            Case "d" : sAction = "desktop"
            Case Else : sAction = "no operator"
        End Select

        'what is the filename?
        If ((sAction = "open") Or (sAction = "install") Or (sAction = "desktop")) AndAlso _
           (Right(LCase(RTrim(tempArray2(1))), 4) = ".ini") Then
            sFile = Trim(tempArray2(1))
            If doesFileExist(sFile) Then getCommandLine = True
        End If
    End Function
End Module
