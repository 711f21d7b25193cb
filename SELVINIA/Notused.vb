' Holds three private helpers for Adobe Reader 9.0 on Windows: one writes a trusted-folder value
' into the current user's registry, and two hand a PDF to another program and end that program
' after a fixed wait. One report helper lets the shell pick the program for the file type; the
' other runs AcroRd32.exe from a fixed install path. None of them returns a result, and a failed
' Kill is ignored.
Imports System
Imports System.Security
Imports Microsoft.Win32
Imports System.Diagnostics
Module Notused

    Private Sub createadobesecurepath()
        ' This is a read-only probe: if Reader 9.0 has no key under the current user, the sub does
        ' nothing.
        Dim rkSubKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Adobe\Acrobat Reader\9.0", False)
        Dim runkey As RegistryKey
        If Not IsNothing(rkSubKey) Then
            ' rkSubKey is reused to test the deeper path, and the value is written only when that
            ' path cannot be opened.
            rkSubKey = Registry.CurrentUser.OpenSubKey("Software\Adobe\Acrobat Reader\9.0\TrustManager\cTrustedFolders\cSilentPrint\tjr1", False)
            If IsNothing(rkSubKey) Then
                ' The key is reopened writable because CreateSubKey needs write access, and that
                ' call creates the whole TrustManager\cTrustedFolders\cSilentPrint chain at once.
                runkey = Registry.CurrentUser.OpenSubKey("Software\Adobe\Acrobat Reader\9.0", True)
                runkey.CreateSubKey("TrustManager\cTrustedFolders\cSilentPrint\")
                runkey = Registry.CurrentUser.OpenSubKey("Software\Adobe\Acrobat Reader\9.0\TrustManager\cTrustedFolders\cSilentPrint\", True)
                If Not IsNothing(runkey) Then
                    runkey.SetValue("tjr1", "C:\Users\Admin\Documents\apdftool")
                End If
                runkey.Close()
            End If
        Else
        End If

    End Sub

    Private Sub openpdf(ByVal sReport As String)
        Dim adobefile As String = "AcroRd32.exe"
        adobefile = "C:\Program Files\Adobe\Reader 9.0\Reader\AcroRd32.exe"
        Dim oPSI As ProcessStartInfo
        Dim oP As Process
        Dim printer_name As Object
        printer_name = "An OneNote 2007 senden"
        printer_name = "Bullzip PDF Printer"

        ' No program is named here; with UseShellExecute True, the shell opens sReport with the
        ' program registered for its extension.
        oPSI = New ProcessStartInfo()
        oPSI.Verb = "open"
        oPSI.WindowStyle = ProcessWindowStyle.Hidden
        oPSI.FileName = sReport
        oPSI.UseShellExecute = True
        oP = New Process
        oP.StartInfo = oPSI
        ' Waits at most 25 seconds, then ends the process. Kill throws if the process has already
        ' exited, hence the empty Catch. Start starts no process when the file goes to a viewer
        ' that already runs, and then there is nothing to wait for.
        If oP.Start() Then oP.WaitForExit(25000)
        Try
            oP.Kill()
        Catch ex As Exception
        End Try
        oP.Close()
    End Sub
    Private Sub openpdfold(ByVal sReport As String)
        Dim adobefile As String = "AcroRd32.exe"

        adobefile = "C:\Program Files\Adobe\Reader 9.0\Reader\AcroRd32.exe"
        Dim oPSI As ProcessStartInfo
        Dim oP As Process
        Dim printer_name As Object
        printer_name = "An OneNote 2007 senden"
        printer_name = "Bullzip PDF Printer"

        ' Runs the Reader executable directly and wraps the report path in double quotes after /t,
        ' so a path with spaces stays one argument.
        oPSI = New ProcessStartInfo(adobefile, "/t """ & sReport & """")
        oPSI.Verb = "open"
        oPSI.WindowStyle = ProcessWindowStyle.Hidden
        oPSI.UseShellExecute = False
        oP = New Process
        oP.StartInfo = oPSI
        oP.Start()
        ' The wait here is 20 seconds, five less than in openpdf.
        oP.WaitForExit(20000)
        Try
            oP.Kill()
        Catch ex As Exception
        End Try
        oP.Close()
    End Sub
End Module
