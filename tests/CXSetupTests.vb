Imports System.Drawing.Printing

''' <summary>
''' Each test makes a setup-media folder, starts the wizard in it as the start command does and
''' clicks through it. C:\cxfw\ is the folder "C:/cxfw" under the media folder.
''' </summary>
Public Class CXSetupTests
    Implements IDisposable

    ''' <summary>
    ''' Each test rebuilds a setup-media folder under the temp path, clears the Word folder under
    ''' AppData and the registry subtree, and makes the media folder the current directory; it then
    ''' opens the wizard with Start and drives it with NextStep. The single Form field holds the
    ''' wizard window between these calls, and Dispose closes it. A test that opens the wizard a
    ''' second time must dispose the first window itself, because Start overwrites the field.
    ''' Eventually polls for results that appear outside the form, such as printers and fonts.
    ''' </summary>
    Private Shared ReadOnly AppData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
    Private Shared ReadOnly Word As String = Path.Combine(AppData, "Microsoft")
    Private Const RegistryKey As String = "HKEY_CURRENT_USER\Software\ValdaVia\CXFW\cxsetup"
    ''' <summary>
    ''' The folder name is fixed, so every test writes to the same folder, and the constructor wipes
    ''' it first.
    ''' </summary>
    Private ReadOnly Media As String = Path.Combine(Path.GetTempPath(), "cxsetup-media")
    ''' <summary>
    ''' Set by Start. Left as Nothing when a test fails before opening the wizard, which is why
    ''' Dispose checks it.
    ''' </summary>
    Private Form As CXSetup.CXSetup

    Public Sub New()
        ' Both folders are deleted recursively so that no file left by an earlier test can satisfy
        ' a later assertion.
        For Each folder In {Media, Word}
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Next
        ' Passing False means a missing subtree is skipped instead of raising an error. Lookups
        ' under RegistryKey then return Nothing until the wizard writes to it.
        My.Computer.Registry.CurrentUser.DeleteSubKeyTree("Software\ValdaVia", False)
        ' Each file's content is its own media-relative name. An assertion can therefore tell
        ' which source folder a copied file came from.
        WriteMedia("cxfw\cxfw.dot", "cxfw\start\normal.dot", "cxfw\dot\punkt.dotx", "cxfw\doc\readme.txt",
                   "cust\cx.ini", "cust\start\kund.dot", "fonts\brl.ttf", "print\Braille.inf")
        ' Written after WriteMedia, which has already created the cust folder through cust\cx.ini.
        File.WriteAllText(MediaFile("cust\cxfw.pro"), "[Profile]" & vbCrLf & "Settingsfile=cx.ini" & vbCrLf)
        ' The wizard is expected to find its sources from the current directory:
        ' StartShowsWordAndSystem checks that the source path shown is Media & "\cxfw\".
        ChDir(Media)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then Form.Dispose()
    End Sub

    Private Function MediaFile(ByVal name As String) As String
        ' Replacing each backslash with a slash turns it into a directory level. For example,
        ' "C:\cxfw\cx.ini" maps to Media/C:/cxfw/cx.ini, so "C:" is an ordinary folder inside the
        ' media folder.
        Return Path.Combine(Media, name.Replace("\", "/"))
    End Function

    ''' <summary>Writes each file, its content its own name.</summary>
    Private Sub WriteMedia(ByVal ParamArray names As String())
        For Each name In names
            ' File.WriteAllText does not create missing directories, so the parent folder is
            ' created first.
            Directory.CreateDirectory(Path.GetDirectoryName(MediaFile(name)))
            File.WriteAllText(MediaFile(name), name)
        Next
    End Sub

    Private Function Installed(ByVal name As String) As String
        ' For example, Installed("cx.ini") gives Media/C:/cxfw/cx.ini.
        Return MediaFile("C:\cxfw\" & name)
    End Function

    Private Sub Start()
        ' Creates a fresh window on each call. Any earlier window in Form is not disposed here.
        Form = New CXSetup.CXSetup
        Form.Show()
    End Sub

    ''' <summary>Clicks Nästa the given number of times.</summary>
    Private Sub NextStep(Optional ByVal times As Integer = 1)
        For n = 1 To times
            ' BtnCont1 is the Next button.
            Form.BtnCont1.PerformClick()
        Next
    End Sub

    ''' <summary>Waits up to ten seconds for something that another process does.</summary>
    Private Shared Function Eventually(ByVal condition As Func(Of Boolean)) As Boolean
        ' Makes 40 tries 250 ms apart, about 10 seconds in all, plus one last check. DoEvents lets
        ' the form handle its messages while the test waits.
        For n = 1 To 40
            If condition() Then Return True
            Threading.Thread.Sleep(250)
            Application.DoEvents()
        Next
        Return condition()
    End Function

    Private Shared Function Printers() As List(Of String)
        Return PrinterSettings.InstalledPrinters.Cast(Of String).ToList()
    End Function

    <Fact>
    Public Sub StartShowsWordAndSystem()
        Start()
        Assert.Equal("Word 2016 (16.0)", Form.SWordVer.Text)
        Assert.Equal(My.Computer.Info.OSFullName, Form.SOSName.Text)
        Assert.Equal(My.Computer.Info.OSVersion, Form.SOSVersion.Text)
        Assert.Equal(Media & "\cxfw\", Form.LSPath.Text)
        Assert.True(Form.BtnCont1.Enabled)
    End Sub

    <Fact>
    Public Sub WordOlderThan2003DisablesNext()
        ' The variable is cleared in Finally, even if Start throws, so no later test sees it. The
        ' form must read it while starting.
        Environment.SetEnvironmentVariable("CXSETUP_WORD_VERSION", "9.0")
        Try
            Start()
        Finally
            Environment.SetEnvironmentVariable("CXSETUP_WORD_VERSION", Nothing)
        End Try
        Assert.Equal("No Word found (9.0)", Form.SWordVer.Text)
        Assert.False(Form.BtnCont1.Enabled)
    End Sub

    <Fact>
    Public Sub RunningWordHoldsEveryStep()
        Dim winword As String = Path.Combine(Media, "WINWORD")
        ' A copy of sleep named WINWORD, run for 30 seconds, stands for a running Word process
        ' while the wizard steps.
        File.Copy("/bin/sleep", winword)
        Process.Start("chmod", "+x " & winword).WaitForExit()
        Using word As Process = Process.Start(winword, "30")
            Start()
            NextStep(2)
            ' The process is killed and awaited before the Using block ends, so it does not
            ' outlive the test.
            word.Kill()
            word.WaitForExit()
        End Using
        Assert.Equal("Word är aktivt. Stäng Word och fortsätt sedan", Form.LMessage.Text)
        ' An empty log shows that no install step ran while the process was alive.
        Assert.Equal("", Form.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub StandardInstallWithoutPrinterGoesStraightToFonts()
        Start()
        NextStep(2)
        ' The content equals the source name, which proves the file was copied from cxfw\cxfw.dot.
        Assert.Equal("cxfw\cxfw.dot", File.ReadAllText(Path.Combine(Word, "Word", "STARTUP", "cxfw.dot")))
        Assert.True(File.Exists(Installed("doc\readme.txt")))
        Assert.True(File.Exists(Installed("cxfw.pro")))
        Assert.Equal("C:\CXFW", My.Computer.Registry.GetValue(RegistryKey, "inifileloc", Nothing))
        Assert.True(File.Exists(Path.Combine(Word, "Templates", "cx", "normal.dot")))
        Assert.True(File.Exists(Path.Combine(Word, "Templates", "cx", "kund.dot")))
        Assert.True(File.Exists(Path.Combine(Word, "Quickstyles", "punkt.dotx")))
        ' Standard mode lists 13 items, while update mode lists 9 (see
        ' UpdateRunsOnlyTheCheckedItems).
        Assert.Equal(13, Form.CheckedListBox1.Items.Count)
        NextStep()
        Assert.Equal("Ingen skrivare vald! Tryck Bakåt eller Nästa", Form.LMessage.Text)
        NextStep()
        ' The font lands in the user's font folder under HOME, so the test polls for it.
        Assert.True(Eventually(Function() File.Exists(Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".local", "share", "fonts", "brl.ttf"))))
        NextStep()
        Assert.EndsWith("Installationen klar utan fel" & vbCrLf, Form.TextBox1.Text)
        Assert.Equal("&Avsluta", Form.BtnCont1.Text)
    End Sub

    <Fact>
    Public Sub StandardInstallWaitsForCheckedPrinterThenUninstallLeavesNothing()
        Start()
        NextStep(2)
        ' Checking item 0 selects the printer that the later steps install as "Braille".
        Form.CheckedListBox1.SetItemChecked(0, True)
        NextStep()
        Assert.Equal("Printerinstallation pågår", Form.LMessage.Text)
        ' Each poll clicks Next once more until the message reports the printer, so Next may be
        ' clicked up to 41 times.
        Assert.True(Eventually(Function()
                                   NextStep()
                                   Return Form.LMessage.Text.StartsWith("Skrivare installerad")
                               End Function))
        Assert.Contains("Braille", Printers())
        NextStep(3)
        Assert.Contains("BraPtr1=Braille", File.ReadAllText(Installed("cx.ini")))
        Assert.EndsWith("Installationen klar utan fel" & vbCrLf, Form.TextBox1.Text)
        ' Must come before the second Start, which overwrites Form.
        Form.Dispose()

        Start()
        Form.RBUninstall.Checked = True
        NextStep()
        Assert.Equal(CXSetup.My.Resources.UnInstMsg1, Form.LMessage.Text)
        NextStep()
        Assert.Equal(CXSetup.My.Resources.UnInstMsg2, Form.LMessage.Text)
        NextStep()
        Assert.Equal(CXSetup.My.Resources.UnInstDoneMsg, Form.LMessage.Text)
        Assert.False(Directory.Exists(MediaFile("C:\cxfw")))
        Assert.False(File.Exists(Path.Combine(Word, "Word", "STARTUP", "cxfw.dot")))
        Assert.False(Directory.Exists(Path.Combine(Word, "Templates", "cx")))
        Assert.False(File.Exists(Path.Combine(Word, "Quickstyles", "punkt.dotx")))
        ' After uninstall the value is an empty string rather than missing.
        Assert.Equal("", My.Computer.Registry.GetValue(RegistryKey, "inifileloc", Nothing))
        Assert.True(Eventually(Function() Not Printers().Contains("Braille")))
    End Sub

    <Fact>
    Public Sub CustomerFilesKeepTheUsersIniWhenAProfileExistsAndNeedNoStartFolder()
        ' A profile and user.ini already exist in the install folder. The asserts below show that
        ' user.ini keeps its content, while cxfw.pro is replaced by the media profile.
        WriteMedia("C:\cxfw\cxfw.pro", "C:\cxfw\user.ini", "cust\user.ini", "cust\extra.txt")
        ' With no cust\start folder, the log reports no data for the custom start templates
        ' instead of failing.
        Directory.Delete(MediaFile("cust\start"), True)
        Start()
        NextStep(2)
        Assert.Contains("Custom Startmallar...Inga data i", Form.TextBox1.Text)
        Assert.Equal("C:\cxfw\user.ini", File.ReadAllText(Installed("user.ini")))
        Assert.Equal("cust\extra.txt", File.ReadAllText(Installed("extra.txt")))
        Assert.Equal("[Profile]" & vbCrLf & "Settingsfile=cx.ini" & vbCrLf, File.ReadAllText(Installed("cxfw.pro")))
    End Sub

    <Fact>
    Public Sub MissingSourceFoldersEndWithError()
        ' Removing the standard source folder makes that step log "no data", and the run ends with
        ' the error message.
        Directory.Delete(MediaFile("cxfw"), True)
        Start()
        NextStep(2)
        Assert.Contains("Standardfiler...Inga data i " & Media & "\cxfw\", Form.TextBox1.Text)
        NextStep(3)
        Assert.EndsWith("Installationen klar men med Fel" & vbCrLf, Form.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub CxSettingsWriteTheActivePrinterOnlyWhenTheProfileNamesASettingsFile()
        ' lpadmin creates a printer named Std that prints to /dev/null and makes it the default.
        ' Finally removes it.
        Process.Start("lpadmin", "-p Std -E -v file:///dev/null").WaitForExit()
        Process.Start("lpadmin", "-d Std").WaitForExit()
        Try
            ' The first profile names cx.ini as its settings file; the second names none.
            For Each profile In {"[Profile]" & vbCrLf & "Settingsfile=cx.ini" & vbCrLf, "[Profile]" & vbCrLf}
                Directory.CreateDirectory(MediaFile("C:\cxfw"))
                File.WriteAllText(Installed("cxfw.pro"), profile)
                Start()
                Form.RBUpdate.Checked = True
                NextStep(2)
                Form.CheckedListBox1.SetItemChecked(8, True)
                NextStep(2)
                Assert.Equal("Sista steget klart, tryck Nästa", Form.LMessage.Text)
                Form.Dispose()
            Next
        Finally
            Process.Start("lpadmin", "-x Std").WaitForExit()
        End Try
        ' Sorted so the comparison does not depend on the file-system listing order. Only the
        ' settings file and the profile may exist after both runs.
        Assert.Equal({Installed("cx.ini"), Installed("cxfw.pro")}, Directory.GetFiles(MediaFile("C:\cxfw")).OrderBy(Function(f) f))
        Assert.Contains("StdPtr=Std", File.ReadAllText(Installed("cx.ini")))
        ' No Braille printer was checked, so no BraPtr1 entry appears.
        Assert.DoesNotContain("BraPtr1", File.ReadAllText(Installed("cx.ini")))
    End Sub

    <Fact>
    Public Sub UpdateRunsOnlyTheCheckedItems()
        Start()
        Form.RBUpdate.Checked = True
        NextStep(2)
        Assert.Equal(9, Form.CheckedListBox1.Items.Count)
        For Each item In {1, 6, 7}
            Form.CheckedListBox1.SetItemChecked(item, True)
        Next
        NextStep()
        ' With only items 1, 6 and 7 checked, the program file reaches the install folder. The
        ' startup copy, registry value and templates stay absent, and the registry lookup gives
        ' Nothing because the constructor deleted the key.
        Assert.True(File.Exists(Installed("cxfw.dot")))
        Assert.False(File.Exists(Path.Combine(Word, "Word", "STARTUP", "cxfw.dot")))
        Assert.Null(My.Computer.Registry.GetValue(RegistryKey, "inifileloc", Nothing))
        Assert.False(Directory.Exists(Path.Combine(Word, "Templates", "cx")))
        Assert.Equal("För skrivaristallation, tryck Nästa", Form.LMessage.Text)
        NextStep()
        Assert.Equal("Manuell Printerinstallation", Form.LMessage.Text)
        NextStep()
        Assert.Equal(CXSetup.My.Settings.FontInstMsg1, Form.LMessage.Text)
        NextStep()
        Assert.Equal(CXSetup.My.Settings.FontInstMsg2, Form.LMessage.Text)
        NextStep(2)
        Assert.EndsWith("Installationen klar utan fel" & vbCrLf, Form.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub BackStartsOverWithEveryMode()
        Start()
        NextStep()
        ' The Update option is disabled once the wizard has moved past its first step, and Back
        ' enables it again.
        Assert.False(Form.RBUpdate.Enabled)
        Form.BtnPrev1.PerformClick()
        Assert.Equal("Omstart, tryck nästa!", Form.LMessage.Text)
        Assert.True(Form.RBUpdate.Enabled And Form.RBUninstall.Enabled)
        NextStep()
        Assert.Equal("Välj Skrivare (om det inte redan gjorts tidigare), tryck Nästa", Form.LMessage.Text)
    End Sub

    <Fact>
    Public Sub ShowListsWordPathsAndTheLog()
        Start()
        NextStep(2)
        Form.BtnShow.PerformClick()
        ' The expected path is built with backslashes after AppData, exactly as the form prints
        ' it.
        Assert.Contains("CXFW.dot (Programmet): " & AppData & "\Microsoft\Word\STARTUP", Form.TextBox1.Text)
        Assert.Contains("Installationsinfo" & vbCrLf & "CXFW Program...OK" & vbCrLf & "Standardfiler...OK", Form.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub SourceMenuPicksTheFolderOfTheStandardFiles()
        WriteMedia("other\cxfw.dot", "other\start\normal.dot", "other\dot\punkt.dotx")
        Start()
        ' Cancelling the folder dialog must leave the source path unchanged.
        Dialogs.Answer(Nothing, AddressOf Form.SourceToolStripMenuItem.PerformClick, cancel:=True)
        Assert.Equal(Media & "\cxfw\", Form.LSPath.Text)
        ' SelectedPath is set before the dialog opens, so pressing OK with no typed path accepts
        ' this folder.
        Form.FolderBrowserDialog1.SelectedPath = MediaFile("other")
        Dialogs.Answer(Nothing, AddressOf Form.SourceToolStripMenuItem.PerformClick)
        NextStep(2)
        Assert.Equal("other\cxfw.dot", File.ReadAllText(Path.Combine(Word, "Word", "STARTUP", "cxfw.dot")))
    End Sub

    <Fact>
    Public Sub AboutOpensAboutBox()
        Start()
        Form.AboutCXToolStripMenuItem.PerformClick()
        ' Single fails if no About window is open, or if more than one is.
        Dim about As Form = Application.OpenForms.OfType(Of CXSetup.AboutBoxCXSetup).Single()
        Assert.True(about.Visible)
        about.Close()
    End Sub

End Class
