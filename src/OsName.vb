''' <summary>
''' The Windows versions whose default wallpaper Quitter restores, from Environment.OSVersion.
''' </summary>
Public Class OsName
    Public Enum OperatingSystem
        WindowsXP_32_bit
        WindowsVista_32_bit
        Windows7_32_bit
        Other
    End Enum

    ''' <summary>
    ''' Returns Other for any non-NT platform, any 64-bit system, or any version outside 5.1, 6.0
    ''' and 6.1.
    ''' </summary>
    Public Shared Function GetOSName() As OperatingSystem
        Dim os As System.OperatingSystem = Environment.OSVersion
        If os.Platform = PlatformID.Win32NT And Not Environment.Is64BitOperatingSystem Then
            ' Major and Minor are joined as text, ignoring build and revision; for example,
            ' version 6.2 gives "6.2", which matches no case and falls through to Other.
            Select Case os.Version.Major & "." & os.Version.Minor
                Case "5.1"
                    Return OperatingSystem.WindowsXP_32_bit
                Case "6.0"
                    Return OperatingSystem.WindowsVista_32_bit
                Case "6.1"
                    Return OperatingSystem.Windows7_32_bit
            End Select
        End If
        Return OperatingSystem.Other
    End Function
End Class
