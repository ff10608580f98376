Option Strict On
Option Explicit On
Option Infer Off

Imports Microsoft.Win32

Module Module_Use_IE11


    Friend Sub Set_Registry_To_Use_InternetExplorer11()
        Dim value As String = "HKEY_CURRENT_USER\SOFTWARE\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION"
        Dim keyToChange As String = "Pribevel_GPS.exe"
        ' SetValue creates the key if needed; DWORD 11001 makes WebBrowser controls in this
        ' executable render as Internet Explorer 11, read at process start, hence the next-run
        ' message.
        My.Computer.Registry.SetValue(value, keyToChange, 11001, RegistryValueKind.DWord)
        ShowMessage(" Operation completed succesfully." & vbCrLf &
                    " The next run will use Internet Explorer 11.")
    End Sub

    Private Sub ShowMessage(message As String)
        ' &H40000 is the Win32 topmost flag, which MessageBoxOptions does not name, so it is cast
        ' in.
        MessageBox.Show(message, "Message from Pribevel_GPS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, 
            CType(&H40000, MessageBoxOptions))
    End Sub
End Module
