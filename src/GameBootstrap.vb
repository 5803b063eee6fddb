' Prepares the process and main window for play and partly undoes this afterwards. InitGame sets
' the title, raises process priority, turns the screensaver off through the Win32
' SystemParametersInfo call and makes the window borderless and maximized. RestoreSystem turns the
' screensaver back on and returns priority to normal, leaving the window as it is.
Imports System.Runtime.InteropServices

Friend Module GameBootstrap

    <DllImport("user32.dll", EntryPoint:="SystemParametersInfo")>
    Private Function SystemParametersInfo(ByVal uAction As UInteger, ByVal uParam As UInteger, ByVal lpvParam As IntPtr, ByVal fuWinIni As UInteger) As Boolean
    End Function
    Private Const SPI_SETSCREENSAVEACTIVE As UInteger = 17

    Public Sub InitGame(mainForm As Form)
        ' 1. Sicherstellen, dass der Titel stimmt
        mainForm.Text = "BrideNia"

        ' 2. Ressourcen-Priorität auf HOCH setzen (reduziert Ruckler)
        Dim App = Process.GetCurrentProcess()
        App.PriorityClass = ProcessPriorityClass.High

        ' 3. Bildschirmschoner deaktivieren
        SystemParametersInfo(SPI_SETSCREENSAVEACTIVE, 0, IntPtr.Zero, 0)

        ' 4. Fenstermodus einstellen (Vollbild)
        mainForm.FormBorderStyle = FormBorderStyle.None
        mainForm.WindowState = FormWindowState.Maximized
    End Sub

    Public Sub RestoreSystem()
        SystemParametersInfo(SPI_SETSCREENSAVEACTIVE, 1, IntPtr.Zero, 0)

        Dim App = Process.GetCurrentProcess()
        App.PriorityClass = ProcessPriorityClass.Normal
    End Sub
End Module
