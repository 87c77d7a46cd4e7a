' On load, the form opens the data file and reads a run counter from row eid 7 of the epasst
' table, stored encoded. It also keeps an encoded copy of that counter in a current-user registry
' value. Each run decodes the table count and adds one. From the third run on, it reconciles that
' count with the registry copy by taking the larger value. When a limit is reached or the row is
' missing, it shows an expiry message and opens the setup dialog. Otherwise it writes the new
' count back to the table. Reset must run before getUsbCodes, which uses objData.
Imports Microsoft.Win32

Public Class frmDemo
    Dim objData As CData
    Private objDataTabletemp As DataTable
    ''' <summary>
    ''' Count accepted on the last load, shown only through the text-box check below.
    ''' </summary>
    Private CurrCounts As Integer
    Private Sub Reset()
        On Error Resume Next
        objData = New CData(Application.StartupPath & "\data\mainshahn.tornetra")
    End Sub
    Private Sub getUsbCodes()
        On Error Resume Next
        objDataTabletemp = objData.QueryDatabase("SELECT * FROM  epasst where eid = 7 ")
        Dim Active As String
        Dim Expired As Boolean = False
        If objDataTabletemp.Rows.Count > 0 Then
            Active = decodeUsb(objDataTabletemp.Rows(0)("epass"))
            ' Val gives 0 for empty or non-numeric text, so an unreadable count is treated like
            ' one of 60 or more.
            If Val(Active) >= 60 Or Val(Active) = 0 Then
                Expired = True
            Else
                Active = CStr(Val(Active) + 1)
                ' The first two runs only create the registry value; later runs read it back and
                ' compare.
                If Val(Active) <= 2 Then
                    CreatRegItem(Active)
                Else
                    Dim BokReg As String = GetvaluefromReg()
                    BokReg = decodeUsb(BokReg)
                    ' Example: the table holds 5, so Active is 6; the registry decodes to 8, so
                    ' Active becomes 8 and the registry gets 9.
                    If Val(BokReg) < Val(Active) Then
                        BokReg = Active
                    End If
                    If Val(BokReg) > Val(Active) Then
                        Active = BokReg
                    End If

                    ' The registry copy expires at 30, while the table alone allows up to 60.
                    If Val(BokReg) >= 30 Then
                        Active = BokReg
                        Expired = True
                    Else
                        SetvalueTOReg(encodeUsb("  " & CStr(Val(BokReg) + 1) & "  "))
                    End If
                End If

                If Not Expired Then
                    CurrCounts = CInt(Val(Active))

                    Active = encodeUsb("  " & Active & "  ")
                    objData.DatabaseCommand("update  epasst set epass = '" & Active & "' where  eid = 7 ")
                End If
            End If
        Else
            ' A missing row counts as expired, and 60 is written to the registry.
            Active = "60"
            Expired = True
        End If

        If Expired Then
            Label1.Text = "تم انتهاء فترة تشغيل البرنامج"
            SetvalueTOReg(encodeUsb("  " & Active & "  "))
            ' The End that follows terminates the application after the dialog closes, whatever it
            ' returns.
            frmSetup.ShowDialog()
            End
        End If
    End Sub
    Private Sub CreatRegItem(ByVal EE As String)
        Dim HKUR As RegistryKey

        ' CreateSubKey opens existing keys too, so repeated calls just overwrite the value.
        HKUR = Registry.CurrentUser.CreateSubKey("Networks")
        Dim lopin As RegistryKey
        lopin = HKUR.CreateSubKey("ipx")
        lopin.SetValue("ipxc", EE)
        lopin.Close()
    End Sub

    Private Function GetvaluefromReg() As String
        Dim HkEy As RegistryKey
        Dim hkKeyClass As RegistryKey
        HkEy = Registry.CurrentUser.OpenSubKey("Networks")
        hkKeyClass = HkEy.OpenSubKey("ipx", True)
        ' GetValue returns Nothing when the value is absent.
        Return hkKeyClass.GetValue("ipxc")
    End Function

    Private Sub SetvalueTOReg(ByVal EEx As String)
        Dim HkEy As RegistryKey
        Dim hkKeyClass As RegistryKey
        HkEy = Registry.CurrentUser.OpenSubKey("Networks")

        hkKeyClass = HkEy.OpenSubKey("ipx", True)
        hkKeyClass.SetValue("ipxc", EEx)
    End Sub
    Private Function encodeUsb(ByVal ee As String) As String
        On Error Resume Next
        Dim eep As String = publicdic.Encode7Bit(ee)
        Return eep
    End Function

    Private Function decodeUsb(ByVal ee As String) As String
        On Error Resume Next
        ' Empty input returns "0", which the caller treats as expired.
        If ee.Length = 0 Then Return 0
        Dim eep As String = publicdic.Decode7Bit(ee)
        Return eep
    End Function

    Private Sub frmDemo_Load(sender As Object, e As EventArgs) Handles Me.Load
        Reset()
        getUsbCodes()
    End Sub

    Private Sub txtTest_TextChanged(sender As Object, e As EventArgs) Handles txtTest.TextChanged
        ' Typing this exact text shows the accepted run count.
        If txtTest.Text = "<debug-code>" Then
            MsgBox(CurrCounts.ToString)
        End If
    End Sub
End Class
