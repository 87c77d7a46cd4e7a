' Starts the three modem stand-ins (stubs/Modem/run.sh) behind COM4, COM3 and COM2 in the test's
' folder, where the seeded todaysarch points, and gives the data file their PINs as the carrier
' passwords. Mobinil PIN 1234 balance 500, Vodafone 5678 / 1000, Etisalat 4321 / 800.
Public Module Modems
    Private ReadOnly PidFile As String = Path.Combine(Dir, "modems.pid")

    Public Sub StartModems()
        StopModems()
        For Each box As String In {"M", "V", "E"}
            If Directory.Exists(Path.Combine(Dir, "inbox", box)) Then Directory.Delete(Path.Combine(Dir, "inbox", box), True)
        Next
        Dim script As String = Path.GetFullPath(Path.Combine(Dir, "..", "..", "..", "..", "..", "stubs", "Modem", "run.sh"))
        Dim p As Process = Process.Start(New ProcessStartInfo("bash", """" & script & """ """ & Dir & """") With {.UseShellExecute = False})
        p.WaitForExit()
        Check(p.ExitCode = 0, "the modem stand-ins start")
        SetCarrierPasswords()
    End Sub

    Public Sub StopModems()
        If Not File.Exists(PidFile) Then Return
        For Each pid As String In File.ReadAllLines(PidFile)
            Try
                Process.GetProcessById(CInt(pid)).Kill()
            Catch ex As Exception
            End Try
        Next
        File.Delete(PidFile)
    End Sub

    ' An SMS from outside, dropped into a modem's inbox: box M, V or E.
    Public Sub DropSms(ByVal box As String, ByVal sender As String, ByVal body As String)
        Dim name As String = Path.Combine(Dir, "inbox", box, Now.Ticks.ToString)
        File.WriteAllText(name & ".tmp", sender & vbLf & body)
        File.Move(name & ".tmp", name & ".sms")
    End Sub
End Module
