' Wraps CReadWriteEasyReg in one-call helpers that open a key, do one read or write, and close it
' again. Each helper makes its own CReadWriteEasyReg, so no handle is shared between calls. When a
' key will not open, most helpers try to create it from the root through CreateDirectory and then
' reopen it. If that second open also fails, they show a message box and return an empty or False
' result. GetAllKeyNames and GetKeyValue always work under HKEY_LOCAL_MACHINE, while the others
' take the root as a parameter.
Imports Microsoft.VisualBasic.Interaction

Module mRegStuff
    ''' <summary>
    ''' These are the Win32 predefined root key handles, passed in as Hvalue. They are untyped, so
    ''' they take Integer type, and because the high bit is set they are negative values.
    ''' </summary>
    Public Const HKEY_CLASSES_ROOT = &H80000000
    Public Const HKEY_CURRENT_USER = &H80000001
    Public Const HKEY_LOCAL_MACHINE = &H80000002
    Public Const HKEY_USERS = &H80000003
    Public Const HKEY_CURRENT_CONFIG = &H80000005
    Public Const REG_SZ = 1 ' Unicode nul terminated string

    Public Function GetAllKeyNames(ByVal dir As String) As String()
        Dim Reg As New CReadWriteEasyReg
        Dim allKeys As Object, res As Boolean

        res = Reg.OpenRegistry(HKEY_LOCAL_MACHINE, dir)
        If res = False Then
            ' Create the path?
            res = CreateDirectory(HKEY_LOCAL_MACHINE, "", dir)

            ' The result of the create attempt is overwritten without being checked; only this
            ' reopen decides whether the function goes on.
            res = Reg.OpenRegistry(HKEY_LOCAL_MACHINE, dir)
            If res = False Then
                MessageBox.Show("Couldn't open registry key")
                GetAllKeyNames = New String() {}
                Exit Function
            End If
        End If

        ' Get all names
        allKeys = Reg.GetAllValues
        Reg.CloseRegistry()
        ' GetAllValues comes back as Object and is converted to String() by late binding on
        ' assignment.
        GetAllKeyNames = allKeys
    End Function

    Public Function GetKeyValue(ByVal dir As String, ByVal keyName As String) As String
        Dim Reg As New CReadWriteEasyReg, res As Boolean, keyVal As String

        ' Open reg
        res = Reg.OpenRegistry(HKEY_LOCAL_MACHINE, dir)
        If res = False Then
            ' Create the path?
            res = CreateDirectory(HKEY_LOCAL_MACHINE, "", dir)

            res = Reg.OpenRegistry(HKEY_LOCAL_MACHINE, dir)
            If res = False Then
                MessageBox.Show("Couldn't open registry value")
                GetKeyValue = ""
                Exit Function
            End If
        End If

        keyVal = Reg.GetValue(keyName, False)

        ' Close it
        Reg.CloseRegistry()
        GetKeyValue = keyVal
    End Function

    ''' <summary>
    ''' Opens dir under root Hvalue and creates the subkey dirName beneath it. The other helpers
    ''' pass an empty dir, so dirName is a full path from the root. Unlike them, this function does
    ''' not retry: if dir will not open, it reports the failure and returns False.
    ''' </summary>
    Public Function CreateDirectory(ByVal Hvalue As Integer, ByVal dir As String, ByVal dirName As String) As Boolean
        Dim Reg As New CReadWriteEasyReg, res As Boolean

        ' Open reg
        res = Reg.OpenRegistry(Hvalue, dir)
        If res = False Then
            MessageBox.Show("Couldn't create registry")
            CreateDirectory = False
            Exit Function
        End If

        ' Create darn path
        res = Reg.CreateDirectory(dirName)

        ' Close it
        Reg.CloseRegistry()
        CreateDirectory = res
    End Function

    ''' <summary>
    ''' Writes keyValue as a REG_SZ string named keyName under Hvalue\dir, and first creates dir if
    ''' it will not open.
    ''' </summary>
    Public Function CreateValue(ByVal Hvalue As Integer, ByVal dir As String, ByVal keyName As String, _
    ByVal keyValue As String) As Boolean
        Dim Reg As New CReadWriteEasyReg, res As Boolean

        ' Open reg
        res = Reg.OpenRegistry(Hvalue, dir)
        If res = False Then
            ' Create the path?
            res = CreateDirectory(Hvalue, "", dir)

            res = Reg.OpenRegistry(Hvalue, dir)
            If res = False Then
                MessageBox.Show("Couldn't create registry value")
                CreateValue = False
                Exit Function
            End If
        End If

        ' Create a Value in registry
        res = Reg.CreateValue(keyName, keyValue, REG_SZ, Nothing)

        ' Close it
        Reg.CloseRegistry()
        CreateValue = res
    End Function

    Public Function deleteDirectory(ByVal Hvalue As Integer, ByVal dir As String, ByVal dirName As String) As Boolean
        Dim Reg As New CReadWriteEasyReg, res As Boolean

        ' Open reg
        res = Reg.OpenRegistry(Hvalue, dir)
        If res = False Then
            ' Create the path?
            res = CreateDirectory(Hvalue, "", dir)

            res = Reg.OpenRegistry(Hvalue, dir)
            If res = False Then
                MessageBox.Show("Couldn't open registry value")
                deleteDirectory = False
                Exit Function
            End If
        End If

        ' By this point dir exists, possibly created just now by the retry above, even though the
        ' call only aims to remove dirName beneath it.
        res = Reg.deleteDirectory(dirName)
        If res Then
            deleteDirectory = True
        Else
            deleteDirectory = False
        End If

        ' Close it
        Reg.CloseRegistry()
    End Function
End Module
