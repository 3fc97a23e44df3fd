Imports System.Reflection
Imports DVB_Firmware_Tools

' Drives mainForm as a user would. A Windows Forms timer answers the modal message boxes
' (noting their text) and file dialogs (typing the path in chooseFile) that the form opens.
Public Class MainFormTests
    Implements IDisposable

    ' An 8x8 grey JPEG (159 bytes) made with ImageMagick.
    Shared ReadOnly Jpeg As Byte() = FromHex("FFD8FFE000104A46494600010100000100010000FFDB004300140E0F120F0D14121012171514181E32211E1C1C1E3D2C2E243249404C4B47404645505A736250556D5645466488656D777B8182814E608D978C7D96737E817CFFC0000B080008000801011100FFC40014000100000000000000000000000000000004FFC40014100100000000000000000000000000000000FFDA0008010100003F0053FFD9")
    ' Where the logo stands in the test firmware: the JPEG, 98 zero bytes, then 01 B3, 259 bytes.
    Const LogoAt As Integer = 1000
    Const SlotSize As Integer = 259

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly form As New mainForm()
    Private ReadOnly answerer As New Timer With {.Interval = 300}
    Private ReadOnly messages As New List(Of String)
    Private chooseFile As String
    Private lastSeen As Form

    Public Sub New()
        Directory.CreateDirectory(dir)
        ' Mono's file dialogs fall back to the Desktop folder and stop when it is missing.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        AddHandler answerer.Tick, AddressOf Answer
        answerer.Start()
        form.Show()
        messages.Clear() ' the update notice that Load shows outside July and August
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        answerer.Stop()
        form.Dispose()
        Directory.Delete(dir, True)
    End Sub

    ' A dialog is answered on the tick after the one that first saw it: a file dialog
    ' that is answered while it is still reading its folder never returns.
    Private Sub Answer(sender As Object, e As EventArgs)
        Dim dialog = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f IsNot form AndAlso f.Visible)
        If dialog IsNot Nothing AndAlso dialog Is lastSeen Then
            Dim nameBox = dialog.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
            If nameBox IsNot Nothing Then
                nameBox.Text = chooseFile
            Else
                messages.Add(CStr(dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)))
            End If
            CType(dialog.AcceptButton, Button).PerformClick()
            dialog = Nothing ' a file dialog shows the same form again next time
        End If
        lastSeen = dialog
    End Sub

    Private Function Find(Of T As Control)(name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Sub Click(tab As String, button As String)
        Find(Of TabControl)("mainTab").SelectedTab = Find(Of TabPage)(tab)
        Find(Of Button)(button).PerformClick()
    End Sub

    Private Sub ClickField(name As String)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Find(Of TextBox)(name), {EventArgs.Empty})
    End Sub

    Private Function Rows() As String()
        Return Find(Of ListView)("hashList").Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & "|" & i.SubItems(1).Text).ToArray()
    End Function

    Private Shared Function FromHex(hex As String) As Byte()
        Return Enumerable.Range(0, hex.Length \ 2).Select(Function(i) Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray()
    End Function

    ' A firmware of counting bytes (never FF, never two zeros in a row) with the logo slot at LogoAt.
    Private Function WriteFirmware(name As String, size As Integer, withLogo As Boolean) As String
        Dim bytes(size - 1) As Byte
        For i = 0 To size - 1
            bytes(i) = CByte(i Mod 251)
        Next
        If withLogo Then
            Array.Clear(bytes, LogoAt, SlotSize)
            Jpeg.CopyTo(bytes, LogoAt)
            bytes(LogoAt + SlotSize - 2) = 1
            bytes(LogoAt + SlotSize - 1) = &HB3
        End If
        Dim file = Path.Combine(dir, name)
        System.IO.File.WriteAllBytes(file, bytes)
        Return file
    End Function

    Private Sub Check(firmware As String)
        Find(Of TextBox)("srcFirwareText").Text = firmware
        Click("TabPage1", "CheckBtn")
    End Sub

    <Fact>
    Public Sub CheckListsHashesWritesTxtAndCutsTheLogo()
        Dim firmware = WriteFirmware("fw.bin", 262144, True)
        Check(firmware)

        Assert.Equal({"Size|262144 ( Chipset: 256KB ) ",
                      "MD5|595bb6ffd682d71f13d0787f20e7b88d",
                      "SHA1|42617cb5ebb5f120e763a554c63c1898f3394a4c",
                      "SHA256|37b2182d95289ae906e12e21c51c59cb51fb18cc6488b3367c363ba92301bff9",
                      "Logo Size|259 bytes"}, Rows())
        Assert.Equal("File Size : 262144" & vbCrLf &
                     "MD5 : 595bb6ffd682d71f13d0787f20e7b88d" & vbCrLf &
                     "SHA1 : 42617cb5ebb5f120e763a554c63c1898f3394a4c" & vbCrLf &
                     "SHA256 : 37b2182d95289ae906e12e21c51c59cb51fb18cc6488b3367c363ba92301bff9" & vbCrLf,
                     System.IO.File.ReadAllText(Path.Combine(dir, "fw.txt")))
        Assert.Equal(System.IO.File.ReadAllBytes(firmware).Skip(LogoAt).Take(SlotSize), System.IO.File.ReadAllBytes(Path.Combine(dir, "fw.jpg")))
        Assert.NotNull(Find(Of PictureBox)("imgPreview").Image)
        Assert.True(Find(Of TextBox)("srcLogoTxt").Enabled)
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub GantiLogoSplicesThePaddedLogoIntoASavedCopy()
        Dim firmware = WriteFirmware("fw.bin", 262144, True)
        ' Footer signatures before and after the logo belong to the rest of the firmware.
        Dim original = System.IO.File.ReadAllBytes(firmware)
        FromHex("000001B3").CopyTo(original, 100)
        FromHex("000001B3").CopyTo(original, 2000)
        System.IO.File.WriteAllBytes(firmware, original)
        Check(firmware)
        ' The new logo differs from the old one in its first quantisation value.
        Dim newLogo = CType(Jpeg.Clone(), Byte())
        newLogo(25) = 1
        Find(Of TextBox)("srcLogoTxt").Text = Path.Combine(dir, "new.jpg")
        System.IO.File.WriteAllBytes(Find(Of TextBox)("srcLogoTxt").Text, newLogo)
        chooseFile = Path.Combine(dir, "saved.bin")
        Click("TabPage2", "ChangeLogoBtn")

        ' The slot keeps its length: the new JPEG, zeros, then 01 B3, as the old one ended.
        Dim expected = System.IO.File.ReadAllBytes(firmware)
        newLogo.CopyTo(expected, LogoAt)
        Assert.Equal(expected, System.IO.File.ReadAllBytes(chooseFile))
        Assert.Equal({"Firmware berhasil disimpan, silahkan dicheck lagi"}, messages)
    End Sub

    <Fact>
    Public Sub UpdateSettingAppliesNewSignaturesToTheNextCheck()
        Dim firmware = WriteFirmware("fw.bin", 262144, True)
        Find(Of TextBox)("offsetSignTxt").Text = "FFD9"
        Click("SettingTab", "UpdateSettingBtn")
        Check(firmware)

        Assert.Equal("Logo Size|159 bytes", Rows().Last())
        Assert.Equal(Jpeg, System.IO.File.ReadAllBytes(Path.Combine(dir, "fw.jpg")))
    End Sub

    <Fact>
    Public Sub ClickingTheFieldsChoosesFilesAndRefusesALogoTooBig()
        chooseFile = WriteFirmware("fw.bin", 262144, True)
        ClickField("srcFirwareText")
        Assert.Equal(chooseFile, Find(Of TextBox)("srcFirwareText").Text)
        Click("TabPage1", "CheckBtn")

        chooseFile = Path.Combine(dir, "fits.jpg")
        System.IO.File.WriteAllBytes(chooseFile, New Byte(SlotSize + 1) {})
        ClickField("srcLogoTxt")
        Assert.Equal(chooseFile, Find(Of TextBox)("srcLogoTxt").Text)
        chooseFile = Path.Combine(dir, "big.jpg")
        System.IO.File.WriteAllBytes(chooseFile, New Byte(SlotSize + 2) {})
        ClickField("srcLogoTxt")
        Assert.Equal("", Find(Of TextBox)("srcLogoTxt").Text)
        Assert.StartsWith("Ukuran gambar 262!", messages.Single())
    End Sub

    <Fact>
    Public Sub CheckWithAnEmptyFieldAsksForAFirmware()
        Check("")
        Assert.Equal({"Silahkan pilih firmware terlebih dahulu!"}, messages)
        Assert.Empty(Directory.GetFileSystemEntries(dir))
    End Sub

    <Fact>
    Public Sub CheckOfAnOddSizeWithNoLogoListsErrorAndZeroBytes()
        Check(WriteFirmware("odd.bin", 1000, False))
        Assert.Equal("Size|1000 ( Chipset: Error ) ", Rows().First())
        Assert.Equal("Logo Size|0 bytes", Rows().Last())
        Assert.False(Find(Of TextBox)("srcLogoTxt").Enabled)
        Assert.Equal({"Gambar tidak ditemukan didalam firmware karena di-encrypt!"}, messages)
    End Sub

    <Fact>
    Public Sub GantiLogoRefusesAnEmptyFieldAndALogoTooBigForTheSlot()
        Check(WriteFirmware("fw.bin", 262144, True))
        Click("TabPage2", "ChangeLogoBtn")
        ' Four bytes short of the slot leave no room for the padding that ends in 00 00 01 B3.
        Find(Of TextBox)("srcLogoTxt").Text = Path.Combine(dir, "big.jpg")
        System.IO.File.WriteAllBytes(Find(Of TextBox)("srcLogoTxt").Text, New Byte(SlotSize - 5) {})
        Click("TabPage2", "ChangeLogoBtn")

        Assert.Equal("Silahkan pilih gambar terlebih dahulu!", messages(0))
        Assert.StartsWith("Gambar tidak boleh lebih besar dari ukuran asli, yaitu: 259 bytes!", messages(1))
        Assert.Equal(2, messages.Count)
        Assert.Equal({"big.jpg", "fw.bin", "fw.jpg", "fw.txt"}, Directory.GetFiles(dir).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
    End Sub
End Class
