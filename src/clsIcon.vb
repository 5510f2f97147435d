Imports Microsoft.Win32

''' <summary>
''' Icons of file types, as the file list shows them.
''' </summary>
Public Class clsIcon

    Public Enum IconSize
        SmallIcon
        LargeIcon
    End Enum

    ''' <summary>
    ''' The icon registered for extension (HKEY_CLASSES_ROOT\extension, then its class's
    ''' DefaultIcon file), else SystemIcons.WinLogo; 16×16 for SmallIcon, 32×32 for LargeIcon.
    ''' Never throws.
    ''' </summary>
    Public Shared Function GetDefaultIcon(ByVal extension As String, ByVal size As IconSize, ByVal description As String) As Icon
        Dim found As Icon = SystemIcons.WinLogo
        Try
            Dim className As String = Registry.ClassesRoot.OpenSubKey(extension).GetValue("").ToString
            Dim iconPath As String = Registry.ClassesRoot.OpenSubKey(className & "\DefaultIcon").GetValue("").ToString
            If iconPath.Contains(",") Then iconPath = iconPath.Substring(0, iconPath.LastIndexOf(","))
            iconPath = Environment.ExpandEnvironmentVariables(iconPath.Trim.Trim(""""c))
            If File.Exists(iconPath) Then found = Icon.ExtractAssociatedIcon(iconPath)
        Catch ex As Exception

        End Try
        Dim pixels As Integer = If(size = IconSize.SmallIcon, 16, 32)
        Try
            Dim sized As New Icon(found, pixels, pixels)
            ' Without an image of that size the nearest one comes back (Mono always does so).
            If sized.Width <> pixels Then sized = Icon.FromHandle(New Bitmap(found.ToBitmap, pixels, pixels).GetHicon)
            Return sized
        Catch ex As Exception
            Return found
        End Try
    End Function
End Class
