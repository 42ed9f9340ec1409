Imports Microsoft.Win32

''' <summary>
''' Registry helpers for the licence markers. Missing or refused keys give Nothing.
''' </summary>
Module RegistryModule
    ''' <summary>
    ''' n in RegistryHive order: 0 ClassesRoot, 1 CurrentUser, 2 LocalMachine, 3 Users,
    ''' 4 PerformanceData, 5 CurrentConfig.
    ''' </summary>
    Public Function GetKey(ByVal n As Integer) As RegistryKey
        ' The array order is the index n, so a value outside 0 to 5 throws
        ' IndexOutOfRangeException. The array holds the shared Registry root keys, which are not
        ' opened anew.
        Dim hives() As RegistryKey = {Registry.ClassesRoot, Registry.CurrentUser, Registry.LocalMachine, _
                                      Registry.Users, Registry.PerformanceData, Registry.CurrentConfig}
        Return hives(n)
    End Function

    Public Function OpenSKey(ByVal key As RegistryKey, ByVal path As String) As RegistryKey
        Try
            ' The key is opened writable. A missing key makes OpenSubKey give Nothing, and a
            ' refused one throws and is caught, so the caller gets Nothing in both cases.
            Return key.OpenSubKey(path, True)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function CreateSKey(ByVal key As RegistryKey, ByVal name As String) As RegistryKey
        Try
            ' CreateSubKey opens the key if it exists and creates it otherwise. Any failure gives
            ' Nothing.
            Return key.CreateSubKey(name)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function GetRegistry(ByVal key As RegistryKey, ByVal name As String) As Object
        ' There is no Try here, so a Nothing key, for example from OpenSKey, throws
        ' NullReferenceException. A missing value name gives Nothing.
        Return key.GetValue(name)
    End Function

    Public Function SetRegistry(ByVal key As RegistryKey, ByVal name As String, ByVal value As String) As Boolean
        Try
            ' The value is stored as a string. A key opened read-only, or a refused write, throws
            ' and gives False.
            key.SetValue(name, value)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
