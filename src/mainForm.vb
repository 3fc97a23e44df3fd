' Reads a user-chosen firmware binary, shows its size, MD5, SHA1 and SHA256, and writes those
' values to a .txt file beside it. It also converts the whole file to an uppercase hex string and
' cuts out the span from the first header signature to the first footer signature. That span is
' saved as a .jpg, shown in the preview, and its byte length is kept in LogoSize. ChangeLogoBtn
' pads a smaller replacement image back to exactly LogoSize bytes and splices it between the
' untouched firmware head and tail. CheckBtn must run first, because it sets fileFirmware,
' FirmwareSize and LogoSize, which the logo handlers rely on.
Imports System.IO
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports System.Text

Public Class mainForm
    ''' <summary>
    ''' Signatures are matched against hex produced with "X2", so they must be uppercase, and
    ''' String.Split compares them ordinally; UpdateSettingBtn can replace both.
    ''' </summary>
    Dim hexImgHeader As String = "FFD8FFE0"
    Dim hexImgFooter As String = "000001B3"

    Private Sub CheckBtn_Click(sender As Object, e As EventArgs) Handles CheckBtn.Click
        fileFirmware = srcFirwareText.Text
        Dim file_name = fileFirmware
        ' Derives sibling output names, e.g. "fw.BIN" gives "fw.jpg" and "fw.txt", while "fw.img"
        ' gives "fw.img.jpg".
        If file_name.EndsWith(".bin", StringComparison.OrdinalIgnoreCase) Then file_name = file_name.Substring(0, file_name.Length - 4)
        logoFirmware = file_name + ".jpg"
        hashFirmware = file_name + ".txt"
        If fileFirmware <> "" Then
            'reset preview img
            If imgPreview.Image IsNot Nothing Then imgPreview.Image.Dispose()
            imgPreview.Image = Nothing
            'checksum
            Try
                ' hash_generator returns "Error" instead of throwing, so a failed hash shows up as
                ' that text in the list.
                Dim md5val = hash_generator("md5", fileFirmware)
                Dim sha1val = hash_generator("sha1", fileFirmware)
                Dim sha256val = hash_generator("sha256", fileFirmware)
                hashList.Items.Clear()

                Dim f As New System.IO.FileInfo(fileFirmware)
                Dim FileSize As Long = f.Length()
                Dim Jenis As String = " ( Chipset: Error ) "
                ' Only exact byte counts get a capacity label, e.g. 4194304 gives " ( Chipset: 4MB
                ' ) "; any other size keeps the Error label.
                If FileSize.ToString = "8388608" Then
                    Jenis = " ( Chipset: 8MB ) "
                End If

                If FileSize.ToString = "4194304" Then
                    Jenis = " ( Chipset: 4MB ) "
                End If
                If FileSize.ToString = "2097152" Then
                    Jenis = " ( Chipset: 2MB ) "
                End If
                If FileSize.ToString = "1048576" Then
                    Jenis = " ( Chipset: 1MB ) "
                End If
                If FileSize.ToString = "524288" Then
                    Jenis = " ( Chipset: 512KB ) "
                End If
                If FileSize.ToString = "262144" Then
                    Jenis = " ( Chipset: 256KB ) "
                End If
                If FileSize.ToString = "1024" Then
                    Jenis = " ( Chipset: 1024B ) "
                End If
                If FileSize.ToString = "512" Then
                    Jenis = " ( Chipset: 512B ) "
                End If
                If FileSize.ToString = "256" Then
                    Jenis = " ( Chipset: 256B ) "
                End If
                If FileSize.ToString = "128" Then
                    Jenis = " ( Chipset: 128B ) "
                End If

                Dim fsize = FileSize.ToString + Jenis
                Dim itemSize As New ListViewItem(New String() {"Size", fsize}, -1)
                Dim itemMD5 As New ListViewItem(New String() {"MD5", md5val}, -1)
                Dim itemSHA1 As New ListViewItem(New String() {"SHA1", sha1val}, -1)
                Dim itemSHA256 As New ListViewItem(New String() {"SHA256", sha256val}, -1)
                hashList.Items.AddRange(New ListViewItem() {itemSize, itemMD5, itemSHA1, itemSHA256})
                ' Stored for ChangeLogoBtn, which compares it with the length of the rewritten
                ' firmware.
                FirmwareSize = FileSize.ToString
                'Write hashes to textfile
                Dim hashTxt = ""
                hashTxt = hashTxt + "File Size : " + FileSize.ToString + vbCrLf
                hashTxt &= "MD5 : " & md5val & vbCrLf
                hashTxt &= "SHA1 : " & sha1val & vbCrLf
                hashTxt &= "SHA256 : " & sha256val & vbCrLf
                ' False overwrites any earlier hash file instead of appending to it.
                My.Computer.FileSystem.WriteAllText(hashFirmware, hashTxt, False)

            Catch ex As Exception
                MessageBox.Show("Pemeriksaan hash gagal!", "MD5 Hash", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MessageBox.Show(ex.Message, "MD5 Hash", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            'Get Logo Preview
            Try
                Dim hexVal As String
                Dim appPart As String()
                Dim footerPart As String()
                Dim reader As MemoryStream
                Dim imgFile As Byte()

                ' The whole file is held in memory, and the hex string is twice its length, two
                ' characters per byte.
                Dim bytes As Byte() = My.Computer.FileSystem.ReadAllBytes(fileFirmware)
                Dim sb As New StringBuilder()
                For Each b As Byte In bytes
                    sb.Append(b.ToString("X2"))
                Next
                hexVal = sb.ToString()

                Dim sepHead() As String = {hexImgHeader}
                Dim sepFoot() As String = {hexImgFooter}
                ' appPart(1) is the text between the first header and the next header, or the end
                ' of the file; with no header present it does not exist, and the Catch reports a
                ' 0-byte logo.
                appPart = hexVal.Split(sepHead, StringSplitOptions.None)
                Dim getHead = hexImgHeader + appPart(1)

                ' Keeps everything before the first footer, then re-appends the footer so the
                ' extracted bytes end with it.
                footerPart = getHead.Split(sepFoot, StringSplitOptions.None)
                Dim gambarStr = footerPart(0) + hexImgFooter
                imgFile = HexStringToByteArray(gambarStr)

                My.Computer.FileSystem.WriteAllBytes(logoFirmware, imgFile, False) 'Create Logo Image to JPG File
                reader = New MemoryStream(imgFile)
                imgPreview.BackgroundImageLayout = ImageLayout.Stretch
                imgPreview.SizeMode = PictureBoxSizeMode.StretchImage
                imgPreview.Image = Image.FromStream(reader)
                ' Two hex characters per byte, e.g. 2000 characters give 1000 bytes.
                LogoSize = gambarStr.Length / 2
                Dim itemLogoSize As New ListViewItem(New String() {"Logo Size", LogoSize.ToString + " bytes"}, -1)
                hashList.Items.AddRange(New ListViewItem() {itemLogoSize})
                srcLogoTxt.Enabled = True
                ' A span this large is treated as a failed footer match, so replacement stays
                ' disabled.
                If LogoSize > 120000 Then
                    srcLogoTxt.Enabled = False
                    MessageBox.Show("Gagal menemukan ukuran gambar, penggantian logo tidak dapat dilakukan", "Gambar", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Catch ex As Exception
                srcLogoTxt.Enabled = False
                Dim itemLogoSize As New ListViewItem(New String() {"Logo Size", "0 bytes"}, -1)
                hashList.Items.AddRange(New ListViewItem() {itemLogoSize})
                MessageBox.Show("Gambar tidak ditemukan didalam firmware karena di-encrypt!", "Gambar", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            MessageBox.Show("Silahkan pilih firmware terlebih dahulu!", "Ops!!!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Converts pairs of hex digits into bytes, accepting upper- and lowercase A–F.
    ''' </summary>
    Private Shared Function HexStringToByteArray(ByRef strInput As String) As Byte()

        Dim tmpBytePair(1) As Integer 'Variable to store the byte pair
        Dim tmpByteArray() As Byte 'Byte array to return

        Dim lngCounter1 As Integer
        Dim lngCounter2 As Integer

        lngCounter1 = strInput.Length / 2 'Get number of bytes in input string
        ReDim tmpByteArray(lngCounter1 - 1)

        For lngCounter2 = 0 To lngCounter1 - 1
            'Pick byte pair value from string
            For intCounter = 0 To 1
                ' Takes the character codes of the pair's high digit and then its low digit, e.g.
                ' '3' is 51 and 'F' is 70.
                tmpBytePair(intCounter) = Asc(strInput.Chars(lngCounter2 * 2 + intCounter))
                'Convert value to byte-size number
                Select Case tmpBytePair(intCounter)
                    Case 48 To 57
                        tmpBytePair(intCounter) -= 48
                    Case 65 To 70
                        tmpBytePair(intCounter) = tmpBytePair(intCounter) - 65 + 10
                    Case 97 To 102
                        tmpBytePair(intCounter) = tmpBytePair(intCounter) - 97 + 10
                End Select
            Next
            'Now add both bytes together and store the result
            tmpByteArray(lngCounter2) = CByte((tmpBytePair(0) * 16) + tmpBytePair(1))

        Next
        Return tmpByteArray

    End Function
    ''' <summary>
    ''' Picks the algorithm by name, case-insensitively, and returns the digest as lowercase hex; it
    ''' returns "Error" for an unknown name or on any exception.
    ''' </summary>
    Public Function hash_generator(ByVal hash_type As String, ByVal file_name As String)
        Try
            Dim hash_algorithm As Object
            If hash_type.ToLower = "md5" Then
                hash_algorithm = MD5.Create()
            ElseIf hash_type.ToLower = "sha1" Then
                hash_algorithm = SHA1.Create()
            ElseIf hash_type.ToLower = "sha256" Then
                hash_algorithm = SHA256.Create()
            Else
                MsgBox("Backend Error: Unknown Hash Type - " & hash_type, MsgBoxStyle.Critical)
                Return "Error"
            End If

            ' Using disposes both the algorithm and the stream; ComputeHash is called late-bound
            ' because hash_algorithm is typed Object.
            Using hash_owner As IDisposable = hash_algorithm, hash_file_stream As FileStream = File.OpenRead(file_name)
                hash_file_stream.Position = 0
                Dim hash_file_hash As Byte() = hash_algorithm.ComputeHash(hash_file_stream)
                Dim value = PrintByteArray(hash_file_hash)
                hash_file_stream.Close()
                Return value
            End Using
        Catch eh As Exception
            Return "Error"
        End Try
    End Function
    ''' <summary>
    ''' Concatenates two uppercase hex digits per byte, then lowercases the result, e.g. {171, 1}
    ''' gives "ab01".
    ''' </summary>
    Public Function PrintByteArray(ByVal array() As Byte)
        Dim hex_value As String = ""
        Dim i As Integer
        For i = 0 To array.Length - 1
            hex_value &= array(i).ToString("X2")
        Next
        Return hex_value.ToLower
    End Function


    Private Sub srcFirwareText_Click(sender As Object, e As EventArgs) Handles srcFirwareText.Click
        Dim result As DialogResult = OpenFileFirmware.ShowDialog() ' Show the dialog.
        ' Only the path is copied to the text box; nothing is read until CheckBtn runs.
        If result = DialogResult.OK Then
            Try
                Dim selectedFile As String = OpenFileFirmware.FileName
                srcFirwareText.Text = selectedFile
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub mainForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Ends the whole application, including any other open forms, when this form closes.
        Application.Exit()
    End Sub
    ''' <summary>
    ''' These defaults are replaced from the text box on each CheckBtn click.
    ''' </summary>
    Dim fileFirmware As String = "D:\\RX\\k5s\\ori\\FTG-K5-MSB2-T22_MenuMOD_MT7601-basic on-20180625.bin"
    Dim logoFirmware As String = "D:\\RX\\k5s\\ori\\FTG-K5-MSB2-T22_MenuMOD_MT7601-basic on-20180625.jpg"
    Dim hashFirmware As String = "D:\\RX\\k5s\\ori\\FTG-K5-MSB2-T22_MenuMOD_MT7601-basic on-20180625.txt"
    ''' <summary>
    ''' Byte length of the last checked firmware; 0 until a check succeeds.
    ''' </summary>
    Dim FirmwareSize As Integer = 0

    Private Sub mainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "DVB Firmware Tools (by Firmware Author - http://profile.example/fwdev)"
        srcFirwareText.AutoSize = False
        srcFirwareText.Height = 25
        srcLogoTxt.AutoSize = False
        srcLogoTxt.Height = 25

        Dim NmUp As Boolean = True

        ' The update notice is suppressed only when the current month is 7 or 8.
        If Now.Month = "7" Then
            NmUp = False
        End If
        If Now.Month = "8" Then
            NmUp = False
        End If

        If NmUp Then
            MessageBox.Show("Silahkan download versi terbaru di: http://downloads.example/files/ atau facebook @fwdevpage", "New Update Available!")
        End If


    End Sub
    ''' <summary>
    ''' Byte length of the logo span, including header and footer; 0 means none was found or the
    ''' firmware has not been checked, and srcLogoTxt_Click then does nothing.
    ''' </summary>
    Dim LogoSize As Integer = 0

    Private Sub srcLogoTxt_Click(sender As Object, e As EventArgs) Handles srcLogoTxt.Click
        If LogoSize <> 0 Then
            Dim result As DialogResult = srcLogoDialog.ShowDialog() ' Show the dialog.
            If result = DialogResult.OK Then
                Try
                    Dim selectedLogo As String = srcLogoDialog.FileName
                    srcLogoTxt.Text = selectedLogo

                    ' check file size
                    Dim f As New System.IO.FileInfo(selectedLogo)
                    Dim FileSize As Integer = f.Length
                    ' Rejects an image more than 2 bytes larger than the logo, e.g. with LogoSize
                    ' 1000 a 1003-byte file is refused and a 1002-byte file is accepted here.
                    If LogoSize < FileSize - 2 Then
                        srcLogoTxt.Text = ""
                        MessageBox.Show("Ukuran gambar " + CStr(FileSize) + "! Gambar tidak boleh lebih besar dari ukuran asli, yaitu: " + CStr(LogoSize) + " bytes! perkecil gambar menggunakan program seperti: RIOT, IrfanView atau GIMP", "Ukuran File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub

                    End If

                Catch ex As Exception
                End Try
            End If
        End If
    End Sub
    Private Sub ChangeLogoBtn_Click(sender As Object, e As EventArgs) Handles ChangeLogoBtn.Click
        Dim newLogo As String = srcLogoTxt.Text
        If newLogo <> "" Then
            Dim s As Integer
            Dim f As New System.IO.FileInfo(newLogo)
            Dim FileSize As Integer = f.Length
            ' Number of zero bytes to pad with, e.g. LogoSize 1000 and a 900-byte image give s =
            ' 98.
            s = LogoSize - FileSize - 2
            logTxt.Text += "Memeriksa ukuran gambar" & vbCrLf
            ' Requires s above 2, so the image must be at least 5 bytes smaller than LogoSize;
            ' otherwise the size error is shown.
            If s > 2 Then
                Dim logoBytes As Byte() = My.Computer.FileSystem.ReadAllBytes(newLogo)
                Dim logoHexBuilder As New StringBuilder()
                For Each b As Byte In logoBytes
                    logoHexBuilder.Append(b.ToString("X2"))
                Next
                Dim hexData As String = logoHexBuilder.ToString()
                Dim logoPadding As String = ""
                ' s zero bytes plus 01 B3 add s+2 bytes, e.g. 900+98+2 = 1000, so the padded logo
                ' fills exactly LogoSize bytes. Its last four bytes 00 00 01 B3 recreate the
                ' default footer.
                For i As Integer = 1 To s
                    logoPadding += "00"
                Next
                logoPadding += "01B3"
                Dim paddedLogo As String = hexData + logoPadding
                'Create RAW 01 + part1
                Dim tmpByteArray() As Byte
                tmpByteArray = HexStringToByteArray(paddedLogo)
                ' Writes the padded image alone to the temp folder as raw.part1.
                My.Computer.FileSystem.WriteAllBytes(Path.Combine(Path.GetTempPath(), "raw.part1"), tmpByteArray, False)

                ' GO to Logo Replacement 
                logTxt.Text += "Mempersiapkan gambar pengganti" & vbCrLf
                Try
                    Dim FWhex As String
                    Dim getFirm As String()
                    Dim firmwareTail As String
                    Dim getImg As String()

                    ' The original firmware is re-read from disk, so it must still exist at the
                    ' path used by CheckBtn.
                    Dim bytes As Byte() = My.Computer.FileSystem.ReadAllBytes(fileFirmware)
                    Dim sb As New StringBuilder()
                    For Each b As Byte In bytes
                        sb.Append(b.ToString("X2"))
                    Next
                    FWhex = sb.ToString()
                    Dim sep As String() = {hexImgHeader}
                    Dim sep2 As String() = {hexImgFooter}
                    getFirm = FWhex.Split(sep, StringSplitOptions.None)
                    ' Everything before the first header signature is kept unchanged as the head.
                    Dim firmwareHead = getFirm(0)

                    ' Only the first footer after the header ends the logo; the rest is kept whole.
                    getImg = FWhex.Substring(firmwareHead.Length).Split(sep2, 2, StringSplitOptions.None)

                    ' Everything after the first footer is kept unchanged as the tail; without a
                    ' footer this index throws and the exception message is shown.
                    firmwareTail = getImg(1)
                    SaveFileFirmwareDialog.InitialDirectory = "D:\"
                    SaveFileFirmwareDialog.RestoreDirectory = True
                    SaveFileFirmwareDialog.Title = "Tentukan lokasi untuk menyimpan firmware"
                    SaveFileFirmwareDialog.DefaultExt = "bin"
                    SaveFileFirmwareDialog.Filter = "Firmware files (*.bin)|*.bin|All files (*.*)|*.*"
                    SaveFileFirmwareDialog.FilterIndex = 2

                    If SaveFileFirmwareDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        ' head + padded logo + tail has the same length as the original when the
                        ' padding matched LogoSize.
                        Dim newFirmware = firmwareHead + paddedLogo + firmwareTail

                        'Write Firmware To HD
                        My.Computer.FileSystem.WriteAllBytes(SaveFileFirmwareDialog.FileName, HexStringToByteArray(newFirmware), False)
                        Dim ff As New FileInfo(SaveFileFirmwareDialog.FileName)
                        Dim CekUkuranFW As Integer = ff.Length
                        ' Equal lengths mean the splice kept every offset after the logo where it
                        ' was; any difference is reported as a failed build.
                        If FirmwareSize = CekUkuranFW Then
                            MessageBox.Show("Firmware berhasil disimpan, silahkan dicheck lagi", "Ganti Logo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("Firmware gagal dibuat, jangan digunakan!", "Ganti Logo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If


                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            Else
                MessageBox.Show("Gambar tidak boleh lebih besar dari ukuran asli, yaitu: " + CStr(LogoSize) + " bytes! perkecil gambar menggunakan program seperti: RIOT, IrfanView atau GIMP", "Ukuran File", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If

        Else
            MessageBox.Show("Silahkan pilih gambar terlebih dahulu!", "Ops!!!", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If
    End Sub
    Private Sub UpdateSettingBtn_Click(sender As Object, e As EventArgs) Handles UpdateSettingBtn.Click
        ' The new signatures apply to the next CheckBtn and ChangeLogoBtn clicks; they are used
        ' exactly as typed, so lowercase hex will not match.
        hexImgHeader = headerSignTxt.Text
        hexImgFooter = offsetSignTxt.Text
    End Sub

    Private Sub SaveFileFirmwareDialog_FileOk(sender As Object, e As CancelEventArgs) Handles SaveFileFirmwareDialog.FileOk

    End Sub

    Private Sub TabPage2_Click(sender As Object, e As EventArgs) Handles TabPage2.Click

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs)

    End Sub
End Class
