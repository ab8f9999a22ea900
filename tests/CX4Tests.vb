Imports System.Text

Public Class CX4Tests
    Implements IDisposable

    ''' <summary>
    ''' Code page 28591 maps each character 0-255 to the byte of the same value, so the bytes that
    ''' LoadTable and LoadBlock parse are exactly the characters written here, including the ChrW(1)
    ''' used to trigger a character error.
    ''' </summary>
    Private Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "cx4tests")
    Private ReadOnly Form As New CX4.CX4

    Public Sub New()
        ' Deleting and recreating the folder gives each test an empty table set, input and output,
        ' whatever an earlier test left behind.
        If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
        Directory.CreateDirectory(Dir)
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
    End Sub

    ''' <summary>Writes the table set "t" from pairs of extension and text.</summary>
    Private Sub WriteTables(ByVal ParamArray tables As String())
        ' Arguments come in pairs of extension and file text, so an odd count would index past the
        ' end on the last pair.
        For i = 0 To tables.Length - 1 Step 2
            File.WriteAllBytes(Path.Combine(Dir, "t." & tables(i)), Latin1.GetBytes(tables(i + 1)))
        Next
    End Sub

    ''' <summary>A block of 256 values as "0xx" hex bytes, ended by "*".</summary>
    Private Shared Function Block(ByVal value As Func(Of Integer, Integer)) As String
        ' Each value becomes "0" plus two lowercase hex digits, the hex-byte command of LoadBlock.
        ' The final "*" adds a Cod, EoT pair, so 256 values give 258 positions and LoadBlock's
        ' minus 2 leaves exactly 256. A value above FFh would print more digits and break the
        ' format.
        Return String.Join(" ", Enumerable.Range(0, 256).Select(Function(v) "0" & value(v).ToString("x2"))) & " *" & vbLf
    End Function

    ''' <summary>Writes the tables, then Load Table asks for the set, which is picked in the dialog.</summary>
    Private Sub Load(ByVal ParamArray tables As String())
        WriteTables(tables)
        ' The first pair's file is the one picked. Test 757 shows the set is then named by that
        ' path without its extension, so every file of the set must share the name "t".
        Dialogs.Answer(Path.Combine(Dir, "t." & tables(0)), AddressOf Form.BtnLdTable.PerformClick)
    End Sub

    ''' <summary>Runs the conversion on the input and gives the destination without its trailing zero bytes.</summary>
    Private Function Run(ByVal input As String) As String
        File.WriteAllBytes(Path.Combine(Dir, "in.txt"), Latin1.GetBytes(input))
        Form.SourceBox.Text = Path.Combine(Dir, "in.txt")
        Form.DestinBox.Text = Path.Combine(Dir, "out.txt")
        Form.BtnRun.PerformClick()
        ' The written file can carry zero bytes after the converted text (test 728 checks them),
        ' so they are trimmed before the comparison.
        Return Latin1.GetString(File.ReadAllBytes(Path.Combine(Dir, "out.txt"))).TrimEnd(ChrW(0))
    End Function

    ''' <summary>Starts CX4.exe as a user does and waits until it has closed by itself.</summary>
    Private Shared Sub RunCX4(ByVal ParamArray args As String())
        ' The exe path is quoted so that spaces in it survive. The arguments are joined unquoted,
        ' so each one must be free of spaces.
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CX4.exe") & """ " & String.Join(" ", args))
        info.UseShellExecute = False
        Using p As Process = Process.Start(info)
            Assert.True(p.WaitForExit(60000), "CX4 did not close by itself")
            ' A nonzero exit code fails the test even when the process did close within the
            ' minute.
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub StartShowsExpiryAndInitialInputMap()
        Assert.Equal("Utgår " & Format(#5/1/2021#, "MMM yyyy"), Form.ToolStripTextBox1.Text)
        ' CheckValidity stores DateTime.Compare(ExpireDate, now), so a value below 1 means the
        ' expiry is not later than the current time.
        Assert.True(Form.CXValid < 1)
        Form.RBTabT.Checked = True
        Form.BtnShowTbl.PerformClick()
        Assert.Contains("[2][4][2]", Form.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub CommandLineRunsConvertsAndClosesButLoadsNoTablesAfterExpiry()
        WriteTables("ta", "'Hello'/'Bye'." & vbLf & "*" & vbLf)
        Dim source As String = Path.Combine(Dir, "in.txt")
        File.WriteAllText(source, "Hello, World")
        ' The arguments name the table set, source and destination and then add "r" and "e". The
        ' process must close by itself within RunCX4's time limit.
        RunCX4("l:" & Path.Combine(Dir, "t"), "s:" & source, "d:" & Path.Combine(Dir, "out.bin"), "r", "e")
        Dim output As Byte() = File.ReadAllBytes(Path.Combine(Dir, "out.bin"))
        ' The rule turns Hello into Bye, so unchanged text shows that no table took part in the
        ' run.
        Assert.Equal("Hello, World", Encoding.ASCII.GetString(output, 0, 12))
        Assert.All(output.Skip(12), Sub(b) Assert.Equal(0, CInt(b)))
        ' With only a source given, the test expects a destination named after the source plus
        ' ".000".
        RunCX4("s:" & source, "r", "e")
        Assert.True(File.Exists(source & ".000"))
    End Sub

    <Fact>
    Public Sub SourceDialogFillsSourceAndDestination()
        File.WriteAllText(Path.Combine(Dir, "in.txt"), "x")
        Dialogs.Answer(Path.Combine(Dir, "in.txt"), AddressOf Form.BtnSource.PerformClick)
        Assert.Equal(Path.Combine(Dir, "in.txt"), Form.SourceBox.Text)
        Assert.Equal(Path.Combine(Dir, "in.000"), Form.DestinBox.Text)
        ' Cancelling the table-name dialog must leave the table box empty, since no set was named.
        Dialogs.Answer(Nothing, AddressOf Form.TableNameToolStripMenuItem.PerformClick, cancel:=True)
        Assert.Equal("", Form.ConvStepAtoGBox.Text)
    End Sub

    <Fact>
    Public Sub DestinationDialogFillsDestination()
        Dialogs.Answer(Path.Combine(Dir, "out.bin"), AddressOf Form.DestinationToolStripMenuItem.PerformClick)
        Assert.Equal(Path.Combine(Dir, "out.bin"), Form.DestinBox.Text)
        Form.DestinBox.Text = Path.Combine(Dir, "typed.bin")
        ' Two cancelled dialogs in a row must keep the path typed by hand.
        Dialogs.Answer(Nothing, AddressOf Form.DestinationToolStripMenuItem.PerformClick, cancel:=True)
        Dialogs.Answer(Nothing, AddressOf Form.BtnDestin.PerformClick, cancel:=True)
        Assert.Equal(Path.Combine(Dir, "typed.bin"), Form.DestinBox.Text)
    End Sub

    <Fact>
    Public Sub TableNameDialogShowsSetWithoutExtension()
        WriteTables("ta", "*" & vbLf)
        Dialogs.Answer(Path.Combine(Dir, "t.ta"), AddressOf Form.TableNameToolStripMenuItem.PerformClick)
        Assert.Equal(Path.Combine(Dir, "t"), Form.ConvStepAtoGBox.Text)
        Dialogs.Answer(Nothing, AddressOf Form.BtnSource.PerformClick, cancel:=True)
        ' A cancelled source dialog fills neither the source box nor the destination box.
        Assert.Equal("", Form.SourceBox.Text & Form.DestinBox.Text)
    End Sub

    <Fact>
    Public Sub LoadAsksForSetAndLoadsBlocksAndTables()
        ' Each file's last line is a comment with no line end.
        WriteTables("tr", Block(Function(v) 0) & "; rules", "ta", "'a'/'b'." & vbLf & "*" & vbLf & "; end")
        ' The comment loop stops at TableBuffer.Length as well as at LF, so a closing comment
        ' without a line end still loads cleanly.
        Dialogs.Answer(Path.Combine(Dir, "t.ta"), AddressOf Form.LoadTablesToolStripMenuItem.PerformClick)
        Assert.Equal("Loading...OK", Form.TextBox1.Text)
        ' The block's 256 values pass LoadBlock's exactly-256 count check.
        Assert.Equal("256", Form.TxTabRSz.Text)
        ' 'a' gives 1 byte, '/' a Cod, EoS pair, 'b' 1, '.' a Cod, EoL pair and '*' a Cod, EoT
        ' pair: 1 + 2 + 1 + 2 + 2 = 8.
        Assert.Equal("8", Form.TxTabASz.Text)
        Assert.True(Form.CheckBoxA.Checked)
        ' With no .tb file, LoadTable leaves CurTblLd False, so CheckBoxB is disabled and cleared.
        Assert.False(Form.CheckBoxB.Checked)
        ' Only files that loaded are listed, in load order: the block tables first, then the rule
        ' tables A to H.
        Assert.Equal({Path.Combine(Dir, "t.tr"), Path.Combine(Dir, "t.ta")}, Form.ConvStepAtoGBox.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub RunMenuConvertsAndShowsOutput()
        Load("ta", "'a'/'b'." & vbLf & "*" & vbLf)
        File.WriteAllText(Path.Combine(Dir, "in.txt"), "cat")
        Form.SourceBox.Text = Path.Combine(Dir, "in.txt")
        Form.DestinBox.Text = Path.Combine(Dir, "out.txt")
        Form.FileToolStripMenuItem.PerformClick()
        ' Only the 'a' in "cat" matches the rule, so the rest passes through unchanged.
        Assert.StartsWith("cbt", Form.TextBox1.Text)
        Assert.StartsWith("cbt", File.ReadAllText(Path.Combine(Dir, "out.txt")))
    End Sub

    <Fact>
    Public Sub ShowTableListsLoadedTableOrNone()
        Form.RBTabR.Checked = True
        Form.BtnShowTbl.PerformClick()
        ' Before any load, the R table is reported as not loaded.
        Assert.Equal("No Table Loaded", Form.TextBox1.Text)
        Load("ta", "'a'/'b'." & vbLf & "*" & vbLf)
        Form.RBTabA.Checked = True
        Form.BtnShowTbl.PerformClick()
        Assert.Equal("a[FFfd]b[FFfc]" & vbCrLf & "[FFfe][0]", Form.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub ShowBufferListsStageByBlockOrNoData()
        ' Rules byte 16 asks for an unframed input; table A drops every byte, leaving B empty.
        Load("tr", Block(Function(v) If(v = 16, 1, 0)), "ta", "+j/-x." & vbLf & "*" & vbLf)
        Run("ab")
        Form.RBTabI.Checked = True
        Form.ShowBufer.PerformClick()
        Assert.Equal("ab[0]", Form.TextBox1.Text)
        Form.RBTabB.Checked = True
        Form.ShowBufer.PerformClick()
        Assert.Equal("No data in buffer", Form.TextBox1.Text)
        Form.RBTabI.Checked = True
        Form.NumericUpDown1.Value = 1
        Form.ShowBufer.PerformClick()
        ' Setting NumericUpDown1 to 1 changes what ShowBufer lists for stage I, and this test
        ' expects nothing at all.
        Assert.Equal("", Form.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub SearchSelectsEachMatchInTurnAndNothingWhenNoneIsLeft()
        Form.TextBox1.Text = "one two one"
        Form.TBSearch.Text = "one"
        Dim starts As New List(Of Integer)
        ' First click: SearchStart goes from 0 to 1 and InStr hits at 1, so SelectionStart is 0.
        ' Second click: the search starts at 2 and hits at 9, so SelectionStart is 8.
        For n = 1 To 2
            Form.BtnSearch.PerformClick()
            starts.Add(Form.TextBox1.SelectionStart)
        Next
        Assert.Equal({0, 8}, starts)
        Assert.Equal(3, Form.TextBox1.SelectionLength)
        ' The third click starts at 10, finds nothing and resets SearchStart to 0 with an empty
        ' selection.
        Form.BtnSearch.PerformClick()
        Assert.Equal(0, Form.TextBox1.SelectionLength)
        ' After the reset the search starts at 1 again and reselects the first "one".
        Form.BtnSearch.PerformClick()
        Assert.Equal({0, 3}, {Form.TextBox1.SelectionStart, Form.TextBox1.SelectionLength})
        ' Changing TBSearch fires TextChanged, which sets SearchStart back to 0. "three" never
        ' occurs, so the selection is emptied.
        Form.TBSearch.Text = "three"
        Form.BtnSearch.PerformClick()
        Assert.Equal(0, Form.TextBox1.SelectionLength)
    End Sub

    <Fact>
    Public Sub AboutOpensAboutBox()
        Form.AboutCXToolStripMenuItem.PerformClick()
        ' Single fails the test unless exactly one about box is open.
        Dim about As Form = Application.OpenForms.OfType(Of CX4.AboutBoxCX).Single()
        Assert.True(about.Visible)
        about.Close()
    End Sub

    <Fact>
    Public Sub CloseClosesTheWindow()
        Form.CloseToolStripMenuItem.PerformClick()
        ' The close menu item must dispose the form, not merely hide it.
        Assert.True(Form.IsDisposed)
    End Sub

    <Fact>
    Public Sub BlockErrorsNameTheirTableAndLine()
        Load("tr", "000 001 *" & vbLf, "tt", vbLf & vbLf & "Z" & vbLf)
        Assert.Contains("Table R line number  2 : Count error, not 256", Form.TextBox1.Text)
        Assert.Contains("Table T line number  3 : Code error", Form.TextBox1.Text)
        Assert.DoesNotContain("OK", Form.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub RuleErrorsNameTheirTableLineAndMessage()
        Load("ta", "'a'/'b' M1." & vbLf & "*", "tb", "'a' O/'b'.", "tc", ":X1", "td", "'#'Q9:5#32 /'b'.",
             "te", vbLf & "'a'/0zz.", "tf", "P300 /'b'.", "tg", "'a" & ChrW(1) & "'/'b'.", "th", "'a'/'b'." & vbLf & "Z")
        Dim text As String = Form.TextBox1.Text
        Assert.Contains("Table A line number  1 : Left Seq only", text)
        Assert.Contains("Table B line number  1 : Right Seq only", text)
        Assert.Contains("Table C line number  1 : Table number error", text)
        Assert.Contains("Table D line number  1 : Q number must be max 8", text)
        Assert.Contains("Table E line number  2 : Hex number error", text)
        Assert.Contains("Table F line number  1 : Byte number error", text)
        Assert.Contains("Table G line number  1 : Character error", text)
        Assert.Contains("Table H line number  2 : Code error", text)
        ' Table A failed, so LoadTables disables and clears its check box.
        Assert.False(Form.CheckBoxA.Checked)
    End Sub

    <Fact>
    Public Sub LiteralsMatchCaseOnlyWhenRulesAskForCaseIndependence()
        Load("ta", "'ab'/'X'." & vbLf & "*" & vbLf)
        ' Without the R block only the exact lowercase "ab" matches the rule.
        Assert.Equal("X AB Ab", Run("ab AB Ab"))
        Load("ta", "'ab'/'X'." & vbLf & "*" & vbLf, "tr", Block(Function(v) If(v = 33, 1, 0)))
        ' With byte 33 of the R block set to 1, the same rule matches "ab", "AB" and "Ab".
        Assert.Equal("X X X", Run("ab AB Ab"))
    End Sub

    <Theory>
    <InlineData("+l/+u." & vbLf & "+n/-x.", "a1B", "AB")>
    <InlineData("'<'-n/'#'.", "<a<1", "#<1")>
    <InlineData("I'ab'/'X'.", "aB ab AB", "X X X")>
    <InlineData("'a'X32 /'b'.", "a  c", "bc")>
    <InlineData("'<'K=+a /'['K=+u']'.", "<ab1", "[AB]1")>
    <InlineData("'<'K=-a /'['K=+n']'.", "<12x", "[12]x")>
    <InlineData("'#'Q1:3#32 /'{'Q1 '}'.", "#abcd e", "{abc}d e")>
    <InlineData("'#'R1:3#32 /R1:3#0 '|'.", "#ab c", "ab| c")>
    <InlineData("P5 L5=97 /'A'.", "abc", "Abc")>
    <InlineData("'x'/L1:66 P1 L1+1 P1 .", "x", "BC")>
    <InlineData("'x'M5 /'Y'." & vbLf & "P5 /P5.", "axabxb", "aYbY")>
    <InlineData("'x'/L1=1 'yes' O 'no'.", "x", "no")>
    <InlineData("'a'('b')/'A'.", "abac", "Abac")>
    <InlineData("'b'\=+u /'v'.", "Ab ab", "Av ab")>
    <InlineData("'b'\=97 /'v'.", "ab Ab", "av Ab")>
    <InlineData("'s'/T1 'S'." & vbLf & "'a'/'1'." & vbLf & ":T1" & vbLf & "'a'/'2'.", "asa", "1S2")>
    <InlineData("'#'P1 /H1 .", "#A", "41")>
    Public Sub RuleCommandsConvert(ByVal rules As String, ByVal input As String, ByVal expected As String)
        ' The "*" line ends every rule set. The next assertion requires that no load reported an
        ' error, so only the loading message and OK are shown.
        Load("ta", rules & vbLf & "*" & vbLf)
        Assert.Equal("Loading...OK", Form.TextBox1.Text)
        ' For example, with "'#'Q1:3#32" the maximum length of 3 takes "abc" from "#abcd e", and
        ' the right sequence wraps it as "{abc}".
        Assert.Equal(expected, Run(input))
    End Sub

    <Fact>
    Public Sub InputMapThenActiveStagesRunInTurn()
        Load("ti", Block(Function(v) If(v = AscW("x"), 0, v)), "ta", "'a'/'b'." & vbLf & "*", "tb", "'b'/'c'." & vbLf & "*", "td", "'c'/'d'." & vbLf & "*")
        Assert.Equal("d", Run("xax"))
        Form.CheckBoxD.Checked = False
        ' Unchecking CheckBoxD leaves stage D out of the run, so the result stops at B's "c".
        Assert.Equal("c", Run("xax"))
    End Sub

End Class
