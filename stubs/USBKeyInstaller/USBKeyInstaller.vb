' Stand-in for the USB key driver installer (USBKeyInstaller.exe, and Sentinel Protection
' Installer 7.4.0.exe beside it), a device's installer that is not rebuilt. It installs nothing:
' it only adds the arguments it was started with, tab-separated, as one line to
' USBKeyInstaller.log beside itself, so a run can be checked.
Module USBKeyInstaller

    Sub Main(ByVal args() As String)
        Dim folder As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        File.AppendAllText(Path.Combine(folder, "USBKeyInstaller.log"), String.Join(vbTab, args) & Environment.NewLine)
    End Sub

End Module
