' Reads and writes string settings under SOFTWARE, then a company key, then an application key and
' a "user" subkey, in either the current-user or the local-machine hive. Every method chooses the
' hive the same way: b_local True means CurrentUser and False means LocalMachine. The write paths
' create the company and application keys when they are missing, but they only open "user", so
' nothing is written unless that subkey already exists.
Imports Microsoft.Win32

Public Class RegistryAccess
    Private Const SOFTWARE_KEY As String = "SOFTWARE"
    Private Const COMPANY_NAME As String = "Dorvizo"
    Private Const APPLICATION_NAME As String = "synchrocopy"
    Public Shared Function HasLocalRegAccessWrite(ByVal b_local As Boolean) As Boolean

        Dim baseKey As RegistryKey
        If b_local Then
            baseKey = Microsoft.Win32.Registry.CurrentUser
        Else
            baseKey = Microsoft.Win32.Registry.LocalMachine
        End If

        ' Any exception on the way, such as lacking write rights on the hive, makes the probe
        ' return False.
        Try
            Dim applicationKey As RegistryKey
            Dim keySoftware As RegistryKey = baseKey.OpenSubKey(SOFTWARE_KEY, True)

            Dim keyCompany As RegistryKey = keySoftware.CreateSubKey(COMPANY_NAME)
            If keyCompany IsNot Nothing Then
                applicationKey = keyCompany.CreateSubKey(APPLICATION_NAME)
                If applicationKey IsNot Nothing Then
                    Dim keyUserSetting As RegistryKey = applicationKey.OpenSubKey("user", True)
                    ' When "user" is absent, only the creation of the company and application keys
                    ' is attempted, and success still returns True.
                    If keyUserSetting IsNot Nothing Then
                        ' Writes and then deletes a throwaway value to prove the subkey accepts
                        ' writes without leaving data behind.
                        keyUserSetting.SetValue("test", "001")
                        keyUserSetting.DeleteValue("test", True)
                    End If
                End If
            End If
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function
    Public Shared Function GetStringRegistryValue(ByVal key As String, ByVal defaultValue As String, ByVal b_local As Boolean) As String
        Dim baseKey As RegistryKey
        If b_local Then
            baseKey = Microsoft.Win32.Registry.CurrentUser
        Else
            baseKey = Microsoft.Win32.Registry.LocalMachine
        End If

        Dim keyUserSetting As RegistryKey = Nothing

        ' The company key is opened read-only, but the application and "user" keys are opened
        ' writable here.
        Dim keySoftware As RegistryKey = baseKey.OpenSubKey(SOFTWARE_KEY, False)
        Dim keyCompagny As RegistryKey = keySoftware.OpenSubKey(COMPANY_NAME, False)

        If keyCompagny IsNot Nothing Then
            Dim keyApplication As RegistryKey = keyCompagny.OpenSubKey(APPLICATION_NAME, True)
            If keyApplication IsNot Nothing Then
                keyUserSetting = keyApplication.OpenSubKey("user", True)
                If keyUserSetting IsNot Nothing Then
                    ' Finds the value by walking the value names and comparing each one to key.
                    For Each strValueName As String In CType(keyUserSetting.GetValueNames(), String())
                        If strValueName = key Then
                            Return keyUserSetting.GetValue(strValueName).ToString()
                        End If
                    Next
                End If
            End If
        End If
        ' Reached when any key level is missing or no value has that name.
        Return defaultValue
    End Function
    Public Shared Sub SetStringRegistryValue(ByVal key As String, ByVal stringValue As String, ByVal b_local As Boolean)
        Dim baseKey As RegistryKey
        If b_local Then
            baseKey = Microsoft.Win32.Registry.CurrentUser
        Else
            baseKey = Microsoft.Win32.Registry.LocalMachine
        End If
        Dim keySoftware As RegistryKey = baseKey.OpenSubKey(SOFTWARE_KEY, True)
        Dim keyCompagny As RegistryKey = keySoftware.CreateSubKey(COMPANY_NAME)
        If keyCompagny IsNot Nothing Then
            Dim keyApplication As RegistryKey = keyCompagny.CreateSubKey(APPLICATION_NAME)
            If keyApplication IsNot Nothing Then
                ' Values are written only into an existing "user" subkey; a missing subkey makes
                ' the call do nothing and report nothing.
                Dim keyUserSetting As RegistryKey = keyApplication.OpenSubKey("user", True)
                If keyUserSetting IsNot Nothing Then
                    keyUserSetting.SetValue(key, stringValue)
                End If
            End If
        End If
    End Sub
End Class
