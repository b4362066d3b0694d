' Reads, writes and removes per-user settings in the registry under cMasterKey plus the product
' name. Each method opens the key itself and disposes it. Failures come back as False or as a
' marker value rather than as exceptions, except when UpdateKey creates the key.
Imports MireLin.declarations

Public Class clRegKey
    Public Shared Sub CheckSubKey()
        Try
            ' Any failure is swallowed, so callers cannot tell whether the key exists.
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Declarations.cMasterKey & Application.ProductName, True).Close()
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Function DeleteKey(key As String) As Boolean

        Dim bReturnValue As Boolean = True
        Try
            ' If the key is missing, rk is Nothing and the call below throws inside the Try, which
            ' gives False. DeleteSubKey also gives False when the named subkey is absent.
            Using rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Declarations.cMasterKey & Application.ProductName, True)
                rk.DeleteSubKey(key, True)
            End Using
        Catch ex As Exception
            bReturnValue = False
        End Try

        Return bReturnValue
    End Function

    Public Shared Function UpdateKey(key As String, value As Object) As Boolean
        Dim bReturnValue As Boolean = True
        ' This runs outside the Try, so a failure here reaches the caller instead of returning
        ' False.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Declarations.cMasterKey & Application.ProductName, True).Close()
        Try

            Using rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Declarations.cMasterKey & Application.ProductName, True)
                ' The registry value kind follows the runtime type of value, for example DWord for
                ' Integer and String for String.
                rk.SetValue(key, value)
            End Using
        Catch ex As Exception
            bReturnValue = False
        End Try

        Return bReturnValue

    End Function


    Public Shared Function ReadKey(key As String, kdef As Object) As Object

        Dim keyval As Object
        Try
            Using rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.
                    OpenSubKey(cMasterKey & Application.ProductName,
                        True)
                ' Returns kdef when the value is absent. If the key cannot be opened, the result
                ' is the boxed enum VariantType.Null, not Nothing.
                keyval = rk.GetValue(key, kdef)
            End Using
        Catch ex As Exception
            Return VariantType.Null
        End Try
        Return keyval


    End Function

End Class
