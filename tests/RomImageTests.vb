''' <summary>
''' These tests drive the form's ROM-building controls and check the files they leave in the run
''' folder. Button8 writes cpm22-zz.asm, made of twelve COND flag lines taken from the check boxes
''' followed by the raw source. The radio buttons choose a monitor source, which Button10 copies to
''' dbgmon.asm. Button29, Button5 and Button35 add to, remove from and build the file list into
''' BDRIVE.BIN, a disk image of 32-byte directory entries followed by 1k data blocks. Button7 and
''' Button6 save and reload ROMSettings.txt, and Button18 places the ROM image in a 1 MB blank.
''' </summary>
Public Class RomImageTests

    <Fact>
    Public Sub CpmSourceIsWrittenWithTheTwelveFlags()
        ' The single raw line must come out last, after all the flag lines.
        WriteFile("cpm22-raw.asm", vbTab & ".ORG 0E400H" & vbCrLf)
        Using Form = NewForm()
            Form.CheckBox2.Checked = False
            Form.CheckBox1.Checked = True
            Form.CheckBox12.Checked = True
            Click(Form.Button8)
        End Using
        Dim Lines() As String = IO.File.ReadAllLines(InFolder("cpm22-zz.asm"))
        Assert.Contains("CONDSWAPAB:" & vbTab & ".EQU" & vbTab & "FALSE   ; true for original, false for new code=A=ram", Lines)
        Assert.Contains("CONDIDESOFT:" & vbTab & ".EQU" & vbTab & "TRUE" & vbTab & "; if no ide drive, has a significant delay on soft boot (true) or quick (false)", Lines)
        ' Exactly twelve lines start with COND; two of them are checked verbatim because their
        ' spacing differs, one using tabs and one using spaces.
        Assert.Equal(12, Lines.Count(Function(L) L.StartsWith("COND")))
        Assert.Contains("CONDINVALIDDRV    .EQU    FALSE   ; true for original, false to go to A if an invalid drive selected", Lines)
        Assert.Equal(vbTab & ".ORG 0E400H", Lines.Last())
    End Sub

    <Fact>
    Public Sub ChosenMonitorIsCopiedToDbgmon()
        WriteFile("dbgmon_autocpm_1200.asm", "; monitor at 1200 baud")
        Using Form = NewForm()
            Form.RadioButton3.Checked = True
            ' Choosing the radio button sets TextBox5 to the file Button10 then copies.
            Assert.Equal("dbgmon_autocpm_1200.asm", Form.TextBox5.Text)
            Click(Form.Button10)
        End Using
        Assert.Equal("; monitor at 1200 baud", ReadFile("dbgmon.asm"))
    End Sub

    <Fact>
    Public Sub FileListBuildsBdriveImage()
        ' Sizes are chosen for their sector counts: 300 bytes need 3 sectors of 128, and 1100
        ' bytes need 9 sectors and two 1k blocks.
        IO.File.WriteAllBytes(InFolder("PIP.COM"), Enumerable.Repeat(CByte(&H11), 300).ToArray())
        IO.File.WriteAllBytes(InFolder("STAT.COM"), Enumerable.Repeat(CByte(&H22), 1100).ToArray())
        IO.File.WriteAllBytes(InFolder("GONE.COM"), New Byte() {1})
        IO.File.WriteAllBytes(InFolder("HELLO.C"), Enumerable.Repeat(CByte(&H33), 10).ToArray())
        ' New Byte(16384) holds 16385 bytes, one over 16k; two HALF.COM files of 16000 bytes need
        ' about 32 blocks, more than the 22k image.
        IO.File.WriteAllBytes(InFolder("BIG.COM"), New Byte(16384) {})
        IO.File.WriteAllBytes(InFolder("HALF.COM"), New Byte(15999) {})
        Using Form = NewForm()
            Form.ListBox2.Items.Clear()
            For Each Name As String In {"PIP.COM", "GONE.COM", "STAT.COM", "HELLO.C"}
                Answer(InFolder(Name))
                Click(Form.Button29)
            Next
            Assert.Equal({"PIP.COM", "GONE.COM", "STAT.COM", "HELLO.C"}, Form.ListBox2.Items.Cast(Of String))
            Form.ListBox2.SelectedIndex = 1
            ' Removing the selected index 1 drops GONE.COM and keeps the order of the rest.
            Click(Form.Button5)
            Assert.Equal({"PIP.COM", "STAT.COM", "HELLO.C"}, Form.ListBox2.Items.Cast(Of String))
            ' A file over 16k, or past the free space, is refused.
            Shown.Clear()
            ' Each set is added, built and then removed, so the list is back to three files before
            ' the final build.
            For Each Extra As String() In {({"BIG.COM"}), ({"HALF.COM", "HALF.COM"})}
                Form.ListBox2.Items.AddRange(Extra)
                Click(Form.Button35)
                For Each Name As String In Extra
                    Form.ListBox2.Items.Remove(Name)
                Next
            Next
            ' The second set adds HALF.COM twice but gives a single message.
            Assert.Equal({"BIG.COM does not fit on the disk", "HALF.COM does not fit on the disk"}, Shown)
            Click(Form.Button35)
            ' 1100 bytes use two 1k blocks, so STAT.COM is listed as 2k.
            Assert.Contains("STAT.COM  2k", Form.RichTextBox5.Text)
        End Using
        Dim Image() As Byte = IO.File.ReadAllBytes(InFolder("BDRIVE.BIN"))
        ' 22528 bytes is 22 blocks of 1024.
        Assert.Equal(22528, Image.Length)
        ' First entry: user 0, "PIP     COM", 3 sectors, block 1.
        Assert.Equal(0, Image(0))
        Assert.Equal("PIP     COM", Text.Encoding.ASCII.GetString(Image, 1, 11))
        ' 3 is 300 / 128 rounded up.
        Assert.Equal(3, Image(15))
        Assert.Equal({1, 0}, {Image(16), Image(17)})
        ' Second entry: 9 sectors in blocks 2 and 3.
        Assert.Equal("STAT    COM", Text.Encoding.ASCII.GetString(Image, 33, 11))
        ' Directory entries are 32 bytes, so byte 47 is the second entry's sector count: 1100 /
        ' 128 rounded up is 9.
        Assert.Equal(9, Image(32 + 15))
        Assert.Equal({2, 3, 0}, {Image(48), Image(49), Image(50)})
        ' A short extension is padded with spaces.
        Assert.Equal("HELLO   C  ", Text.Encoding.ASCII.GetString(Image, 65, 11))
        ' Unused entries stay E5; each file's code starts on its own 1k block.
        Assert.Equal(&HE5, Image(96))
        ' Byte 1024 is block 1, where PIP.COM starts; byte 1324 lies past its 300 bytes and keeps
        ' the E5 fill.
        Assert.Equal(&H11, Image(1024))
        Assert.Equal(&HE5, Image(1024 + 300))
        ' STAT.COM fills from block 2 at byte 2048 through its last byte at 2048 + 1099.
        Assert.Equal(&H22, Image(2048))
        Assert.Equal(&H22, Image(2048 + 1099))
    End Sub

    <Fact>
    Public Sub SettingsAreSavedAndLoadedInLineOrder()
        Using Form = NewForm()
            Form.ListBox2.Items.Clear()
            Form.ListBox2.Items.Add("PIP.COM")
            Form.TextBox4.Text = "bios.asm"
            Form.CheckBox1.Checked = False
            Form.CheckBox2.Checked = False
            Form.CheckBox3.Checked = True
            Form.CheckBox4.Checked = False
            Form.RadioButton2.Checked = True
            Click(Form.Button7)
        End Using
        Dim Lines() As String = IO.File.ReadAllLines(InFolder("ROMSettings.txt"))
        ' The first ten lines are " 1", the list entry, the folder and the file names in a fixed
        ' order.
        Assert.Equal({" 1", "PIP.COM", "C:\EVNEREX", "bios.asm", "dbgmon38.asm", "cpm22-zz.asm", "Makerom.bat", "cpm22-raw.asm", "Romimage.bin", "dbgmon.asm"}, Lines.Take(10))
        Assert.Equal({"False", "False", "True", "False"}, Lines.Skip(10).Take(4))
        Assert.Equal(23, Lines.Length)
        Assert.Equal("2", Lines(22))
        Using Form = NewForm()
            ' A fresh form loaded with Button6 gets back every value saved above.
            Click(Form.Button6)
            Assert.Equal({"PIP.COM"}, Form.ListBox2.Items.Cast(Of String))
            Assert.Equal("bios.asm", Form.TextBox4.Text)
            Assert.True(Form.CheckBox3.Checked)
            Assert.False(Form.CheckBox4.Checked)
            Assert.True(Form.RadioButton2.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub RomImageIsMergedIntoOneMegabyte()
        IO.File.WriteAllBytes(InFolder("OneMegBlank.bin"), Enumerable.Repeat(CByte(&HFF), 1048576).ToArray())
        ' Each byte is its offset mod 251, so a byte found at a given offset shows where in the
        ' source it came from.
        IO.File.WriteAllBytes(InFolder("Romimage.bin"), Enumerable.Range(0, 40000).Select(Function(I) CByte(I Mod 251)).ToArray())
        Using Form = NewForm()
            Click(Form.Button18)
        End Using
        Dim Image() As Byte = IO.File.ReadAllBytes(InFolder("Romimage.bin"))
        Assert.Equal(1048576, Image.Length)
        ' Only the first 32768 bytes of the 40000 are copied; from byte 32768 on, the blank's FF
        ' stays.
        Assert.Equal(CByte(32767 Mod 251), Image(32767))
        Assert.Equal(&HFF, Image(32768))
        ' No OneMeg.bin is left in the run folder.
        Assert.False(IO.File.Exists(InFolder("OneMeg.bin")))
    End Sub

End Class
