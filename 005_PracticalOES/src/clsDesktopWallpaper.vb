Imports Microsoft.Win32

Namespace PracticalOES
''' <summary>
''' How the desktop picture fills the screen.
''' </summary>
Public Enum WallpaperStyle
    Stretch
End Enum

''' <summary>
''' Sets the Windows desktop picture. The style goes to HKCU\Control Panel\Desktop, where the
''' wallpaper checks of clsMSWindows read it back.
''' </summary>
Public Class clsDesktopWallpaper
    Private Const SPI_SETDESKWALLPAPER As Integer = 20
    Private Const SPIF_UPDATEINIFILE As Integer = 1
    Private Const SPIF_SENDWININICHANGE As Integer = 2
    Private Declare Auto Function SystemParametersInfo Lib "user32.dll" (ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As String, ByVal fuWinIni As Integer) As Integer

    Public Shared Sub SetDesktopWallpaper(ByVal strPath As String, ByVal style As WallpaperStyle)
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop", True)
        If style = WallpaperStyle.Stretch Then
            key.SetValue("WallpaperStyle", "2")
            key.SetValue("TileWallpaper", "0")
        End If
        key.Close()
        SystemParametersInfo(SPI_SETDESKWALLPAPER, 0, strPath, SPIF_UPDATEINIFILE Or SPIF_SENDWININICHANGE)
    End Sub
End Class
End Namespace
