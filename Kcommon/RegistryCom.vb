Imports Microsoft.Win32

''' <summary>
''' Values under HKEY_CURRENT_USER\Software\(company)\(app)\(subkey).
''' </summary>
Public Class RegistryCom
    Private _Key As String

    Public Sub New(pCompany As String, pApp As String)
        ' The trailing backslash lets a subkey be appended directly, so "Sub" becomes
        ' Software\(company)\(app)\Sub.
        _Key = "Software\" & pCompany & "\" & pApp & "\"
    End Sub

    Public Function GetCurrentUserRegistry(pSubKey As String, pName As String, pDefault As String) As String
        ' OpenSubKey opens read-only and gives Nothing when the key is absent, which yields
        ' pDefault.
        Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(_Key & pSubKey)
            If k Is Nothing Then Return pDefault
            ' GetValue returns pDefault when the name is missing.
            Return k.GetValue(pName, pDefault).ToString
        End Using
    End Function

    Public Sub SaveCurrentUserRegistry(pSubKey As String, pName As String, pValue As String)
        ' CreateSubKey creates any missing part of the path or opens the existing key writable.
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(_Key & pSubKey)
            k.SetValue(pName, pValue)
        End Using
    End Sub
End Class
