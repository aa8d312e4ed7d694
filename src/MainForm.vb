Imports System
Imports Microsoft.Win32
Imports System.IO

Public Class MainForm
    ''' <summary>
    ''' Replaced whole by ReadAllBytes on load. Its length afterwards is the file's length.
    ''' </summary>
    Public LoadBuffer(32770) As Byte
    ''' <summary>
    ''' Always 32768 bytes: the first half at 0 to 16383 and the second at 16384 to 32767.
    ''' </summary>
    Public EeBuffer(32767) As Byte
    Public checksum1, checksum2, GoodChecksum1, GoodChecksum2 As Integer
    Private strFileName As String

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Shows the form first so that the popups and the licence dialog have a visible owner.
        Me.Show()
        CheckRegistry()
    End Sub

    Private Sub CheckRegistry()
        Dim CurVersion, CurPPCount, OldPPCount As Decimal
        Dim EulaAgreed As Boolean

        ' Writing under HKEY_LOCAL_MACHINE needs administrator rights. If any registry step
        ' throws, the licence dialog is shown every start and nothing is recorded.
        Try
            'read version and usage counter from Windows Registry
            Dim swEUW As RegistryKey
            swEUW = Registry.LocalMachine.OpenSubKey("SOFTWARE", True) 'true so we can have write access
            swEUW.CreateSubKey("Contoso\14CUXtoolkit")
            swEUW.Close()

            swEUW = Registry.LocalMachine.OpenSubKey("SOFTWARE\Contoso\14CUXtoolkit", True)
            swEUW.SetValue("AppName", "14CUXtoolkit")
            swEUW.SetValue("Copyright", "Contoso 2013")

            'Get current program arrangement
            CurVersion = swEUW.GetValue("Version", 0.0)
            ' A missing value converts to 0 here, and the value is then created.
            CurPPCount = swEUW.GetValue("PPCount")

            If CurPPCount = 0 Then
                swEUW.SetValue("PPCount", 0)
            End If

            'Display Popup at the 10th execution
            If CurPPCount > 10 Then
                ShowPaypal()
                swEUW.SetValue("PPCount", 0)
                CurPPCount = 0
            End If

            swEUW.SetValue("PPCount", CurPPCount + 1)

            If swEUW.GetValue("PPCount") = OldPPCount Then
                MessageBox.Show("Hello, if you find this program " + vbCrLf + "useful and you are feeling generous" + vbCrLf + "please consider dontating a little to my " + vbCrLf + "paypal fund :) tech@contoso.example" + vbCrLf + "Thank you!", "Please Dontate :)")
            End If

            ' If the user does not agree, the result is stored as False and the form closes, so
            ' the dialog appears again on the next start.
            EulaAgreed = swEUW.GetValue("Eula", False)

            If EulaAgreed = False Then
                'Display dialog
                Dim EulaDialog As New frmEula
                EulaDialog.ShowDialog(Me)

                If EulaDialog.rdbEulaAgree.Checked = False Then
                    swEUW.SetValue("Eula", False)
                    Me.Close()

                Else
                    swEUW.SetValue("Eula", True)
                End If
            End If

            swEUW.Close()

            Me.Enabled = True


        Catch ex As Exception
            Dim EulaDialog As New frmEula
            EulaDialog.ShowDialog(Me)

            If EulaDialog.rdbEulaAgree.Checked = False Then
                Me.Close()
            Else
                Me.Enabled = True
            End If
        End Try

    End Sub

    Private Sub BtnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLoad.Click
        Dim File As String
        Dim iBuf As Integer
        
        'Clear rom2 stuff
        CbDoubleRom.Checked = False
        CbDoubleRom.Enabled = False
        Label2.ForeColor = Color.DarkGray

        'Load 14CUX file into buffer : LoadBuffer()
        With OpenFileDialog1
            .Filter = "14CUX Eprom File (*.bin)|*.bin|All Files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open 14CUX Eprom File"
        End With

        'If dialog OK load the file
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'Try to load file - catching errors
            Try
                File = System.IO.Path.GetFileName(OpenFileDialog1.FileName) 'Split filepath from filename
                strFileName = OpenFileDialog1.FileName
                LoadBuffer = My.Computer.FileSystem.ReadAllBytes(strFileName)
                'Check if File too small and if so set buffer to 32k of 255's
                If LoadBuffer.Length < 16384 Then
                    MessageBox.Show("File Too Small :( !", "File Too Small Error!")

                    ReDim LoadBuffer(32767)
                    For iBuf = 0 To LoadBuffer.Length - 1

                        LoadBuffer(iBuf) = &HFF

                    Next iBuf

                    'Check if File too big and if so set buffer to 32k of 255's
                ElseIf LoadBuffer.Length > 32768 Then
                    MessageBox.Show("File Too Big :( !", "File Too Big Error!")

                    ReDim LoadBuffer(32767)
                    For iBuf = 0 To LoadBuffer.Length - 1

                        LoadBuffer(iBuf) = &HFF

                    Next iBuf
                Else
                    If (LoadBuffer.Length > 16384) And (LoadBuffer.Length < 32768) Then
                        MessageBox.Show("File Wrong Size :( !", "File Wrong Size Error!")

                        ReDim LoadBuffer(32767)
                        For iBuf = 0 To LoadBuffer.Length - 1

                            LoadBuffer(iBuf) = &HFF

                        Next iBuf
                    End If
                End If
            Catch Ex As OutOfMemoryException
                ' Message if file is too large for buffer to handle.
                MessageBox.Show("File too big!", "File Open Error!")
                Exit Sub

            Catch Ex As Exception
                ' Handle the error.
                MessageBox.Show(Ex.ToString, "File Open Error!")
                Exit Sub
            End Try
            'Allow a saveout
            BtnSave.Enabled = True
            BtnSave.BackColor = Color.Yellow
            'add status
            TbStatus.Text = File
            'Match files with actions needed
            If LoadBuffer.Length = 16384 Then ' Single rom file
                BtnFix1.Enabled = True ' Allow the fix
                BtnFix2.Enabled = False ' NOTE Button properties overridden in proc checksum!
                BtnFix2.BackColor = Color.Silver ' Set to not present mode
                BtnFix2.Text = "Rom2 Not Loaded" ' Set to not present mode
                CbDoubleRom.Enabled = True ' Allow a double rom option
                Label2.ForeColor = Color.Black ' Highlight label
                LblID2.Text = "ID-xxxx"
                LblID2.ForeColor = Color.Silver

                'Copy into Eeprom buffer
                For iBuf = 0 To 16383 Step 1
                    EeBuffer(iBuf) = LoadBuffer(iBuf)
                Next iBuf
                For iBuf = 0 To 16383 Step 1
                    ' Fills the missing second half with &HFF as a blank segment, so EeBuffer
                    ' always holds 32768 bytes.
                    EeBuffer(iBuf + 16384) = &HFF ' Add blank segment
                Next iBuf

                ' The ID is the two bytes at 16361 and 16362 of the half, in hex. Hex drops
                ' leading zeros, so the second byte is padded to two digits; &H1 and &H34 give
                ' "134", which is padded to "0134".
                LblID1.Text = "ID-" + Trim4Chars("0000" + Hex(EeBuffer(16361)) + Hex(EeBuffer(16362)).PadLeft(2, "0"c))
                LblID1.ForeColor = Color.Black

            Else 'Dual Rom File 
                ' Copies only the first 32768 bytes. LoadBuffer is at least this long here,
                ' because single-half files take the branch above.
                For iBuf = 0 To 32767 Step 1 'Create big buffer with both loaded in
                    EeBuffer(iBuf) = LoadBuffer(iBuf)
                Next iBuf

                BtnFix1.Enabled = True 'enable
                BtnFix2.Enabled = True 'enable
                CbDoubleRom.Enabled = False
                Label2.ForeColor = Color.DarkGray

                LblID1.Text = "ID-" + Trim4Chars("0000" + Hex(EeBuffer(16361)) + Hex(EeBuffer(16362)).PadLeft(2, "0"c))
                LblID1.ForeColor = Color.Black
                LblID2.Text = "ID-" + Trim4Chars("0000" + Hex(EeBuffer(32745)) + Hex(EeBuffer(32746)).PadLeft(2, "0"c))
                LblID2.ForeColor = Color.Black
            End If
            CheckChecksum()
        End If
    End Sub

    Private Sub CheckChecksum()
        Dim i As Integer

        'Get Checksum1,2 (eeBuffer now handles either case of single file or opposite single rom file added)
        checksum1 = 0 : checksum2 = 0 : GoodChecksum1 = 0 : GoodChecksum2 = 0 'Clear all relevant checksums

        ' A half is valid when its bytes add up to 1 modulo 256. Each sum stays within 0 to 510,
        ' so one subtraction of 256 keeps the running total within 0 to 255.
        For i = 0 To 16383 Step 1
            checksum1 += EeBuffer(i)

            If checksum1 > 255 Then
                checksum1 -= 256
            End If

        Next i

        ' The second half is summed only while BtnFix2 is enabled. Callers must set
        ' BtnFix2.Enabled before calling this.
        If BtnFix2.Enabled = True Then
            For i = 16384 To 32767 Step 1
                checksum2 += EeBuffer(i)

                If checksum2 > 255 Then
                    checksum2 -= 256
                End If

            Next i
        End If

        'Check proper
        'handle button mods for checksum request and present, or error not present
        If checksum1 <> 1 Then
            BtnFix1.BackColor = Color.Red
            BtnFix1.Text = "Fix Bad Checksum"
            BtnFix1.Enabled = True
        Else
            BtnFix1.BackColor = Color.Lime
            BtnFix1.Text = "Rom1 Checksum Good"
            BtnFix1.Enabled = False
        End If

        If BtnFix2.Enabled = True Then
            If checksum2 <> 1 Then
                BtnFix2.BackColor = Color.Red
                BtnFix2.Text = "Fix Bad Checksum"

            Else
                BtnFix2.BackColor = Color.Lime
                BtnFix2.Text = "Rom2 Checksum Good"
                BtnFix2.Enabled = False
            End If
        End If
    End Sub

    Private Sub BtnFix1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFix1.Click
        ' Replaces the byte at 16363 so the half sums to 1. For example, with a sum of 64 and an
        ' old byte of 16: 257 - 64 + 16 = 209, and the new sum is 64 - 16 + 209 = 257, which is 1
        ' modulo 256.
        GoodChecksum1 = 257 - checksum1 + EeBuffer(16363)

        ' The value before this loop ranges from 2 to 512, so it may need two subtractions.
        While GoodChecksum1 > 255
            GoodChecksum1 = GoodChecksum1 - 256
        End While

        EeBuffer(16363) = GoodChecksum1
        CheckChecksum()
        BtnSave.Enabled = True
        BtnSave.BackColor = Color.Yellow
    End Sub

    Private Sub BtnFix2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFix2.Click
        ' Same repair as for the first half, at offset 32747 (16363 + 16384).
        GoodChecksum2 = 257 - checksum2 + EeBuffer(32747)

        While GoodChecksum2 > 255
            GoodChecksum2 = GoodChecksum2 - 256
        End While

        EeBuffer(32747) = GoodChecksum2
        CheckChecksum()
        BtnSave.Enabled = True
        BtnSave.BackColor = Color.Yellow
    End Sub

    Private Sub CbDoubleRom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbDoubleRom.CheckedChanged
        Dim i As Integer

        ' The second half's ID and checksum come from the copied bytes, so the copy must finish
        ' before the label and CheckChecksum read them.
        If CbDoubleRom.Checked = True Then
            For i = 0 To 16383 Step 1
                'Copy rom1 to rom2
                EeBuffer(i + 16384) = EeBuffer(i)
            Next i

            BtnFix2.Enabled = True
            LblID2.Text = "ID-" + Trim4Chars("0000" + Hex(EeBuffer(32745)) + Hex(EeBuffer(32746)).PadLeft(2, "0"c))
            LblID2.ForeColor = Color.Black

        Else
            For i = 0 To 16383 Step 1
                'Make Rom 2 Unused
                EeBuffer(i + 16384) = &HFF
            Next i

            ' Disabled before CheckChecksum so that the blank second half is not summed.
            BtnFix2.Enabled = False
            BtnFix2.BackColor = Color.Silver
            BtnFix2.Text = "Rom2 Not Loaded"
            LblID2.Text = "ID-xxxx"
            LblID2.ForeColor = Color.Silver
        End If

        CheckChecksum()
    End Sub

    ''' <summary>
    ''' Needs a string of at least four characters. Every caller prefixes "0000", so this holds.
    ''' </summary>
    Function Trim4Chars(str As String) As String
        Return str.Substring(str.Length - 4, 4)
    End Function

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Dim i As Integer
        Dim eeTempBuffer1(16383) As Byte 'buffer
        Dim eeTempBuffer2(32767) As Byte 'buffer

        'Remove not present panels from buffer
        If BtnFix2.Text = "Rom2 Not Loaded" Then
            For i = 0 To 16383 Step 1
                eeTempBuffer1(i) = EeBuffer(i)
            Next i
        Else
            For i = 0 To 32767 Step 1
                eeTempBuffer2(i) = EeBuffer(i)
            Next i
        End If

        'Save 14ux file

        With SaveFileDialog1
            .Filter = "14CUX Eprom File (*.bin)|*.bin|All Files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Save  14CUX Eprom File"
        End With

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                If BtnFix2.Text = "Rom2 Not Loaded" Then

                    strFileName = SaveFileDialog1.FileName
                    ' New file method
                    My.Computer.FileSystem.WriteAllBytes(strFileName, eeTempBuffer1, False)
                Else

                    strFileName = SaveFileDialog1.FileName
                    ' New file method
                    My.Computer.FileSystem.WriteAllBytes(strFileName, eeTempBuffer2, False)

                End If


            Catch ex As Exception
                ' Handle the error.
                MessageBox.Show(ex.ToString, "File Save Error!")

            End Try

        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ShowPaypal()
    End Sub

    Private Sub ShowPaypal()
        MessageBox.Show("Hello, if you find this program " + vbCrLf + "useful and you are feeling generous" + vbCrLf + "please consider dontating a little to my " + vbCrLf + "paypal fund :) tech@contoso.example" + vbCrLf + "Thank you!", "Please Dontate :)")
    End Sub
End Class
