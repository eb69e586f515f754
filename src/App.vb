Imports System.IO

Module App
	Private ReadOnly _asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
	
	''' <summary>
	''' Returns the first attribute of type T declared on this assembly itself, or Nothing when
	''' there is none.
	''' </summary>
	Private Function GetAttr(Of T As System.Attribute)() As T
		Dim arr As Object() = _asm.GetCustomAttributes(GetType(T), False)
		If arr IsNot Nothing AndAlso arr.Length > 0 Then
			Return CType(arr(0), T)
		Else
			Return Nothing
		End If
	End Function 'GetAttr
	
	Public ReadOnly Property Path() As String
		Get
			' The trailing backslash is dropped so callers can append "\name"; a drive-root start
			' path such as "C:\" becomes "C:".
			Return Application.StartupPath.TrimEnd("\"c)
		End Get
	End Property
	
	Public ReadOnly Property Title() As String
		Get
			Dim myAttribute As System.Reflection.AssemblyTitleAttribute = GetAttr(Of System.Reflection.AssemblyTitleAttribute)()
			If myAttribute IsNot Nothing AndAlso Not String.IsNullOrEmpty(myAttribute.Title) Then
				Return myAttribute.Title
			Else
				' The title also keys the saved preferences, so an empty title attribute still
				' gives one fixed key.
				Return "Zenlerio"
			End If
		End Get
	End Property
	
	Public ReadOnly Property EXEName() As String
		Get
			Return System.IO.Path.GetFileNameWithoutExtension(_asm.Location)
		End Get
	End Property
	
	Public ReadOnly Property FileDescription() As String
		Get
			Dim myAttribute As System.Reflection.AssemblyDescriptionAttribute = GetAttr(Of System.Reflection.AssemblyDescriptionAttribute)()
			If myAttribute IsNot Nothing Then
				Return myAttribute.Description
			Else
				Return ""
			End If
		End Get
	End Property
	
	Private ReadOnly Property Ver() As Version
		Get
			Return _asm.GetName().Version
		End Get
	End Property
	
	Public ReadOnly Property Major() As Integer
		Get
			Return Ver.Major
		End Get
	End Property
	
	Public ReadOnly Property Minor() As Integer
		Get
			Return Ver.Minor
		End Get
	End Property
	
	Public ReadOnly Property Revision() As Integer
		Get
			Return Ver.Build
		End Get
	End Property
	
	
	' True when another instance of the program is already running.
	'
	Public ReadOnly Property PrevInstance() As Boolean
		Get
			Try
				' The count includes this process, hence more than one. Matching is by process
				' name, and any failure reads as no previous instance. Under Mono another instance
				' is named after the runtime, so the command lines in /proc are matched as well.
				Dim name As String = System.Diagnostics.Process.GetCurrentProcess().ProcessName
				Return (System.Diagnostics.Process.GetProcessesByName(name).Length > 1) OrElse
				       (Directory.Exists("/proc") AndAlso System.Diagnostics.Process.GetProcesses().Count(Function(p) RunsAssembly("/proc/" & p.Id, name)) > 1)
			Catch e As Exception
				Return False
			End Try
		End Get
	End Property
	
	' True when the /proc entry is a Mono runtime whose first argument that is not an option is
	' the named assembly.
	'
	Private Function RunsAssembly(ByVal procDir As String, ByVal name As String) As Boolean
		Try
			Dim args As String() = File.ReadAllText(procDir & "/cmdline").Split(ChrW(0))
			Dim assembly As String = args.Skip(1).FirstOrDefault(Function(a) Not a.StartsWith("-"))
			Return System.IO.Path.GetFileName(args(0)).StartsWith("mono") AndAlso assembly IsNot Nothing AndAlso
			       String.Equals(System.IO.Path.GetFileNameWithoutExtension(assembly), name, StringComparison.OrdinalIgnoreCase)
		Catch
			Return False
		End Try
	End Function
	
End Module
