Imports System.IO
Imports System.Resources

Module AppResources
	
	Private ReadOnly Property Asm() As System.Reflection.Assembly
		Get
			Return System.Reflection.Assembly.GetExecutingAssembly()
		End Get
	End Property
	
	' Loads an image resource by string name.
	Public Function LoadImage(ByVal name As String) As System.Drawing.Image
		Try
			' name must be the full manifest resource name; an unknown name gives Nothing.
			Using s As Stream = Asm.GetManifestResourceStream(name)
				If s Is Nothing Then
					Return Nothing
				End If

				' Image.FromStream needs its stream for the image's life; the Bitmap copy lets
				' both be disposed here.
				Using img As System.Drawing.Image = System.Drawing.Image.FromStream(s)
					' New System.Drawing.Bitmap forces a GDI+ copy of the image.
					Return New System.Drawing.Bitmap(img)
				End Using
			End Using
		Catch
			' Any load or decode error also gives Nothing, so callers must check the result.
			Return Nothing
		End Try
	End Function 'LoadImage
	
	'---AppIcon---
	' Get the App Icon
	
	Public Function AppIcon() As System.Drawing.Icon
		Try
			Using s As Stream = Asm.GetManifestResourceStream("Zenlerio.ico")
				If s Is Nothing Then
					Return Nothing
				End If
				Return New System.Drawing.Icon(s)
			End Using
		Catch
			Return Nothing
		End Try
	End Function 'AppIcon
	
End Module
