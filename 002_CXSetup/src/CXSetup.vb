' Runs a step-by-step Windows Forms wizard that installs, updates or removes the CX Word template
' files, a set of printers and fonts on the local machine. Each press of the continue button runs
' BtnCont1_Click once. That handler picks the branch from the checked radio button's caption and
' the step from InstStep, does that step's work and sets InstStep for the next press. Load reads
' Word's version and folders through a short-lived Word instance, then derives the source,
' destination and Quick Styles paths that the copy, delete and attribute routines use. The
' routines share class fields for loop counters, the Dir result xf and the running text log
' LoadLog, which BtnShow prints.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop


Public Class CXSetup

    ''' <summary>
    ''' ANSI profile API. GetPrivateProfileString fills lpReturnedString, which must already hold at
    ''' least lpSize characters, and returns the number of characters copied. UpdCXSettings uses
    ''' both declarations on files in IniFileLoc.
    ''' </summary>
    Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpSectionName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal lpSize As Integer, ByVal lpFilename As String) As Integer
    Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpSectionName As String, ByVal lpKeyName As String, ByVal lpValue As String, ByVal lpFilename As String) As Integer

    <DllImport("gdi32", EntryPoint:="AddFontResource")>
    Public Shared Function AddFontResource(ByVal lpFileName As String) As Integer
    End Function

    <DllImport("gdi32", EntryPoint:="RemoveFontResource")>
    Public Shared Function RemoveFontResource(ByVal lpFileName As String) As Integer
    End Function

    <DllImport("user32.dll", EntryPoint:="SendMessage")>
    Public Shared Function SendMessage(ByVal hWnd As Integer, ByVal Msg As UInteger, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function

    <DllImport("kernel32.dll", EntryPoint:="WriteProfileString", SetLastError:=True)>
    Public Shared Function WriteProfileString(ByVal lpszSection As String, ByVal lpszKeyName As String, ByVal lpszString As String) As Int32
    End Function

    ''' <summary>
    ''' Set by a copy step whose source is missing, and read by the final install or update step to
    ''' choose the "with errors" summary. Nothing sets it back to False, so one failure affects the
    ''' summary for the rest of the run.
    ''' </summary>
    Private LoadError As Boolean = False
    ''' <summary>
    ''' Current wizard step within the chosen branch; 0 is the branch's opening prompt. Each branch
    ''' numbers its steps differently and skips some values: install has no 2 or 3, and uninstall
    ''' has no 3.
    ''' </summary>
    Private InstStep As Integer = 0
    ''' <summary>
    ''' Holds the Text of whichever radio button is checked, so the Select Case in BtnCont1_Click
    ''' compares against the buttons' captions. It is empty when none is checked.
    ''' </summary>
    Private InstType As String

    ''' <summary>
    ''' Folder the setup was started from, with a trailing backslash, filled once by GetCurPath. The
    ''' font, custom and print sources are all built on it.
    ''' </summary>
    Private BasePath As String = ""
    Private FontPath As String = "fonts\"
    ''' <summary>
    ''' Relative until Load prefixes BasePath. A folder picked from the Source menu replaces it
    ''' outright.
    ''' </summary>
    Private StdSourcePath As String = "cxfw\"
    Private CuSourcePath As String = "cust\"
    ' "C:\cxfw\" on Windows; where C: is a folder of the current one (Mono), the same made absolute.
    Private DestinPath As String = Path.GetFullPath("C:\cxfw") + "\"
    ''' <summary>
    ''' Shared result of Dir for every file loop. Dir() without arguments continues the most recent
    ''' pattern, so no loop may start another Dir search inside its body.
    ''' </summary>
    Private xf As String = ""
    ''' <summary>
    ''' Running log of every step's outcome, appended to and never cleared; BtnShow displays it.
    ''' </summary>
    Private InstallLog As String
    Private PathInfo As String
    Private LoadLog As String

    Private UnLoadError As Boolean = False
    Private Sub InitLang()

        CheckedListBox1.Items.Clear()

        ' Adds two placeholders so Items(0) and Items(1) can be assigned below; assigning an index
        ' at or past Count would throw.
        For i = 0 To 1

            CheckedListBox1.Items.Add("i")

        Next

        CheckedListBox1.Items(0) = "Svensk"
        CheckedListBox1.Items(1) = "Norsk"

    End Sub

    ''' <summary>
    ''' Fills the list with the 13 printer names kept in application settings. Each name's list
    ''' position is the index AutoInstPrinters uses into InfList, so the settings and InfList must
    ''' stay in the same order.
    ''' </summary>
    Private Sub InitPrintList()

        CheckedListBox1.Items.Clear()

        For i = 0 To 12
            CheckedListBox1.Items.Add("i")
        Next

        CheckedListBox1.Items(0) = My.Settings.Printer00
        CheckedListBox1.Items(1) = My.Settings.Printer01
        CheckedListBox1.Items(2) = My.Settings.Printer02
        CheckedListBox1.Items(3) = My.Settings.Printer03
        CheckedListBox1.Items(4) = My.Settings.Printer04
        CheckedListBox1.Items(5) = My.Settings.Printer05
        CheckedListBox1.Items(6) = My.Settings.Printer06
        CheckedListBox1.Items(7) = My.Settings.Printer07
        CheckedListBox1.Items(8) = My.Settings.Printer08
        CheckedListBox1.Items(9) = My.Settings.Printer09
        CheckedListBox1.Items(10) = My.Settings.Printer10
        CheckedListBox1.Items(11) = My.Settings.Printer11
        CheckedListBox1.Items(12) = My.Settings.Printer12

    End Sub

    ''' <summary>
    ''' Driver file base names, one per printer list position: checked item 4 installs from
    ''' print\Everest.inf. Thirteen of the 21 slots are used, matching Printer00 to Printer12.
    ''' </summary>
    Private InfList(20) As String
    Private Sub InitInfList()

        InfList(0) = "Braille"
        InfList(1) = "Basic"
        InfList(2) = "Basic"
        InfList(3) = "Basic"
        InfList(4) = "Everest"
        InfList(5) = "Everest"
        InfList(6) = "Everest"
        InfList(7) = "Index"
        InfList(8) = "Index"
        InfList(9) = "Index"
        InfList(10) = "Braillo"
        InfList(11) = "Braillo"
        InfList(12) = "Braille"

    End Sub

    ''' <summary>
    ''' Twelve port captions, filled with the same placeholder-then-assign pattern as the other
    ''' lists.
    ''' </summary>
    Private Sub InitPortList()

        CheckedListBox1.Items.Clear()

        For i = 0 To 11
            CheckedListBox1.Items.Add("i")
        Next

        CheckedListBox1.Items(0) = "Lpt1:"
        CheckedListBox1.Items(1) = "Lpt1:"
        CheckedListBox1.Items(2) = "Lpt1:"
        CheckedListBox1.Items(3) = "Com1"
        CheckedListBox1.Items(4) = "Com2"
        CheckedListBox1.Items(5) = "USB001"
        CheckedListBox1.Items(6) = "USB002"
        CheckedListBox1.Items(7) = "USB003"
        CheckedListBox1.Items(8) = "USB004"
        CheckedListBox1.Items(9) = "USB005"
        CheckedListBox1.Items(10) = "Annan"
        CheckedListBox1.Items(11) = "Hoppa över"

    End Sub
    ''' <summary>
    ''' Nine entries whose positions the update branch reads by index with GetItemCheckState(0..8).
    ''' Inserting or reordering an entry changes which routine each check box controls.
    ''' </summary>
    Private Sub InitFileList()

        CheckedListBox1.Items.Clear()

        For i = 0 To 8
            CheckedListBox1.Items.Add("i")
        Next

        CheckedListBox1.Items(0) = "Huvudprogram"
        CheckedListBox1.Items(1) = "Standard programfiler"
        CheckedListBox1.Items(2) = "Uppdatera profil + reg"
        CheckedListBox1.Items(3) = "Standard Startfiler"
        CheckedListBox1.Items(4) = "Anpassade programfiler"
        CheckedListBox1.Items(5) = "Anpassade startfiler"
        CheckedListBox1.Items(6) = "Installera Skrivare"
        CheckedListBox1.Items(7) = "Installera font"
        CheckedListBox1.Items(8) = "CX inställningar"


    End Sub

    ''' <summary>
    ''' Order matters. Word parameters must be read before MSPath is derived, and GetCurPath must
    ''' run before StdSourcePath gets its BasePath prefix.
    ''' </summary>
    Private Sub CXSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitInfList()
        LSPath.Text = StdSourcePath
        LDpath.Text = DestinPath

        GetWordParam()
        SWordVer.Text = WordName + " (" + WordVersion + ")"
        ' Val of the version string gives its major number, for example "16.0" gives 16. Anything
        ' below 11 leaves the continue button disabled.
        If Val(WordVersion) < 11 Then
            BtnCont1.Enabled = False
        End If
        ' MSPath becomes the parent of Word's template folder. Characters are dropped from the end
        ' until the last one is a backslash, so "...\Microsoft\Templates" becomes
        ' "...\Microsoft\". A trailing backslash on the original is dropped in the first pass, so
        ' the result is still the parent. MSPath + QSPath then names the Quick Styles folder
        ' beside it.
        MSPath = WordNormalTemplPath
        s = ""
        If MSPath <> "" Then
            While (s <> "\")
                MSPath = Mid$(MSPath, 1, MSPath.Length - 1)
                s = Mid$(MSPath, MSPath.Length, 1)
            End While
        End If

        GetOSParam()
        SOSName.Text = OSName
        SOSPlatform.Text = OSPlatform
        SOSVersion.Text = OSVersion

        ' BasePath comes from the working directory at start, so the source folders are looked up
        ' relative to it.
        GetCurPath()
        StdSourcePath = BasePath + StdSourcePath
        LSPath.Text = StdSourcePath
        LDpath.Text = DestinPath
        LMessage.Text = "CX installation - Välj alternativ Standard, Anpassad eller Avinstallera"
        RBInstall.Checked = True
    End Sub

    ''' <summary>
    ''' Takes CurDir once and guarantees a trailing backslash, for example "D:\setup" becomes
    ''' "D:\setup\", while a root such as "D:\" is kept as is. Later calls do nothing because
    ''' BasePath is no longer empty.
    ''' </summary>
    Private Sub GetCurPath()

        If BasePath = "" Then
            If Mid(CurDir$, Len(CurDir$), 1) = "\" Then
                BasePath = CurDir$
            Else
                BasePath = CurDir$ + "\"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resets the wizard to step 1 rather than 0, so the next press skips the opening prompt. In
    ''' the install branch, that next press copies all files again. Progress, text and list are
    ''' cleared, and all three radio buttons are enabled again.
    ''' </summary>
    Private Sub BtnPrev1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrev1.Click

        ProgressBar1.Value = 5
        TextBox1.Text = ""
        LMessage.Text = "Omstart, tryck nästa!"
        RBInstall.Enabled = True
        RBUpdate.Enabled = True
        RBUninstall.Enabled = True


        CheckedListBox1.Items.Clear()
        CheckedListBox1.Hide()
        BtnCont1.Text = "&Nästa"
        InstStep = 1

    End Sub

    ''' <summary>
    ''' Each press runs exactly one step of the branch chosen by the radio buttons. Every press
    ''' first checks for a running Word and clears read-only flags before dispatching on InstStep.
    ''' </summary>
    Private Sub BtnCont1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCont1.Click


        InstType = ""
        If RBInstall.Checked = True Then
            InstType = RBInstall.Text
        ElseIf RBUpdate.Checked = True Then
            InstType = RBUpdate.Text
        ElseIf RBUninstall.Checked = True Then
            InstType = RBUninstall.Text
        End If

        CheckWord()

        ' Returning here leaves InstStep untouched, so the same step runs on the next press once
        ' Word is closed.
        If WordRunning = True Then
            LMessage.Text = "Word är aktivt. Stäng Word och fortsätt sedan"
            Exit Sub
        End If

        ' Clears read-only flags under the destination and Word folders, so the overwriting copies
        ' and deletes below are not refused on read-only files.
        RemoveWriteProtect()

        Select Case InstType
            Case RBInstall.Text
                RBUninstall.Enabled = False
                RBUpdate.Enabled = False
                Select Case InstStep
                    Case 0
                        TextBox1.Text = "Installationen är giltig för en brukare på en maskin. Om du är införstådd med detta, tryck Nästa, annars tryck Avbryt!"
                        InstStep = 1
                    Case 1
                        LMessage.Text = "Installera filer, tryck Nästa"
                        TextBox1.Text = ""
                        InitFileList()
                        TextBox1.Text = "Installerar..." + CrLf
                        ' Copies run in a fixed order: program template, standard tree, registry,
                        ' start templates, Quick Styles, then the custom tree and custom start
                        ' templates. Because the custom copies come last, custom files replace
                        ' standard ones with the same name.
                        LoadCXFW()

                        ProgressBar1.Value = 10
                        LoadStdFiles()
                        ProgressBar1.Value = 20
                        UpdRegistry()
                        ProgressBar1.Value = 30
                        LoadStartFiles()
                        ProgressBar1.Value = 40
                        LoadQuickFiles()
                        ProgressBar1.Value = 45
                        LoadCuFiles()
                        ProgressBar1.Value = 50
                        LoadCuStart()
                        ProgressBar1.Value = 55
                        ProgressBar1.Value = 60
                        LMessage.Text = "Välj Skrivare (om det inte redan gjorts tidigare), tryck Nästa"
                        ' From here on the list holds printer names, and its CheckedIndices map to
                        ' InfList.
                        InitPrintList()
                        CheckedListBox1.Show()
                        ProgressBar1.Value = 65
                        InstStep = 4
                    Case 4
                        ' Launches one driver install per checked printer without waiting, so the
                        ' printers usually do not exist yet; the next press polls for them.
                        AutoInstPrinters()
                        ProgressBar1.Value = 70
                        PtrFound = False

                        ' If no printer is checked and none was chosen earlier in this run,
                        ' SelectedPrinter is still Nothing, which equals "" in this comparison.
                        ' Step 7 then skips the printer steps and goes straight to fonts.
                        If SelectedPrinter = "" Then
                            LMessage.Text = "Ingen skrivare vald! Tryck Bakåt eller Nästa"
                            InstStep = 7
                            Exit Sub
                        End If

                        LMessage.Text = "Printerinstallation pågår"
                        InstStep = 5
                    Case 5
                        ' Stays on step 5 until every checked name appears among the installed
                        ' printers; each press counts again.
                        AutoCheckPrinters()
                        If PtrFound = False Then
                            LMessage.Text = "Installation av skrivare pågår, försök igen om några sekunder"
                            InstStep = 5
                            Exit Sub
                        End If
                        LMessage.Text = "Skrivare installerad(e), Klicka på OK i skrivarens Utskiftsinställningar, tryck Nästa"
                        InstStep = 6
                    Case 6
                        ' Opens each printer's properties dialog so the user can set the port
                        ' there.
                        SelectPort()
                        ProgressBar1.Value = 75
                        LMessage.Text = "Välj Port i skrivarens egenskaper"
                        InstStep = 7
                    Case 7
                        CheckedListBox1.Hide()
                        AutoInstFonts()
                        ProgressBar1.Value = 80
                        LMessage.Text = "Installera visade teckensnitt, tryck Nästa"
                        InstStep = 8
                    Case 8

                        ' Writes Word's default printer and the last installed printer into the CX
                        ' settings file named by the profile.
                        UpdCXSettings()

                        RemoveWriteProtect()

                        ProgressBar1.Value = 85
                        BtnCont1.Text = "&Avsluta"
                        LMessage.Text = My.Settings.FinishedMsg
                        TextBox1.Text = TextBox1.Text + "Installationen klar "
                        If LoadError = True Then
                            ProgressBar1.Value = 90
                            TextBox1.Text = TextBox1.Text + "men med Fel" + CrLf
                        Else
                            ProgressBar1.Value = 100
                            TextBox1.Text = TextBox1.Text + "utan fel" + CrLf
                        End If

                        InstStep = 9

                    ' End terminates the whole application after the form is closed.
                    Case 9
                        Me.Close()
                        End

                End Select
            Case RBUpdate.Text
                RBUninstall.Enabled = False
                RBInstall.Enabled = False
                Select Case InstStep
                    Case 0
                        TextBox1.Text = "Uppdatering av komponenter i CX." + CrLf + "Om detta är OK, tryck Nästa, annars Avbryt!" + CrLf
                        InstStep = 1
                    Case 1
                        InitFileList()
                        CheckedListBox1.Show()

                        LMessage.Text = "Välj filer att installera, tryck Nästa"
                        InstStep = 2
                    ' Each check box of the file list gates one routine by its position. Box 0 is
                    ' the program template, 1 the standard tree, 2 registry plus profile, 3 start
                    ' templates, 4 the custom tree and 5 custom start templates.
                    Case 2
                        If CheckedListBox1.GetItemCheckState(0) = CheckState.Checked Then
                            LoadCXFW()
                        End If
                        ProgressBar1.Value = 10
                        If CheckedListBox1.GetItemCheckState(1) = CheckState.Checked Then
                            LoadStdFiles()
                        End If
                        ProgressBar1.Value = 15
                        If CheckedListBox1.GetItemCheckState(2) = CheckState.Checked Then
                            UpdRegistry()
                            LoadProfile()
                        End If
                        ProgressBar1.Value = 20
                        If CheckedListBox1.GetItemCheckState(3) = CheckState.Checked Then
                            LoadStartFiles()
                        End If

                        ProgressBar1.Value = 25

                        ProgressBar1.Value = 30

                        If CheckedListBox1.GetItemCheckState(4) = CheckState.Checked Then
                            LoadCuFiles()
                        End If

                        ProgressBar1.Value = 35

                        If CheckedListBox1.GetItemCheckState(5) = CheckState.Checked Then
                            LoadCuStart()
                        End If

                        ProgressBar1.Value = 50
                        LMessage.Text = "Filer installerade, tryck Nästa"

                        ' The next step depends on boxes 6 and 7. Printers checked gives step 3,
                        ' and only fonts checked gives 5. With neither, InstStep stays 2, which
                        ' the last line of this case turns into 6. With both checked, step 4 moves
                        ' on to fonts after printers.
                        If CheckedListBox1.GetItemCheckState(6) = CheckState.Checked Then
                            LMessage.Text = "För skrivaristallation, tryck Nästa"
                            InstStep = 3
                        End If
                        ProgressBar1.Value = 55
                        If CheckedListBox1.GetItemCheckState(7) = CheckState.Checked Then
                            ' Printer steps take precedence; fonts are then reached from step 4.
                            If InstStep <> 3 Then
                                LMessage.Text = My.Settings.FontInstMsg1
                                InstStep = 5
                            End If
                        End If
                        ProgressBar1.Value = 60
                        ' InstStep is still 2 here only when neither printers nor fonts were
                        ' chosen.
                        If InstStep < 3 Then InstStep = 6
                    Case 3
                        LMessage.Text = "Manuell Printerinstallation"
                        InstStep = 4
                        ProgressBar1.Value = 65
                    Case 4
                        ' Only opens the Printers control panel for manual installation; nothing
                        ' is counted afterwards. CurBrlPrinter stays empty in this branch.
                        InstPrinters()
                        ProgressBar1.Value = 70
                        If CheckedListBox1.GetItemCheckState(7) = CheckState.Checked Then
                            LMessage.Text = My.Settings.FontInstMsg1
                            InstStep = 5
                        Else
                            InstStep = 6
                        End If
                    Case 5
                        InstFonts()
                        ProgressBar1.Value = 75
                        LMessage.Text = My.Settings.FontInstMsg2
                        InstStep = 6
                    Case 6
                        ' Box 8 gates the settings write; read-only flags are cleared afterwards
                        ' in either case.
                        If CheckedListBox1.GetItemCheckState(8) = CheckState.Checked Then
                            UpdCXSettings()
                        End If
                        LMessage.Text = "Sista steget klart, tryck Nästa"
                        ProgressBar1.Value = 80
                        InstStep = 7

                        RemoveWriteProtect()

                        ProgressBar1.Value = 85
                    Case 7
                        BtnCont1.Text = "&Avsluta"
                        LMessage.Text = My.Settings.FinishedMsg
                        TextBox1.Text = TextBox1.Text + CrLf + "Installationen klar "
                        If LoadError = True Then
                            ProgressBar1.Value = 90
                            TextBox1.Text = TextBox1.Text + "men med Fel" + CrLf
                        Else
                            ProgressBar1.Value = 100
                            TextBox1.Text = TextBox1.Text + "utan fel" + CrLf
                        End If

                        InstStep = 8
                    Case 8
                        Me.Close()
                        End
                End Select
            Case RBUninstall.Text
                Select Case InstStep
                    Case 0

                        LMessage.Text = My.Resources.UnInstMsg1
                        InstStep = 1
                    Case 1

                        LMessage.Text = My.Resources.UnInstMsg2
                        InstStep = 2
                    ' Removal order: the whole destination tree, the program template in Word's
                    ' startup folder, the cx start templates, the Quick Styles file, the registry
                    ' value, then the printers.
                    Case 2

                        RemoveWriteProtect()
                        UnLoadStdFiles()
                        ProgressBar1.Value = 20

                        UnloadCXFW()
                        ProgressBar1.Value = 40
                        UnLoadStartFiles()
                        ProgressBar1.Value = 60
                        UnLoadQuickFiles()
                        ProgressBar1.Value = 80

                        UnRegister()
                        ' Refills the list with all configured printer names, none checked, so
                        ' UnloadPrinters can match every name against the installed printers.
                        InitPrintList()
                        UnloadPrinters()

                        ProgressBar1.Value = 100

                        BtnCont1.Text = "&Avsluta"
                        LMessage.Text = My.Resources.UnInstDoneMsg
                        ' Jumps to 4; this branch has no step 3.
                        InstStep = 4
                    Case 4
                        Me.Close()
                        End
                End Select
            ' Reached when no radio button is checked; the wizard restarts at its opening step.
            Case Else
                LMessage.Text = "Välj alternativ Standard, Anpassad eller Avinstallera"
                InstStep = 0
        End Select
    End Sub
    ''' <summary>
    ''' Filled by GetWordParam at load; they stay unset when no Word instance could be created.
    ''' </summary>
    Private WordVersion As String
    Private WordName As String
    Private WordLanguage As Integer

    Private WordStartUpPath As String
    Private WordNormalTemplPath As String
    ''' <summary>
    ''' Updated by CheckWord on each continue press.
    ''' </summary>
    Private WordRunning As Boolean

    ''' <summary>
    ''' CurStdPrinter is Word's active printer at load, and CurBrlPrinter is the last printer
    ''' installed by AutoInstPrinters. UpdCXSettings writes each one only when it is non-empty.
    ''' </summary>
    Private CurStdPrinter As String = ""
    Private CurBrlPrinter As String = ""


    Private Sub GetWordParam()
        ' A separate Word instance is started only to read its version, paths and active printer,
        ' and it is quit right away. CheckWord later refuses to continue while any WINWORD process
        ' is running. Without Word the instance cannot be made, and WordName tells so.
        Dim WordApp As Word.Application
        Try
            WordApp = New Word.Application
        Catch ex As COMException
            WordName = "No Word found" : Exit Sub
        End Try


        ' The first two characters carry the major version, for example "15.0" gives "15" and the
        ' matching display name.
        WordVersion = WordApp.Version

        If Mid(WordVersion, 1, 2) = "11" Then WordName = "Word 2003"
        If Mid(WordVersion, 1, 2) = "12" Then WordName = "Word 2007"
        If Mid(WordVersion, 1, 2) = "13" Then WordName = "Word ?"
        If Mid(WordVersion, 1, 2) = "14" Then WordName = "Word 2010"
        If Mid(WordVersion, 1, 2) = "15" Then WordName = "Word 2013"
        If Mid(WordVersion, 1, 2) = "16" Then WordName = "Word 2016"
        If Mid(WordVersion, 1, 2) = "17" Then WordName = "Word 2019"
        ' Any other prefix, such as "9." from "9.0", yields the not-found name, although the paths
        ' and printer below are still read from the instance.
        If (Mid(WordVersion, 1, 2) <> "11") And (Mid(WordVersion, 1, 2) <> "12") And (Mid(WordVersion, 1, 2) <> "13") And (Mid(WordVersion, 1, 2) <> "14") And (Mid(WordVersion, 1, 2) <> "15") And (Mid(WordVersion, 1, 2) <> "16") And (Mid(WordVersion, 1, 2) <> "17") Then
            WordName = "No Word found"
        End If

        WordStartUpPath = WordApp.StartupPath
        WordNormalTemplPath = WordApp.NormalTemplate.Path
        ' Word's current printer is kept as the standard printer for the CX settings file.
        CurStdPrinter = WordApp.ActivePrinter

        ' Ends the helper instance before the user continues. A WINWORD process still alive when
        ' continue is pressed would make CheckWord refuse the step.
        WordApp.Quit()
        WordApp = Nothing

    End Sub

    Private Sub CheckWord()

        ' Any process named WINWORD counts, whatever instance or session started it.
        If System.Diagnostics.Process.GetProcessesByName("WINWORD").Length = 0 Then
            WordRunning = False
        Else
            WordRunning = True
        End If

    End Sub


    Private OSName As String
    Private OSPlatform As String
    Private OSVersion As String

    ''' <summary>
    ''' The font routines later parse OSVersion; its first three characters decide between the older
    ''' and newer font path.
    ''' </summary>
    Private Sub GetOSParam()

        OSName = My.Computer.Info.OSFullName
        OSPlatform = My.Computer.Info.OSPlatform
        OSVersion = My.Computer.Info.OSVersion

    End Sub


    Private Sub BtnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAbort.Click
        ' End after Close stops the process at once, so no further form events run.
        Me.Close()
        End
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
        End
    End Sub

    ''' <summary>
    ''' Copies the whole standard source tree into DestinPath, overwriting same-named files and
    ''' keeping any extra files already there. A missing source sets LoadError.
    ''' </summary>
    Private Sub LoadStdFiles()
        LoadLog = LoadLog + "Standardfiler..."
        If My.Computer.FileSystem.DirectoryExists(StdSourcePath) = True Then
            My.Computer.FileSystem.CopyDirectory(StdSourcePath, DestinPath, True)

            LoadLog = LoadLog + "OK" + CrLf
        Else
            TextBox1.Text = TextBox1.Text + "Standardfiler...Inga data i " + StdSourcePath + CrLf
            LoadLog = LoadLog + "Inga data i " + StdSourcePath + CrLf
            LoadError = True
        End If
    End Sub
    ''' <summary>
    ''' Copies the custom tree over the destination. When a cxfw.pro profile already exists, the
    ''' current root ini files are first parked in doc\ and put back after the copy, so existing ini
    ''' settings outlive same-named ini files from the custom tree. A missing custom folder is
    ''' logged but does not set LoadError.
    ''' </summary>
    Private Sub LoadCuFiles()
        LoadLog = LoadLog + "Custom filer..."
        If My.Computer.FileSystem.DirectoryExists(BasePath + CuSourcePath) = False Then
            TextBox1.Text = TextBox1.Text + "Custom filer...Inga data i " + CuSourcePath + CrLf
            LoadLog = LoadLog + "Inga data i " + CuSourcePath + CrLf

            Exit Sub

        ElseIf My.Computer.FileSystem.FileExists(DestinPath + "\cxfw.pro") Then
            LoadLog = LoadLog + "Profil finns redan" + CrLf

            ' Backup pass: every root ini file goes to doc\ with overwrite.
            xf = Dir(DestinPath + "*.ini", FileAttribute.Normal)
            Do While xf <> ""
                My.Computer.FileSystem.CopyFile(DestinPath + xf, DestinPath + "doc\" + xf, True)
                xf = Dir()
            Loop

            LoadLog = LoadLog + "Inifiles saved" + CrLf

            ' If the custom tree carries a doc folder with ini files, this copy replaces the
            ' backups too, and those custom versions are what the restore pass puts back.
            My.Computer.FileSystem.CopyDirectory(BasePath + CuSourcePath, DestinPath, True)

            ' Restore pass: every ini file now in doc\ is copied back to the root, including doc
            ' ini files that were there before the backup.
            xf = Dir(DestinPath + "doc\*.ini", FileAttribute.Normal)
            Do While xf <> ""
                My.Computer.FileSystem.CopyFile(DestinPath + "doc\" + xf, DestinPath + xf, True)
                xf = Dir()
            Loop

            LoadLog = LoadLog + "Inifiles retrieved" + CrLf


            LoadLog = LoadLog + "OK" + CrLf
        Else
            My.Computer.FileSystem.CopyDirectory(BasePath + CuSourcePath, DestinPath, True)

            LoadLog = LoadLog + "OK" + CrLf
        End If
    End Sub
    ''' <summary>
    ''' Only the update branch calls this, through box 2. It overwrites the destination profile with
    ''' the custom one when present and does nothing otherwise.
    ''' </summary>
    Private Sub LoadProfile()
        If My.Computer.FileSystem.FileExists(BasePath + CuSourcePath + "cxfw.pro") = True Then

            My.Computer.FileSystem.CopyFile(BasePath + CuSourcePath + "cxfw.pro", DestinPath + "cxfw.pro", True)

            LoadLog = LoadLog + "Profil Uppdaterad" + CrLf
        End If
    End Sub
    ''' <summary>
    ''' Custom start templates go to the same cx folder as the standard ones, so they replace
    ''' same-named standard templates when run after LoadStartFiles.
    ''' </summary>
    Private Sub LoadCuStart()
        LoadLog = LoadLog + "Custom Startmallar..."
        If My.Computer.FileSystem.DirectoryExists(BasePath + CuSourcePath + "start\") = True Then
            My.Computer.FileSystem.CopyDirectory(BasePath + CuSourcePath + "start\", WordNormalTemplPath + "\cx\", True)

            LoadLog = LoadLog + "OK" + CrLf
        Else
            TextBox1.Text = TextBox1.Text + "Custom Startmallar...Inga data i  " + StdSourcePath + CrLf
            LoadLog = LoadLog + "Inga data i  " + StdSourcePath + CrLf
        End If
    End Sub

    ''' <summary>
    ''' Places cxfw.dot in Word's startup folder, from which Word loads global templates when it
    ''' starts.
    ''' </summary>
    Private Sub LoadCXFW()
        LoadLog = LoadLog + "CXFW Program..."
        If My.Computer.FileSystem.DirectoryExists(StdSourcePath) = True Then
            My.Computer.FileSystem.CopyFile(StdSourcePath + "cxfw.dot", WordStartUpPath + "\cxfw.dot", True)

            LoadLog = LoadLog + "OK" + CrLf
        Else
            TextBox1.Text = TextBox1.Text + "CXFW Program...Inga data i " + StdSourcePath + CrLf
            LoadLog = LoadLog + "Inga data i " + StdSourcePath + CrLf
            LoadError = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the start subfolder into a cx folder under Word's template folder. A missing source
    ''' is logged without setting LoadError.
    ''' </summary>
    Private Sub LoadStartFiles()
        LoadLog = LoadLog + "Startmallar..."
        If My.Computer.FileSystem.DirectoryExists(StdSourcePath) = True Then
            My.Computer.FileSystem.CopyDirectory(StdSourcePath + "start\", WordNormalTemplPath + "\cx\", True)

            LoadLog = LoadLog + "OK" + CrLf
        Else
            LoadLog = LoadLog + "Inga data i  " + StdSourcePath + CrLf
            TextBox1.Text = TextBox1.Text + "Startmallar...Inga data i  " + StdSourcePath + CrLf
        End If
    End Sub

    Private Sub LoadQuickFiles()
        ' Quick Styles are copied only for versions above 11: "12.0" gives 12 and copies, while
        ' "11.0" gives 11 and skips.
        If Val(WordVersion) > 11 Then
            LoadLog = LoadLog + "Quick Styles..."
            If My.Computer.FileSystem.DirectoryExists(StdSourcePath) = True Then
                My.Computer.FileSystem.CopyFile(StdSourcePath + "dot\punkt.dotx", MSPath + QSPath + "punkt.dotx", True)


                LoadLog = LoadLog + "OK" + CrLf
            Else
                TextBox1.Text = TextBox1.Text + "Quick Styles...Inga data i  " + StdSourcePath + CrLf
                LoadLog = LoadLog + "Inga data i  " + StdSourcePath + CrLf
                LoadError = True
            End If
        End If
    End Sub
    Private QSPath As String = "Quickstyles\"
    Private MSPath As String
    ''' <summary>
    ''' Resets to Normal the attributes of files in the destination root and its cx, fmt, dot, lib,
    ''' start and doc folders, Word's cx template folder, cxfw.dot and punkt.dotx. Deeper subfolders
    ''' are not visited.
    ''' </summary>
    Private Sub RemoveWriteProtect()

        ' DestinPath ends with a backslash, so this lists the files directly in the root folder.
        xf = Dir(DestinPath, FileAttribute.Normal)
        Do While xf <> ""
            SetAttr(DestinPath + xf, FileAttribute.Normal)
            xf = Dir()
        Loop
        xf = Dir(DestinPath + "cx\", FileAttribute.Normal)
        Do While xf <> ""
            SetAttr(DestinPath + "cx\" + xf, FileAttribute.Normal)
            xf = Dir()
        Loop
        xf = Dir(DestinPath + "fmt\", FileAttribute.Normal)
        Do While xf <> ""
            SetAttr(DestinPath + "fmt\" + xf, FileAttribute.Normal)
            xf = Dir()
        Loop
        xf = Dir(DestinPath + "dot\", FileAttribute.Normal)
        Do While xf <> ""
            SetAttr(DestinPath + "dot\" + xf, FileAttribute.Normal)
            xf = Dir()
        Loop
        xf = Dir(DestinPath + "lib\", FileAttribute.Normal)
        Do While xf <> ""
            SetAttr(DestinPath + "lib\" + xf, FileAttribute.Normal)
            xf = Dir()
        Loop
        xf = Dir(DestinPath + "start\", FileAttribute.Normal)
        Do While xf <> ""
            SetAttr(DestinPath + "start\" + xf, FileAttribute.Normal)
            xf = Dir()
        Loop
        xf = Dir(DestinPath + "doc\", FileAttribute.Normal)
        Do While xf <> ""
            SetAttr(DestinPath + "doc\" + xf, FileAttribute.Normal)
            xf = Dir()
        Loop


        ' Word's own folders are included because the install copies templates there too.
        xf = Dir(WordNormalTemplPath + "\cx\", FileAttribute.Normal)
        Do While xf <> ""
            SetAttr(WordNormalTemplPath + "\cx\" + xf, FileAttribute.Normal)
            xf = Dir()
        Loop

        ' Single files are checked for existence first, because SetAttr raises an error on a
        ' missing file.
        If My.Computer.FileSystem.FileExists(WordStartUpPath + "\cxfw.dot") Then
            SetAttr(WordStartUpPath + "\cxfw.dot", FileAttribute.Normal)
        End If

        If My.Computer.FileSystem.FileExists(MSPath + QSPath + "punkt.dotx") Then
            SetAttr(MSPath + QSPath + "punkt.dotx", FileAttribute.Normal)
        End If

    End Sub

    ''' <summary>
    ''' Every printer loop overwrites SelectedPrinter, so it ends holding the last name processed.
    ''' </summary>
    Private SelectedPrinter As String
    Private SelectedPort As String
    Private pkInstalledPrinters As String
    Private PtrFound As Boolean = False
    ''' <summary>
    ''' Number of checked names found installed, compared with the checked count to decide PtrFound.
    ''' </summary>
    Private PtrCount As Integer
    Private PortCount As Integer

    ''' <summary>
    ''' j is the checked item's list position and picks the driver file. Checking items 1 and 10
    ''' runs printui /if with print\Basic.inf and print\Braillo.inf, each on port lpt1: with the
    ''' list caption as model name. Shell does not wait, so several installs may run at once.
    ''' </summary>
    Private Sub AutoInstPrinters()

        For i = 0 To CheckedListBox1.CheckedItems.Count - 1
            SelectedPrinter = CheckedListBox1.CheckedItems(i).ToString

            j = CheckedListBox1.CheckedIndices(i)
            Shell("rundll32 printui.dll PrintUIEntry /if /f """ + BasePath + "print\" + InfList(j) + ".inf"" /r ""lpt1:"" /m """ + SelectedPrinter + """", AppWinStyle.MaximizedFocus, False, -1)
            LoadLog = LoadLog + "Skrivare " + SelectedPrinter + CrLf
        Next
        ' Only the last checked printer is remembered for the settings file.
        CurBrlPrinter = SelectedPrinter

        CheckedListBox1.Hide()

    End Sub
    ''' <summary>
    ''' Counts name matches between the checked entries and the installed printers. For example,
    ''' three checked with two already installed gives PtrCount 2, so PtrFound stays False and
    ''' nothing opens. Once all three appear, printing preferences (/e) open for each one.
    ''' </summary>
    Public Sub AutoCheckPrinters()
        PtrFound = False
        PtrCount = 0
        For i = 0 To CheckedListBox1.CheckedItems.Count - 1
            SelectedPrinter = CheckedListBox1.CheckedItems(i).ToString
            ' The loop variable is the class field pkInstalledPrinters, not a local.
            For Each pkInstalledPrinters In PrinterSettings.InstalledPrinters
                If pkInstalledPrinters = SelectedPrinter Then
                    PtrCount = PtrCount + 1
                End If

            Next

        Next
        PtrFound = False
        If PtrCount = CheckedListBox1.CheckedItems.Count Then
            PtrFound = True

            For i = 0 To CheckedListBox1.CheckedItems.Count - 1
                SelectedPrinter = CheckedListBox1.CheckedItems(i).ToString
                Shell("rundll32 printui.dll PrintUIEntry /e /n """ + SelectedPrinter + """", AppWinStyle.MaximizedFocus, False, -1)
                LoadLog = LoadLog + "Skrivare " + SelectedPrinter + " checkad" + CrLf
            Next
        End If

    End Sub

    ''' <summary>
    ''' Opens the properties dialog (/p) for each checked printer; the user sets the port there.
    ''' </summary>
    Private Sub SelectPort()
        For i = 0 To CheckedListBox1.CheckedItems.Count - 1
            SelectedPrinter = CheckedListBox1.CheckedItems(i).ToString
            'rundll32 printui.dll PrintUIEntry /p /n "Brailler HP285 (BASIC) 1.0"
            Shell("rundll32 printui.dll PrintUIEntry /p /n """ + SelectedPrinter + """", AppWinStyle.MaximizedFocus, False, -1)
            LoadLog = LoadLog + "Skrivare " + SelectedPrinter + " checkad" + CrLf
        Next

    End Sub

    Private Sub InstPrinters()

        LoadLog = LoadLog + "Ctrl-panelen/skrivare öppnas" + CrLf
        LoadLog = LoadLog + "Installera skrivare och avsluta Ctrl-panelen" + CrLf
        ' Opens the control panel and returns at once; the log tells the user to install and close
        ' it.
        Shell("control.exe printers", AppWinStyle.MinimizedFocus, False, -1)

    End Sub

    ''' <summary>
    ''' Mid$(OSVersion, 1, 3) feeds Val: "5.1.2600" gives 5.1 and opens the Fonts control panel.
    ''' "6.1.7601" gives 6.1 and "10.0.19045" gives 10, and then each font file opens in its own
    ''' fontview window for the user to install.
    ''' </summary>
    Private Sub AutoInstFonts()

        If Val(Mid$(OSVersion, 1, 3)) < 6 Then
            'It is XP
            LoadLog = LoadLog + My.Settings.FontInstMsg3
            Shell("control.exe fonts", AppWinStyle.MinimizedFocus, False, -1)

        Else
            'its win 7

            xf = Dir(BasePath + "fonts\*.fon", FileAttribute.Normal)
            Do While xf <> ""
                Shell("fontview.exe """ + BasePath + "fonts\" + xf + """", AppWinStyle.NormalFocus, False, -1)
                xf = Dir()
            Loop

            ' "?tf" matches three-letter extensions ending in tf, such as ttf and otf.
            xf = Dir(BasePath + "fonts\*.?tf", FileAttribute.Normal)
            Do While xf <> ""
                Shell("fontview.exe """ + BasePath + "fonts\" + xf + """", AppWinStyle.NormalFocus, False, -1)
                xf = Dir()
            Loop

        End If
    End Sub
    Private Sub TestInstFonts()
    End Sub

    ''' <summary>
    ''' Uses the same version test as AutoInstFonts; here the newer branch only opens the fonts
    ''' folder in Explorer for manual installation.
    ''' </summary>
    Private Sub InstFonts()

        If Val(Mid$(OSVersion, 1, 3)) < 6 Then
            'It is XP
            LoadLog = LoadLog + My.Settings.FontInstMsg3
            Shell("control.exe fonts", AppWinStyle.MinimizedFocus, False, -1)
        Else
            'its win7

            LoadLog = LoadLog + My.Settings.FontInstMsg4
            Shell("explorer.exe """ + BasePath + "fonts""", AppWinStyle.NormalNoFocus, False, -1)

        End If
    End Sub
    Private HKEY As String = "HKEY_CURRENT_USER"
    Private Lang As Integer = 46
    Private LangStr As String
    ''' <summary>
    ''' Written to the registry as inifileloc and also used by UpdCXSettings to find cxfw.pro and
    ''' the settings file.
    ''' </summary>
    Private IniFileLoc As String = "C:\CXFW"


    ''' <summary>
    ''' Debug builds only show a message box, while release builds set inifileloc under the current
    ''' user's software key. Either way the log records OK.
    ''' </summary>
    Private Sub UpdRegistry()
        LoadLog = LoadLog + "Registret..."
#If CONFIG = "Debug" Then
                MsgBox("Skulle ha updaterat registret")
#Else
        My.Computer.Registry.SetValue(HKEY + "\Software\ValdaVia\CXFW\cxsetup", "inifileloc", IniFileLoc)
#End If
        LoadLog = LoadLog + "updaterat OK" + CrLf
    End Sub

    ''' <summary>
    ''' Loop counters and scratch strings are class fields, so their values are shared between
    ''' routines rather than local to each loop.
    ''' </summary>
    Private i As Integer
    Private j As Integer
    Private s As String
    Private t As String
    Dim SettingsFile As String
    ''' <summary>
    ''' Reads the settings file name from Settingsfile in the Profile section of cxfw.pro, then
    ''' writes StdPtr and BraPtr1 in the Printers section of that file in the same folder.
    ''' </summary>
    Private Sub UpdCXSettings()
        LoadLog = LoadLog + "CX inställningar..." + CrLf
        ' The buffer holds 33 spaces, and the call may write up to 30 characters into it, ending
        ' with a terminating NUL.
        SettingsFile = "                                 "
        GetPrivateProfileString("Profile", "Settingsfile", "", SettingsFile, 30, IniFileLoc + "\cxfw.pro")
        ' A leading space or NUL means no settings file name came back from the profile, so neither
        ' printer is written.
        If Mid$(SettingsFile, 1, 1) = " " Or Mid$(SettingsFile, 1, 1) = vbNullChar Then
            'Zeroprofile
            Exit Sub
        End If

        ' In the update branch CurBrlPrinter is never set, so only StdPtr is written there.
        If CurStdPrinter <> "" Then
            WritePrivateProfileString("Printers", "StdPtr", CurStdPrinter, IniFileLoc + "\" + SettingsFile)
            LoadLog = LoadLog + "Standardskrivare " + CurStdPrinter + CrLf

        End If

        If CurBrlPrinter <> "" Then
            WritePrivateProfileString("Printers", "BraPtr1", CurBrlPrinter, IniFileLoc + "\" + SettingsFile)
            LoadLog = LoadLog + "Punktskrivare " + CurBrlPrinter + CrLf

        End If
    End Sub

    ''' <summary>
    ''' Deletes DestinPath with everything in it, including user ini files and the doc backups.
    ''' </summary>
    Private Sub UnLoadStdFiles()
        LoadLog = LoadLog + "CXFW area..."
        If My.Computer.FileSystem.DirectoryExists(DestinPath) = True Then
            My.Computer.FileSystem.DeleteDirectory(DestinPath, FileIO.DeleteDirectoryOption.DeleteAllContents)

            LoadLog = LoadLog + "OK" + CrLf
        Else
            TextBox1.Text = TextBox1.Text + "Quick Styles...Inga data i " + DestinPath + CrLf
            LoadLog = LoadLog + "Inga data i " + DestinPath + CrLf
            UnLoadError = True
        End If
    End Sub

    ''' <summary>
    ''' Removes cxfw.dot from Word's startup folder; its absence is logged and sets UnLoadError.
    ''' </summary>
    Private Sub UnloadCXFW()
        LoadLog = LoadLog + "CXFW Program..."
        If My.Computer.FileSystem.FileExists(WordStartUpPath + "\cxfw.dot") = True Then
            My.Computer.FileSystem.DeleteFile(WordStartUpPath + "\cxfw.dot")

            LoadLog = LoadLog + "OK" + CrLf
        Else
            TextBox1.Text = TextBox1.Text + "CXFW Program...Ingen CXFW i " + WordStartUpPath + CrLf
            LoadLog = LoadLog + "Ingen CXFW i " + WordStartUpPath + CrLf
            UnLoadError = True
        End If
    End Sub

    Private Sub UnLoadStartFiles()
        LoadLog = LoadLog + "Startmallar..."
        ' Deletes the whole cx template folder, including the custom start templates.
        If My.Computer.FileSystem.DirectoryExists(WordNormalTemplPath + "\cx") = True Then
            My.Computer.FileSystem.DeleteDirectory(WordNormalTemplPath + "\cx\", FileIO.DeleteDirectoryOption.DeleteAllContents)

            LoadLog = LoadLog + "OK" + CrLf
        Else
            TextBox1.Text = TextBox1.Text + "Startmallar...Inga data i  " + StdSourcePath + CrLf
            LoadLog = LoadLog + "Inga data i  " + StdSourcePath + CrLf
        End If
    End Sub

    Private Sub UnLoadQuickFiles()
        ' Uses the same version gate as LoadQuickFiles, so versions up to 11 have nothing to
        ' remove.
        If Val(WordVersion) > 11 Then
            LoadLog = LoadLog + "Quick Styles..."
            If My.Computer.FileSystem.FileExists(MSPath + QSPath + "punkt.dotx") = True Then
                My.Computer.FileSystem.DeleteFile(MSPath + QSPath + "punkt.dotx")

                LoadLog = LoadLog + "OK" + CrLf
            Else
                LoadLog = LoadLog + "Inga data i  " + MSPath + QSPath + CrLf
                TextBox1.Text = TextBox1.Text + "Quick Styles...Inga data i  " + MSPath + QSPath + CrLf
                LoadError = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Sets inifileloc to an empty string rather than removing the value; debug builds only show a
    ''' message.
    ''' </summary>
    Private Sub UnRegister()
        LoadLog = LoadLog + "Registret..."
#If CONFIG = "Debug" Then
                MsgBox("Skulle ha tagit bot konfigurationen")

#Else
        My.Computer.Registry.SetValue(HKEY + "\Software\ValdaVia\CXFW\cxsetup", "inifileloc", "")
#End If
    End Sub

    ''' <summary>
    ''' Walks every list entry, not only checked ones. For each name found installed, it starts a
    ''' printui /dl delete without waiting.
    ''' </summary>
    Private Sub UnloadPrinters()
        LoadLog = LoadLog + "Avinstallerade skrivare:" + CrLf

        PtrFound = False
        PtrCount = 0
        For i = 0 To CheckedListBox1.Items.Count - 1
            SelectedPrinter = CheckedListBox1.Items(i).ToString
            For Each pkInstalledPrinters In PrinterSettings.InstalledPrinters
                If pkInstalledPrinters = SelectedPrinter Then
                    Shell("rundll32 printui.dll PrintUIEntry /dl /n """ + SelectedPrinter + """", AppWinStyle.MaximizedFocus, False, -1)
                    LoadLog = LoadLog + SelectedPrinter + CrLf
                    PtrCount = PtrCount + 1
                End If

            Next

        Next
        ' After InitPrintList no item is checked, so PtrFound becomes True only when no printer
        ' matched, and the loop below has no entries.
        PtrFound = False
        If PtrCount = CheckedListBox1.CheckedItems.Count Then
            PtrFound = True

            For i = 0 To CheckedListBox1.CheckedItems.Count - 1
                SelectedPrinter = CheckedListBox1.CheckedItems(i).ToString
                Shell("rundll32 printui.dll PrintUIEntry /e /n """ + SelectedPrinter + """", AppWinStyle.MaximizedFocus, False, -1)
                LoadLog = LoadLog + "Skrivare " + SelectedPrinter + " checkad" + CrLf
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only the standard source changes; the custom, font and print sources stay under BasePath.
    ''' </summary>
    Private Sub SourceToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SourceToolStripMenuItem.Click
        If FolderBrowserDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        StdSourcePath = FolderBrowserDialog1.SelectedPath + "\"
        LSPath.Text = StdSourcePath
    End Sub

    Private Sub AboutCXToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutCXToolStripMenuItem.Click
        AboutBoxCXSetup.Show()

    End Sub


    Private Sub BtnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnShow.Click
        TextBox1.Text = "Wordinforamtion" + CrLf
        PathInfo = "Words sökvägar" + CrLf
        PathInfo = PathInfo + "CXFW.dot (Programmet): "
        PathInfo = PathInfo + WordStartUpPath + CrLf

        PathInfo = PathInfo + "CX Mallar: "
        PathInfo = PathInfo + WordNormalTemplPath + "\cx" + CrLf

        ' Recomputes MSPath exactly as Load does, so the shown Quick Styles path matches the one
        ' the copy routines use.
        MSPath = WordNormalTemplPath
        s = ""
        If MSPath <> "" Then
            While (s <> "\")
                MSPath = Mid$(MSPath, 1, MSPath.Length - 1)
                s = Mid$(MSPath, MSPath.Length, 1)
            End While
        End If

        PathInfo = PathInfo + "Quickstyles Mallar: "
        PathInfo = PathInfo + MSPath + QSPath + CrLf

        TextBox1.Text = TextBox1.Text + PathInfo

        If InstType = RBUninstall.Text Then
            TextBox1.Text = TextBox1.Text + CrLf + "Avinstallationsinfo" + CrLf
        Else
            TextBox1.Text = TextBox1.Text + CrLf + "Installationsinfo" + CrLf
        End If


        ' LoadLog holds every step's entries for this run, in the order the steps ran.
        TextBox1.Text = TextBox1.Text + LoadLog
    End Sub
    Public Const Cr = Chr(13)

    Public Const Lf = Chr(10)
    ''' <summary>
    ''' Carriage return plus line feed, the line break the multiline text box shows.
    ''' </summary>
    Public Const CrLf As String = Cr + Lf

    ''' <summary>
    ''' Only updates the hint; the branch is read from the buttons when continue is pressed.
    ''' </summary>
    Private Sub RBInstall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBInstall.CheckedChanged
        LMessage.Text = "Standard vald, tryck nästa"
    End Sub

    Private Sub RBUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBUpdate.CheckedChanged
        LMessage.Text = "Anpassad vald, tryck nästa"
    End Sub

    Private Sub RBUninstall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBUninstall.CheckedChanged
        LMessage.Text = "Avinstallera vald, tryck nästa"
    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    Private Sub LSPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LSPath.Click

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
