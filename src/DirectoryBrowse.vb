Option Strict On
Option Explicit On
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Text

Module DirectoryBrowse

    ''' <summary>
    ''' Shows a folder picker owned by Form1 and returns the chosen path, or an empty string when
    ''' the user cancels.
    ''' </summary>
    Friend Function GetFolder(ByVal hWndModal As IntPtr, _
                              Optional ByVal StartFolder As String = _
                              "", Optional ByVal Title As String = _
                              "Please select a folder:", _
                              Optional ByVal IncludeFiles As Boolean = _
                              False, Optional ByVal IncludeNewFolderButton _
                              As Boolean = False) As String

        Using Dialog As New FolderBrowserDialog

            With Dialog
                .Description = Title
                .ShowNewFolderButton = IncludeNewFolderButton
                ' An empty start folder leaves the dialog at its own default location.
                If StartFolder <> "" Then .SelectedPath = StartFolder
                ' Show the dialog and return the path of the folder select
                If .ShowDialog(Form1) = System.Windows.Forms.DialogResult.OK _
                             Then
                    Return .SelectedPath
                Else
                    Return ""
                End If
            End With

        End Using
    End Function

    ''' <summary>
    ''' Returns the short (8.3) form of a path. If the API call returns 0, or the larger size that a
    ''' short form too long for the buffer needs, the name is returned unchanged, so callers always
    ''' get a usable string.
    ''' </summary>
    Friend Function sGetShortFileName(ByVal Filename As String) As String
        Dim sb As New  _
            Text.StringBuilder(PATH_LEN + 1)
        Dim ret As Integer
        '---get the short pathname---
        ret = GetShortPathName(Filename, sb, PATH_LEN)
        '---if error, return the original file name---
        If ret = 0 OrElse ret > PATH_LEN Then
            sGetShortFileName = Filename
        Else
            '---if sucessful, return the short pathname---
            sGetShortFileName = sb.ToString
        End If
    End Function

    '   Declares changed for Windows 64-bit
    Public Const PATH_LEN As Integer = 164
    ''' <summary>
    ''' Auto marshals the strings by platform, so on current Windows this binds to the Unicode
    ''' GetShortPathNameW.
    ''' </summary>
    Private Declare Auto Function GetShortPathName Lib "kernel32.dll" ( _
        ByVal lpszLongPath As String, _
        ByVal lpszShortPath As Text.StringBuilder, _
                          ByVal cchBuffer As Integer) As Integer


End Module
