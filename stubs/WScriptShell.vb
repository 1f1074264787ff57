' Stand-in for the COM class WScript.Shell, which these machines lack: CreateObject("WScript.Shell")
' finds it by its ProgId. The all-users desktop and start menu are folders under %ALLUSERSPROFILE%;
' a shortcut's Save writes its values as a plain text file at the shortcut's path.
<Runtime.InteropServices.ProgId("WScript.Shell")>
Public Class WshShell

    Public Function SpecialFolders(Name As String) As String
        Dim ordner As String
        Select Case Name
            Case "AllUsersDesktop" : ordner = "Desktop"
            Case "AllUsersStartmenu" : ordner = "Start Menu"
            Case Else : Return ""
        End Select
        Return Directory.CreateDirectory(Path.Combine(Environment.GetEnvironmentVariable("ALLUSERSPROFILE"), ordner)).FullName
    End Function

    Public Function CreateShortcut(PathLink As String) As WshShortcut
        Return New WshShortcut(PathLink)
    End Function

End Class

Public Class WshShortcut

    Private ReadOnly mPfad As String
    Public Property TargetPath As String
    Public Property Arguments As String
    Public Property WindowStyle As Integer
    Public Property IconLocation As String
    Public Property Description As String

    Friend Sub New(pfad As String)
        mPfad = pfad
    End Sub

    Public Sub Save()
        File.WriteAllLines(mPfad, {"TargetPath=" & TargetPath, "Arguments=" & Arguments, "WindowStyle=" & WindowStyle,
                                   "IconLocation=" & IconLocation, "Description=" & Description})
    End Sub

End Class
