' When started with the exact argument -w8update, flips the current user's
' DisableThumbsDBOnNetworkFolders policy between 1 and 0; any other command line does nothing.
Imports Microsoft.Win32
Module Module1
    Sub main()
        If Command$ = "-w8update" Then
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Policies\Microsoft\Windows\Explorer", "DisableThumbsDBOnNetworkFolders", 0) = 1 Then
                Dim sk As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Policies\Microsoft\Windows\Explorer\", True)
                sk.SetValue("DisableThumbsDBOnNetworkFolders", 0)
                sk.Close()
            Else
                ' Any value other than 1, including a missing value or key, lands here, so
                ' CreateSubKey makes the key if absent.
                Dim sk As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Policies\Microsoft\Windows\Explorer\")
                sk.SetValue("DisableThumbsDBOnNetworkFolders", 1)
                sk.Close()
            End If
        End If
    End Sub
End Module
