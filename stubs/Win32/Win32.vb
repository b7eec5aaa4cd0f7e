' Stands in for two Windows API functions the code declared: wininet.dll InternetGetConnectedState
' (answered from System.Net.NetworkInformation) and uxtheme.dll SetWindowTheme (no themes here).
Module Win32

    Public Function InternetGetConnectedState(ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean
        ' 2 = INTERNET_CONNECTION_LAN
        Description = If(System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable(), 2, 0)
        Return Description <> 0
    End Function

    Public Function SetWindowTheme(hWnd As IntPtr, Optional ByRef pszSubAppName As String = "", Optional ByRef pszSubIdList As String = "") As Integer
        Return 0
    End Function

End Module
