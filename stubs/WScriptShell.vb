' Stand-in for the Windows shell's WScript.Shell COM object, which cannot be had here. It is
' compiled into Zenlerio so that CreateObject("WScript.Shell") finds it by its ProgId, and holds
' only what CShortcut and GetSpecialFolder call: special folders are folders under the user's
' home folder, and a shortcut is saved as a plain-text file of its values.
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("WScript.Shell")>
Public Class WScriptShell

    Public ReadOnly Property SpecialFolders As New WshSpecialFolders

    Public Function CreateShortcut(ByVal linkPath As String) As WshShortcut
        Return New WshShortcut(linkPath)
    End Function

End Class

Public Class WshSpecialFolders

    ' The folders GetSpecialFolder asks for, under the home folder; one user holds the
    ' all-users folders too.
    Private Shared ReadOnly Folders As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"AllUsersDesktop", "Desktop"}, {"Desktop", "Desktop"},
        {"AllUsersStartMenu", "Start Menu"}, {"StartMenu", "Start Menu"},
        {"AllUsersPrograms", "Start Menu/Programs"}, {"Programs", "Start Menu/Programs"},
        {"AllUsersStartup", "Start Menu/Programs/Startup"}, {"Startup", "Start Menu/Programs/Startup"},
        {"AppData", "AppData"}, {"Favorites", "Favorites"}, {"Fonts", "Fonts"},
        {"MyDocuments", "Documents"}, {"NetHood", "NetHood"}, {"PrintHood", "PrintHood"},
        {"Recent", "Recent"}, {"SendTo", "SendTo"}, {"Templates", "Templates"}}

    ''' <summary>
    ''' The folder for a special folder name, or "" for a name it does not know. The home folder
    ''' is read at each call.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal name As String) As String
        Get
            Dim folder As String = Nothing
            If Not Folders.TryGetValue(name, folder) Then Return ""
            Dim home As String = Environment.GetEnvironmentVariable("HOME")
            If String.IsNullOrEmpty(home) Then home = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
            Return System.IO.Path.Combine(home, folder)
        End Get
    End Property

End Class

Public Class WshShortcut

    Private ReadOnly linkPath As String

    Public Property TargetPath As String = ""
    Public Property Arguments As String = ""
    Public Property Description As String = ""
    Public Property WorkingDirectory As String = ""
    Public Property IconLocation As String = ""
    Public Property WindowStyle As Integer = 1

    Public Sub New(ByVal linkPath As String)
        ' A backslash separates folders, as in the Windows shell.
        Me.linkPath = linkPath.Replace("\"c, "/"c)
    End Sub

    ''' <summary>
    ''' Writes the shortcut file, creating its folder when missing.
    ''' </summary>
    Public Sub Save()
        Directory.CreateDirectory(System.IO.Path.GetDirectoryName(linkPath))
        File.WriteAllLines(linkPath, {"[Shortcut]",
                                      "TargetPath=" & TargetPath,
                                      "Arguments=" & Arguments,
                                      "Description=" & Description,
                                      "WorkingDirectory=" & WorkingDirectory,
                                      "IconLocation=" & IconLocation,
                                      "WindowStyle=" & WindowStyle})
    End Sub

End Class
