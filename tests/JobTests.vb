' Each job through MainForm and frmEula as the program joins them: the main form is the
' default instance that frmEula disables, and every modal dialog is answered while it is open.
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh temporary directory shared by every test in the class; it holds the emulated
    ''' registry and every ROM file that Load writes or a save test saves.
    ''' </summary>
    Private Shared ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private Const KeyName As String = "SOFTWARE\Contoso\14CUXtoolkit"
    Private Main As MainForm
    Private Titles As List(Of String)

    ''' <summary>
    ''' The shared constructor runs once, before any test touches Registry, so under Mono the
    ''' MONO_REGISTRY_PATH variable puts all Registry.LocalMachine reads and writes inside Dir.
    ''' </summary>
    Shared Sub New()
        Directory.CreateDirectory(Dir)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Dir)
    End Sub

    Public Sub New()
        ' xUnit builds a new instance for each test, so each test starts with no Eula or PPCount
        ' values; False means an absent key raises no error.
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Contoso", False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Main is still Nothing if a test failed before calling Start.
        If Main IsNot Nothing Then Main.Dispose()
    End Sub

    ' Runs act while a timer answers each modal dialog that opens, in turn, and closes any
    ' beyond the answers given; Titles lists the dialogs' titles, and "stuck" for a dialog
    ' still open after its answer.
    Private Sub Answer(act As Action, ParamArray answers As Action(Of Form)())
        ' A form found again on a later tick was not closed by its answer, so it is recorded as
        ' "stuck" and closed; otherwise act would stay blocked in that dialog.
        Dim seen As New List(Of Form)
        Titles = New List(Of String)
        ' The timer's ticks are handled by the message loop that a modal dialog pumps, so the
        ' handler runs while act is still blocked inside ShowDialog.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' ToList takes a snapshot, because closing a form changes
                               ' Application.OpenForms during the loop.
                               For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(o) o.Modal AndAlso o.Visible).ToList()
                                   If seen.Contains(f) Then Titles.Add("stuck") : f.Close() : Continue For
                                   seen.Add(f)
                                   Titles.Add(f.Text)
                                   ' After the Add, Titles.Count is this dialog's 1-based
                                   ' position, so the n-th dialog gets answers(n - 1); "stuck"
                                   ' entries also take a position, and with two answers a third
                                   ' dialog is simply closed.
                                   If Titles.Count <= answers.Length Then answers(Titles.Count - 1)(f) Else f.Close()
                               Next
                           End Sub
        t.Start()
        Try
            act()
        Finally
            ' Disposing stops the ticks, so this timer cannot answer dialogs opened by a later
            ' Answer call.
            t.Dispose()
        End Try
    End Sub

    Private Shared Sub Agree(f As Form)
        ' Find with True also searches nested containers, and (0) throws if the dialog has no
        ' control with that name.
        CType(f.Controls.Find("rdbEulaAgree", True)(0), RadioButton).Checked = True
    End Sub

    Private Shared Function Choose(file As String) As Action(Of Form)
        Return Sub(f)
                   ' This fits a dialog whose file name is typed into an editable combo box and
                   ' confirmed with an Open or Save button; First throws if either is absent.
                   f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                   f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    Private Sub Start(ParamArray answers As Action(Of Form)())
        ' Once the old instance is disposed, the default-instance accessor builds a new MainForm,
        ' which reads the registry values left by the earlier start.
        If Main IsNot Nothing Then Main.Dispose()
        Main = WindowsApplication1.My.MyProject.Forms.MainForm
        ' Only the dialogs that Show itself opens are answered here, such as the license dialog on
        ' a first start.
        Answer(Sub() Main.Show(), answers)
    End Sub

    Private Function Ctl(Of T As Control)(name As String) As T
        ' CType throws if the control with that name has another type.
        Return CType(Main.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function Value(name As String) As String
        ' CStr turns stored numbers into strings, so the tests compare against "1", not 1.
        Return CStr(Registry.LocalMachine.OpenSubKey(KeyName).GetValue(name))
    End Function

    <Fact>
    Public Sub AgreeingEnablesTheMainFormAndIsAskedOnlyOnce()
        Start(AddressOf Agree)
        Assert.Equal({"Software Product License"}, Titles)
        Assert.True(Main.Enabled)
        Assert.Equal("True", Value("Eula"))
        Assert.Equal("1", Value("PPCount"))
        ' The second start finds Eula already stored, so no dialog opens and PPCount goes from 1
        ' to 2.
        Start()
        Assert.Empty(Titles)
        Assert.Equal("2", Value("PPCount"))
    End Sub

    <Fact>
    Public Sub DecliningStoresFalseAndClosesTheMainForm()
        ' After a decline, the stored value is "False" and the main form is no longer visible.
        Start(Sub(f) CType(f.Controls.Find("rdbEulaDecline", True)(0), RadioButton).Checked = True)
        Assert.Equal("False", Value("Eula"))
        Assert.False(Main.Visible)
    End Sub

    <Fact>
    Public Sub DonationIsAskedOnLabel1AndAfterTheTenthStart()
        Start(AddressOf Agree)
        ' A Label has no PerformClick, so Clicker raises its Click instead.
        Answer(Sub() Call New Clicker().Hit(Ctl(Of Label)("Label1")))
        Assert.Equal({"Please Dontate :)"}, Titles)
        ' With PPCount at 11, the restart shows the donation dialog and PPCount reads "1"
        ' afterwards.
        Registry.LocalMachine.OpenSubKey(KeyName, True).SetValue("PPCount", 11)
        Start()
        Assert.Equal({"Please Dontate :)"}, Titles)
        Assert.Equal("1", Value("PPCount"))
    End Sub

    ' Raises a control's Click as a mouse click does.
    Private Class Clicker
        Inherits Control
        Sub Hit(c As Control)
            ' InvokeOnClick is protected, so only a Control subclass can call it on another
            ' control.
            InvokeOnClick(c, EventArgs.Empty)
        End Sub
    End Class

    ' A half of 16384 bytes with ID bytes id and &H5, summing to 1 modulo 256 when good, else 2.
    Private Shared Function Half(good As Boolean, id As Byte) As Byte()
        ' The repeating 0 to 6 pattern makes each byte position distinct enough that copies and
        ' fixes can be checked byte for byte.
        Dim b = Enumerable.Range(0, 16384).Select(Function(i) CByte(i Mod 7)).ToArray()
        ' The main form shows these two bytes as the ROM ID: id 1 gives "ID-0105", and &H12 gives
        ' "ID-1205".
        b(16361) = id : b(16362) = &H5
        ' b(0) starts at 0, so with s = Sum, b(0) = (513 - s + e) Mod 256 makes the total 1 + e
        ' modulo 256, since 513 Mod 256 = 1; for s = 200 and good, b(0) = 57 and 200 + 57 = 257,
        ' which is 1 modulo 256; 513 - s stays positive, so Mod never sees a negative value.
        b(0) = CByte((513 - Sum(b, 0) + If(good, 0, 1)) Mod 256)
        Return b
    End Function

    Private Shared Function Sum(b As Byte(), start As Integer) As Integer
        ' A start of 16384 sums the second half; Take stops early on a shorter array.
        Return b.Skip(start).Take(16384).Sum(Function(x) CInt(x)) Mod 256
    End Function

    Private Function Load(data As Byte()) As String
        ' A random name gives each load its own file.
        Dim file = Path.Combine(Dir, Path.GetRandomFileName() & ".bin")
        IO.File.WriteAllBytes(file, data)
        Answer(Sub() Ctl(Of Button)("BtnLoad").PerformClick(), Choose(file))
        Return file
    End Function

    Private Function Text(name As String) As String
        Return Ctl(Of Control)(name).Text
    End Function

    <Fact>
    Public Sub LoadingOneRomShowsItsIdAndChecksum()
        Start(AddressOf Agree)
        Dim file = Load(Half(False, 1))
        Assert.Equal({"Open 14CUX Eprom File"}, Titles)
        Assert.Equal(Path.GetFileName(file), Text("TbStatus"))
        Assert.Equal("ID-0105", Text("LblID1"))
        Assert.Equal("Fix Bad Checksum", Text("BtnFix1"))
        Assert.Equal(Color.Red, Ctl(Of Button)("BtnFix1").BackColor)
        Assert.Equal("Rom2 Not Loaded", Text("BtnFix2"))
        Assert.True(Ctl(Of CheckBox)("CbDoubleRom").Enabled)
    End Sub

    <Fact>
    Public Sub LoadingTwoRomsShowsBoth()
        Start(AddressOf Agree)
        Load(Half(True, &H12).Concat(Half(False, &HAB)).ToArray())
        Assert.Equal("ID-1205", Text("LblID1"))
        Assert.Equal("ID-AB05", Text("LblID2"))
        Assert.Equal("Rom1 Checksum Good", Text("BtnFix1"))
        Assert.Equal("Fix Bad Checksum", Text("BtnFix2"))
        Assert.False(Ctl(Of CheckBox)("CbDoubleRom").Enabled)
    End Sub

    <Theory>
    <InlineData(16383, "File Too Small Error!")>
    <InlineData(16385, "File Wrong Size Error!")>
    <InlineData(32769, "File Too Big Error!")>
    Public Sub LoadingAWrongSizeWarnsAndBlanksTheBuffer(size As Integer, title As String)
        Start(AddressOf Agree)
        ' Each size lies one byte off a valid size of 16384 or 32768, and 16385 falls between the
        ' two.
        Load(New Byte(size - 1) {})
        Assert.Equal({"Open 14CUX Eprom File", title}, Titles)
        ' A rejected file leaves all 32768 bytes of LoadBuffer at &HFF.
        Assert.Equal(Enumerable.Repeat(CByte(&HFF), 32768), Main.LoadBuffer)
    End Sub

    <Fact>
    Public Sub FixingRom1RepairsByte16363()
        Start(AddressOf Agree)
        Dim rom = Half(False, 1)
        Load(rom)
        Ctl(Of Button)("BtnFix1").PerformClick()
        Assert.Equal(1, Sum(Main.EeBuffer, 0))
        ' Copying the fixed byte back into rom and comparing the whole half shows that the fix
        ' changed only byte 16363.
        rom(16363) = Main.EeBuffer(16363)
        Assert.Equal(rom, Main.EeBuffer.Take(16384))
        Assert.Equal("Rom1 Checksum Good", Text("BtnFix1"))
    End Sub

    <Fact>
    Public Sub FixingRom2RepairsByte32747()
        Start(AddressOf Agree)
        Dim rom = Half(True, 1).Concat(Half(False, 2)).ToArray()
        Load(rom)
        Ctl(Of Button)("BtnFix2").PerformClick()
        Assert.Equal(1, Sum(Main.EeBuffer, 16384))
        rom(32747) = Main.EeBuffer(32747)
        Assert.Equal(rom, Main.EeBuffer)
        Assert.Equal("Rom2 Checksum Good", Text("BtnFix2"))
    End Sub

    <Fact>
    Public Sub CopyingRom1ToRom2AndBack()
        Start(AddressOf Agree)
        Dim rom = Half(True, 1)
        Load(rom)
        Dim copy = Ctl(Of CheckBox)("CbDoubleRom")
        copy.Checked = True
        Assert.Equal(rom.Concat(rom), Main.EeBuffer)
        Assert.Equal("ID-0105", Text("LblID2"))
        Assert.Equal("Rom2 Checksum Good", Text("BtnFix2"))
        ' Unchecking resets the second half to &HFF and its ID label to "ID-xxxx".
        copy.Checked = False
        Assert.Equal(rom.Concat(Enumerable.Repeat(CByte(&HFF), 16384)), Main.EeBuffer)
        Assert.Equal("Rom2 Not Loaded", Text("BtnFix2"))
        Assert.Equal("ID-xxxx", Text("LblID2"))
    End Sub

    <Fact>
    Public Sub SavingWritesOneOrBothRoms()
        Start(AddressOf Agree)
        Load(Half(False, 1))
        Ctl(Of Button)("BtnFix1").PerformClick()
        ' The second save appends "2" to this path, so it writes a different file.
        Dim saved = Path.Combine(Dir, Path.GetRandomFileName())
        Answer(Sub() Ctl(Of Button)("BtnSave").PerformClick(), Choose(saved))
        Dim bytes = IO.File.ReadAllBytes(saved)
        Assert.Equal(Main.EeBuffer.Take(16384), bytes)
        Assert.Equal(1, Sum(bytes, 0))
        ' With two ROMs loaded, the save writes all 32768 bytes, not only the first 16384.
        Load(Half(True, 1).Concat(Half(False, 2)).ToArray())
        Ctl(Of Button)("BtnFix2").PerformClick()
        saved &= "2"
        Answer(Sub() Ctl(Of Button)("BtnSave").PerformClick(), Choose(saved))
        bytes = IO.File.ReadAllBytes(saved)
        Assert.Equal(Main.EeBuffer, bytes)
        Assert.Equal(1, Sum(bytes, 16384))
    End Sub
End Class
