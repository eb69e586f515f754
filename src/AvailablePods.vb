Imports System.IO

Module AvailablePods

	''' <summary>
	''' Rebuilds the available list from the program's pod folder, then up to four user folders,
	''' reading each folder once.
	''' </summary>
	Public Sub getPods()
		
		Dim absPath As String
		Dim num As Integer
		
		'---Read in the absolute Pod path and the user paths
		
		Call Form1.List2.Clear()

		'Variables to track scanned directories:
		Dim scanned As New System.Collections.Generic.List(Of String)
		
		absPath = chopSlash(absoluteDir)
		readFromHardDrive(absPath)
		scanned.Add(absPath)

		
		' userPaths must hold at least four entries; empty entries are skipped.
		For num = 0 To 3
			
			If userPaths(num) <> "" Then
				If (doesFileExist(userPaths(num))) Then 
					absPath = chopSlash(userPaths(num))
					If Not AlreadyScanned(absPath, scanned) Then
						readFromHardDrive(absPath)
						scanned.Add(absPath)
					End If
				End If
			End If
			
		Next
		
		upDateCounters()

	End Sub

	''' <summary>
	''' Compares full, lower-cased paths without a trailing backslash, so "C:\Pods\" and "c:\pods"
	''' match.
	''' </summary>
	Private Function AlreadyScanned(ByVal path As String, ByVal scanned As System.Collections.Generic.List(Of String)) As Boolean
		Dim target As String = NormalizePath(path)
		For Each s As String In scanned
			If target = NormalizePath(s) Then Return True
		Next
		Return False
	End Function
	
	Private Function NormalizePath(ByVal p As String) As String
		Try
			Return System.IO.Path.GetFullPath(p).TrimEnd("\"c).ToLowerInvariant()
		Catch
			' If GetFullPath rejects the path, the raw text is compared instead.
			Return p.TrimEnd("\"c).ToLowerInvariant()
		End Try
	End Function
	
	Public Sub readFromHardDrive(ByVal path As String)
		Try
			' Names containing a space are skipped. A folder error ends that folder's scan
			' silently, keeping the pods already added.
			For Each filePath As String In System.IO.Directory.GetFiles(path, "*.pod")
				Dim file As String = System.IO.Path.GetFileName(filePath)
				If numSpaces(file) = 0 Then
					AddifNotAlreadyInPodiniList(path, file)
				End If
			Next
		Catch
		End Try
	End Sub

	Public Sub AddifNotAlreadyInPodiniList(ByVal loc As String, ByVal File As String)

		Dim i As Integer

		' Duplicates are found by display name, ignoring case, not by full path.
		File = PodDisplayName(loc, File)

		With Form1
			' Mode 1 skips names already in List3. Mode 2 skips names already installed in List1
			' and appends the rest to List2.
			If ViewMode = 1 Then
				For i = 0 To .List3.ListCount - 1
					If LCase(.List3.List(i)) = LCase(File) Then Exit Sub
				Next i
				Call .List3.AddItem(File, -1)
			Else
				For i = 0 To .List1.ListCount - 1
					If LCase(.List1.List(i)) = LCase(File) Then Exit Sub
				Next i
				Call .List2.AddItem(File, -1)
			End If
		End With
	End Sub
	
	
	''' <summary>
	''' A pod in the program folder shows as "a.pod", in a subfolder as "sub\a.pod", and elsewhere
	''' prefixed with sGetShortFileName of its folder.
	''' </summary>
	Private Function PodDisplayName(ByVal loc As String, ByVal fileName As String) As String
		Dim root As String = CommonFunctions.absoluteDir.TrimEnd("\"c)
		Dim candidate As String = loc.TrimEnd("\"c)

		If String.Equals(candidate, root, StringComparison.OrdinalIgnoreCase) Then
			Return fileName
		ElseIf candidate.StartsWith(root & "\", StringComparison.OrdinalIgnoreCase) Then
			Dim rel As String = candidate.Substring(root.Length).Trim("\"c)
			Return rel & "\" & fileName
		Else
			Return DirectoryBrowse.sGetShortFileName(loc) & "\" & fileName
		End If
	End Function
	
	' The function CrossCheck is called upon closing a Pod and after
	' refreshing the podini.  The system requires these process to 
	' know what pods WERE installed at the time of the last refresh.
	' Because the 2nd pod could have insetad gotten installed at the
	' time of the refresh, the process goes through all the pods still
	' thought to be available.  If any match what's installed, they get pulled.
	Public Sub CrossCheck()
		
		Dim i, j As Integer
		
		With Form1
			' Walks backwards so that RemoveItem does not shift the indexes still to be checked.
			For i = .List2.ListCount - 1 To 0 Step -1
				For j = 0 To .List1.ListCount - 1
					If LCase(.List2.List(i)) = LCase(.List1.List(j)) Then 
						.List2.RemoveItem(i)
						Exit For
					End If
				Next j
			Next i
			
		End With

		upDateCounters()
		
	End Sub 'CrossCheck
	'----------------------------------------------------------------------------
	'Description: Removes trailing backslashes from a path

	Public Function chopSlash(ByVal thisPath As String) As String
		Return thisPath.TrimEnd("\"c)
	End Function
	
End Module
