' Stand-in for WMI's StdRegProv, which Visual Basic's GetObject("winmgmts:…") does not reach under
' Mono (error 429). This module in the global namespace shadows Interaction.GetObject without a
' change of the call: a "winmgmts:…StdRegProv" moniker gives StdRegProv, which writes through
' Microsoft.Win32.Registry; anything else goes on to Visual Basic's own GetObject.
Imports Microsoft.Win32

Public Module WmiGetObject

    Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
        If PathName IsNot Nothing AndAlso PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) AndAlso PathName.EndsWith(":StdRegProv", StringComparison.OrdinalIgnoreCase) Then
            Return New StdRegProv
        End If
        Return Interaction.GetObject(PathName, [Class])
    End Function

End Module

Public Class StdRegProv

    Public Function CreateKey(hDefKey As Integer, sSubKeyName As String) As Integer
        Basis(hDefKey).CreateSubKey(sSubKeyName).Close()
        Return 0
    End Function

    Public Function SetStringValue(hDefKey As Integer, sSubKeyName As String, sValueName As String, sValue As String) As Integer
        Using schluessel = Basis(hDefKey).OpenSubKey(sSubKeyName, True)
            If schluessel Is Nothing Then Return 2
            schluessel.SetValue(sValueName, sValue)
        End Using
        Return 0
    End Function

    Private Shared Function Basis(hDefKey As Integer) As RegistryKey
        Return RegistryKey.OpenBaseKey(CType(hDefKey, RegistryHive), RegistryView.Default)
    End Function

End Class
