' Converts a source file into a destination file by passing its bytes through a chain of buffers,
' and holds the helpers that parse table text plus a debug viewer for loaded tables. RunConverter
' reads the file into InputBytes and maps it through InpTab into BufI. It then hands the data on
' stage by stage, from BufI through BufA to BufH and finally BufO. A stage either copies its
' input, or, when its checkbox is set, stages its table in the shared TabX, BufX, TabXIdxArr,
' CurCells and CurTabNr fields and takes the result of Conv from BufY. The Ld helpers share the
' cursor CurLBufPos into TableBuffer and the write position CurTablePos into CurTab, and report
' problems through DspErrMsg and LoadErrorFlag rather than by throwing.
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.IO
Imports VB = Microsoft.VisualBasic

Partial Public Class CX4
    Inherits System.Windows.Forms.Form

#Region "Load Vertical List from a File"
    '*****************************************************************************
    '*
    '*     Load VL  SUBROUTINE
    '*
    '*****************************************************************************

    '--------------- Load HEX to Byte subroutine ------------------

    Private Sub LdHexToByte()
        ' Reads the two characters at the cursor as one hex pair; for example '3' and 'F' give
        ' "3F", which Convert.ToByte with base 16 turns into 63.
        s = Chr(TableBuffer(CurLBufPos)) & Chr(TableBuffer(CurLBufPos + 1))
        ' Any exception from the conversion, such as a character outside 0-9 and A-F, jumps to
        ' ldhexerr; that path then falls through into ldhexend, so a result is still stored.
        On Error GoTo ldhexerr
        z = Convert.ToByte(s, 16)
        GoTo ldhexend
ldhexerr:
        ErrMsg = "Hex number error"
        DspErrMsg()
        LoadErrorFlag = True
ldhexend:
        LdHexToByteRes = z
        ' The cursor moves by one only, so it ends on the second hex digit rather than past it.
        CurLBufPos = CurLBufPos + 1
    End Sub

    '--------------- Load NUM to Byte subroutine ------------------

    Private Sub LdNumToByte()
        ' i ends as the number of characters to step past and z as the parsed value; both start at
        ' zero, so a parse that finds no digit stores 0 and leaves the cursor where it was.
        i = 0 : z = 0
        x = TableBuffer(CurLBufPos)
        If x = AscW("h") Or x = AscW("H") Then
            ''
            '' Deal with Hex numbers --------------------------------
            s = Chr(TableBuffer(CurLBufPos + 1)) & Chr(TableBuffer(CurLBufPos + 2))
            ' Once armed, this handler stays active for the rest of the routine, so later errors
            ' also land at ldnumerr.
            On Error GoTo ldnumerr
            z = Convert.ToByte(s, 16)
            ' For example h41 gives 65, and i = 3 moves the cursor past the prefix and both
            ' digits.
            i = i + 3 : GoTo ldnumend
            ''
        ElseIf x = &H27 Then
            ''
            '' Deal with Ascii Value Chars ---------------------------
            z = TableBuffer(CurLBufPos + 2)
            ' &H27 is the apostrophe: a quoted character such as 'A' must have its closing quote
            ' two places on, or it is an error; the value stored is the code between the quotes,
            ' 65 here.
            If z <> &H27 Then GoTo ldnumerr
            z = TableBuffer(CurLBufPos + 1)
            ' The cursor moves by two while i stays 0, so it ends on the closing quote.
            CurLBufPos = CurLBufPos + 2 : GoTo ldnumend
            ''
        End If
        ''
        '' Deal with Decimal Numbers ----------------------------------
        For i = 0 To 2
            ' Up to three decimal digits are read; the loop stops at the first byte outside '0' to
            ' '9' (48 to 57), leaving i as the digit count, or 3 when all three are digits.
            x = TableBuffer(CurLBufPos + i)
            '' if not within the range 30 to 39 then exit for/next
            If (x < 48) Or (x > 57) Then Exit For
            ' Masking with 15 keeps the low nibble, which for ASCII '0' to '9' is the digit value
            ' 0 to 9.
            x = x And 15
            If i = 0 Then z = z + x
            If i = 1 Then z = z * 10 + x
            ' The handler is armed just before the third digit, the only step where the value can
            ' pass 99; for example 255 builds 2, then 25, then 255, and any error this step raises
            ' goes to ldnumerr.
            On Error GoTo ldnumerr
            If i = 2 Then z = z * 10 + x
        Next
        ' i = 0 means the cursor was not on a digit, an h prefix or a quote, which is an error; i
        ' above 3 cannot come out of the loop.
        If i < 1 Or i > 3 Then GoTo ldnumerr
        GoTo ldnumend
        '
ldnumerr:
        ' Errors are reported and flagged but not thrown; control falls into ldnumend, so a value
        ' is still written to CurTab and the cursor still advances by i.
        ErrMsg = "Byte number error"
        DspErrMsg()
        LoadErrorFlag = True
ldnumend:
        ' The result goes to LdValToByteRes as well as into the next CurTab cell, which
        ' CurTablePos then moves past.
        LdValToByteRes = z
        CurTab(CurTablePos) = z : CurTablePos = CurTablePos + 1
        CurLBufPos = CurLBufPos + i
    End Sub

    ''' <summary>
    ''' Parses one value as LdNumToByte does, with two additions: an m or M prefix, and an extra Cod
    ''' byte ahead of a hex value equal to CodFF.
    ''' </summary>
    Private Sub LdValToByte()
        '' --------------- Load Value to Byte subroutine ----------------
        i = 0 : z = 0
        x = TableBuffer(CurLBufPos)
        ' An m or M prefix writes the pair Cod, MCod into CurTab ahead of the value and steps past
        ' the prefix, so the value itself is parsed from the next character.
        If x = AscW("m") Or x = AscW("M") Then
            CurTab(CurTablePos) = Cod : CurTablePos = CurTablePos + 1
            CurTab(CurTablePos) = MCod : CurTablePos = CurTablePos + 1
            CurLBufPos = CurLBufPos + 1
            x = TableBuffer(CurLBufPos)
        End If
        If x = AscW("h") Or x = AscW("H") Then
            ''
            '' Deal with Hex numbers --------------------------------
            s = Chr(TableBuffer(CurLBufPos + 1)) & Chr(TableBuffer(CurLBufPos + 2))
            On Error GoTo ldvaler
            z = Convert.ToByte(s, 16)
            ' Only the hex branch checks for CodFF; such a value is written after an extra Cod
            ' byte, so CurTab receives Cod and then the value.
            If z = CodFF Then
                CurTab(CurTablePos) = Cod : CurTablePos = CurTablePos + 1
            End If
            ' Unlike LdNumToByte, this branch advances by 2, so for h41 the cursor moves from the
            ' h to the 1 and ends on the second hex digit.
            i = i + 2 : GoTo ldvalend
            ''
        ElseIf x = &H27 Then
            ''
            '' Deal with Ascii Value Chars ---------------------------
            z = TableBuffer(CurLBufPos + 2)
            ' Same quoted-character rule as LdNumToByte: the closing apostrophe must sit two
            ' places on, and the cursor is left on it.
            If z <> &H27 Then GoTo ldvaler
            z = TableBuffer(CurLBufPos + 1)
            CurLBufPos = CurLBufPos + 2 : GoTo ldvalend
            ''
        End If
        ''
        '' Deal with Decimal Numbers ----------------------------------
        For i = 0 To 2
            ' Decimal parsing matches LdNumToByte: at most three digits, each digit's value taken
            ' from the low nibble, and the handler armed before the third digit.
            x = TableBuffer(CurLBufPos + i)
            '' if not within the range 30 to 39 then exit for/next
            If (x < 48) Or (x > 57) Then Exit For
            x = x And 15
            If i = 0 Then z = z + x
            If i = 1 Then z = z * 10 + x
            On Error GoTo ldvaler
            If i = 2 Then z = z * 10 + x
        Next
        If i < 1 Or i > 3 Then GoTo ldvaler
        GoTo ldvalend
        '
ldvaler:
        ' As in LdNumToByte, the error path falls through, so a value is still written and the
        ' cursor still moves by i.
        ErrMsg = "Byte number error"
        DspErrMsg()
        LoadErrorFlag = True
ldvalend:
        LdValToByteRes = z
        CurTab(CurTablePos) = z : CurTablePos = CurTablePos + 1
        CurLBufPos = CurLBufPos + i
    End Sub


    Private Sub LdChkOper()
        '' --------------- Load CHKOPER subroutine ------------------------
        x = TableBuffer(CurLBufPos)
        s = Chr(x)
        ' The operator set depends on VL: VLoperators when it is set, HLoperators otherwise; InStr
        ' with text comparison ignores case and returns 0 when the character is absent.
        If VL Then i = InStr(VLoperators, s, CompareMethod.Text)
        If Not VL Then i = InStr(HLoperators, s, CompareMethod.Text)
        ' The byte is written and the cursor advanced before the check, so an invalid operator
        ' still fills one CurTab cell and is only reported.
        CurTab(CurTablePos) = x : CurTablePos = CurTablePos + 1
        CurLBufPos = CurLBufPos + 1
        If i = 0 Then
            ErrMsg = "Operator error"
            DspErrMsg()
            LoadErrorFlag = True
        End If
    End Sub

    Private Sub LdChrToByte()
        '' --------------- Load Char to Byte subroutine ------------------------

        z = 0

        ' Reads a chain of letters joined by & and ORs their ChrTyp entries together; for example
        ' a&b yields ChrTyp(1) Or ChrTyp(2).
        Do
            x = TableBuffer(CurLBufPos)
            ' OR with 32 sets bit 5, which turns ASCII capitals into lower case, so A and a look
            ' up the same entry.
            x = x Or 32
            s = Chr(x)
            If VL Then i = InStr(VLChrTyp, s, CompareMethod.Text)
            If Not VL Then i = InStr(HLChrTyp, s, CompareMethod.Text)
            ' Subtracting &H60 maps 'a' to 'z' onto 1 to 26; the mask keeps the index within 0 to
            ' 31 for any other byte.
            x = (x - &H60) And &H1F
            ' The entry is merged before the validity check, so on error z already holds it, while
            ' LdChrToByteRes is left unchanged.
            z = z Or ChrTyp(x)
            If i = 0 Then GoTo LdChrErr
            x = TableBuffer(CurLBufPos + 1)
            ' &H26 is the ampersand; when one follows, the cursor jumps by two to the next letter,
            ' otherwise the loop ends with the cursor still on the last letter.
            If x <> &H26 Then Exit Do
            CurLBufPos = CurLBufPos + 2
        Loop
        ' Nothing is written to CurTab here; the combined bits are returned only through
        ' LdChrToByteRes.
        LdChrToByteRes = z
        Exit Sub
LdChrErr:
        ErrMsg = "Generalized char error"
        DspErrMsg()
        LoadErrorFlag = True
    End Sub

    Private Sub DspErrMsg()
        ' Appends one line per error naming CurTable and CurTableLine; Str puts a leading space
        ' before a non-negative number, so the text reads "line number  12".
        TextBox1.Text = TextBox1.Text & CrLf & "Table " & CurTable & " line number " & Str(CurTableLine) & " : " & ErrMsg
        ' LoadErrorCount counts every reported error; nothing here resets it.
        LoadErrorCount = LoadErrorCount + 1
    End Sub

#End Region

#Region "Debug Jobs"
    ''' <summary>
    ''' Shows the table picked by the radio buttons in TextBox1; RunTab, TypTab and InpTab are
    ''' listed as raw bytes, while TabA to TabH are shown as text with their codes marked.
    ''' </summary>
    Private Sub BtnShowTbl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnShowTbl.Click
        Dim s1 As String = ""
        If RBTabR.Checked = True Then
            ' A table whose first byte is 0 counts as not loaded and shows "No Table Loaded".
            If RunTab(0) = 0 Then GoTo DspNoTab
            ' The loop stops at Length - 2, so the last element is not listed.
            For m = 0 To RunTab.Length - 2
                x = RunTab(m)
                ' m / 16 equals its integer part only when m is a multiple of 16, so a line break
                ' comes before every group of 16 bytes, including the first.
                If (m / 16) = Int(m / 16) Then s1 = s1 & CrLf
                ' Convert.ToString with base 16 gives lower-case hex without padding, so 10 shows
                ' as [a] and 255 as [ff].
                s1 = s1 & "[" & Convert.ToString(x, 16) & "]"
            Next

        ElseIf RBTabT.Checked = True Then
            If TypTab(0) = 0 Then GoTo DspNoTab
            For m = 0 To TypTab.Length - 2
                x = TypTab(m)
                If (m / 16) = Int(m / 16) Then s1 = s1 & CrLf
                s1 = s1 & "[" & Convert.ToString(x, 16) & "]"
            Next

        ElseIf RBTabI.Checked = True Then
            If InpTab(0) = 0 Then GoTo DspNoTab
            For m = 0 To InpTab.Length - 2
                x = InpTab(m)
                If (m / 16) = Int(m / 16) Then s1 = s1 & CrLf
                s1 = s1 & "[" & Convert.ToString(x, 16) & "]"
            Next

        ElseIf RBTabA.Checked Then
            If TabA(0) = 0 Then GoTo DspNoTab
            For m = 0 To TabA.Length - 1
                x = TabA(m)
                ' A Cod byte and the byte after it are shown as one bracket, [FF followed by the
                ' second byte in hex; m is stepped here so the For loop skips that second byte.
                If x = Cod Then
                    s1 = s1 & "[FF"
                    m = m + 1
                    x = TabA(m) : s1 = s1 & Convert.ToString(x, 16) & "]"
                    ' A Cod pair whose second byte is EoL also ends the display line.
                    If x = EoL Then s1 = s1 & CrLf
                ElseIf (x < AscW(" ")) Or x = 160 Then
                    s1 = s1 & "[" & Convert.ToString(x, 16) & "]"
                Else
                    s1 = s1 & Chr(x)
                End If
            Next

        ElseIf RBTabB.Checked = True Then
            ''
            If TabB(0) = 0 Then GoTo DspNoTab
            ' TabB through TabH use the same rendering as TabA, each guarded by its own first-byte
            ' check.
            For m = 0 To TabB.Length - 1
                x = TabB(m)
                If x = Cod Then
                    s1 = s1 & "[FF"
                    m = m + 1
                    x = TabB(m) : s1 = s1 & Convert.ToString(x, 16) & "]"
                    If x = EoL Then s1 = s1 & CrLf
                ElseIf (x < AscW(" ")) Or x = 160 Then
                    s1 = s1 & "[" & Convert.ToString(x, 16) & "]"
                Else
                    s1 = s1 & Chr(x)
                End If
            Next

        ElseIf RBTabC.Checked Then
            If TabC(0) = 0 Then GoTo DspNoTab
            For m = 0 To TabC.Length - 1
                x = TabC(m)
                If x = Cod Then
                    s1 = s1 & "[FF"
                    m = m + 1
                    x = TabC(m) : s1 = s1 & Convert.ToString(x, 16) & "]"
                    If x = EoL Then s1 = s1 & CrLf
                ElseIf (x < AscW(" ")) Or x = 160 Then
                    s1 = s1 & "[" & Convert.ToString(x, 16) & "]"
                Else
                    s1 = s1 & Chr(x)
                End If
            Next

        ElseIf RBTabD.Checked Then
            If TabD(0) = 0 Then GoTo DspNoTab
            For m = 0 To TabD.Length - 1
                x = TabD(m)
                If x = Cod Then
                    s1 = s1 & "[FF"
                    m = m + 1
                    x = TabD(m) : s1 = s1 & Convert.ToString(x, 16) & "]"
                    If x = EoL Then s1 = s1 & CrLf
                ElseIf (x < AscW(" ")) Or x = 160 Then
                    s1 = s1 & "[" & Convert.ToString(x, 16) & "]"
                Else
                    s1 = s1 & Chr(x)
                End If
            Next

        ElseIf RBTabE.Checked Then
            If TabE(0) = 0 Then GoTo DspNoTab
            For m = 0 To TabE.Length - 1
                x = TabE(m)
                If x = Cod Then
                    s1 = s1 & "[FF"
                    m = m + 1
                    x = TabE(m) : s1 = s1 & Convert.ToString(x, 16) & "]"
                    If x = EoL Then s1 = s1 & CrLf
                ElseIf (x < AscW(" ")) Or x = 160 Then
                    s1 = s1 & "[" & Convert.ToString(x, 16) & "]"
                Else
                    s1 = s1 & Chr(x)
                End If
            Next

        ElseIf RBTabF.Checked Then
            If TabF(0) = 0 Then GoTo DspNoTab
            For m = 0 To TabF.Length - 1
                x = TabF(m)
                If x = Cod Then
                    s1 = s1 & "[FF"
                    m = m + 1
                    x = TabF(m) : s1 = s1 & Convert.ToString(x, 16) & "]"
                    If x = EoL Then s1 = s1 & CrLf
                ElseIf (x < AscW(" ")) Or x = 160 Then
                    s1 = s1 & "[" & Convert.ToString(x, 16) & "]"
                Else
                    s1 = s1 & Chr(x)
                End If
            Next

        ElseIf RBTabG.Checked Then
            If TabG(0) = 0 Then GoTo DspNoTab
            For m = 0 To TabG.Length - 1
                x = TabG(m)
                If x = Cod Then
                    s1 = s1 & "[FF"
                    m = m + 1
                    x = TabG(m) : s1 = s1 & Convert.ToString(x, 16) & "]"
                    If x = EoL Then s1 = s1 & CrLf
                ElseIf (x < AscW(" ")) Or x = 160 Then
                    s1 = s1 & "[" & Convert.ToString(x, 16) & "]"
                Else
                    s1 = s1 & Chr(x)
                End If
            Next

        ElseIf RBTabH.Checked Then
            If TabH(0) = 0 Then GoTo DspNoTab
            For m = 0 To TabH.Length - 1
                x = TabH(m)
                If x = Cod Then
                    s1 = s1 & "[FF"
                    m = m + 1
                    x = TabH(m) : s1 = s1 & Convert.ToString(x, 16) & "]"
                    If x = EoL Then s1 = s1 & CrLf
                ElseIf (x < AscW(" ")) Or x = 160 Then
                    s1 = s1 & "[" & Convert.ToString(x, 16) & "]"
                Else
                    s1 = s1 & Chr(x)
                End If
            Next

        End If

DspNdTbl:
        ' Reached by falling out of the If block once a table has been rendered.
        TextBox1.Text = s1
        Exit Sub
DspNoTab:
        TextBox1.Text = "No Table Loaded"
    End Sub

#End Region

    Sub TestCX4()

    End Sub

#Region "RunConverter"
    ''' <summary>
    ''' Runs one whole conversion; the calls must stay in this order because each stage reads the
    ''' buffer the previous one filled, from BufI through BufH to BufO, which WriteDestin then
    ''' writes.
    ''' </summary>
    Public Sub RunConverter()

        TextBox1.Text = ""

        InitConv()

        OpenSource()
        ReadSource()

        SourceToI()


        ' Each step also selects its table's radio button as it runs.
        ConvIA()
        ConvAB()
        ConvBC()
        ConvCD()
        ConvDE()
        ConvEF()
        ConvFG()
        ConvGH()
        ConvHO()

        WriteDestin()
        CloseDestin()

    End Sub
#End Region

    Private Sub InitConv()
        ' Array.Resize keeps existing contents up to BufSz and creates the array if it is Nothing;
        ' BufO is sized later by ConvHO, not here.
        Array.Resize(BufI, BufSz)
        Array.Resize(BufA, BufSz)
        Array.Resize(BufB, BufSz)
        Array.Resize(BufC, BufSz)
        Array.Resize(BufD, BufSz)
        Array.Resize(BufE, BufSz)
        Array.Resize(BufF, BufSz)
        Array.Resize(BufG, BufSz)
        Array.Resize(BufH, BufSz)
    End Sub

    Private Sub OpenSource()

    End Sub

    Private Sub ReadSource()
        ' The array sized here is replaced by the one ReadAllBytes returns, so InputBytes ends
        ' exactly as long as the file.
        Array.Resize(InputBytes, BufSx)
        SourceFile = SourceBox.Text
        ' An empty SourceBox leads to a GetSourceName call before SourceFile is read.
        If SourceFile.Length = 0 Then
            GetSourceName()
        End If
        TextBox1.Text = ""
        ' ReadAllBytes throws if the path is missing or unreadable, and nothing here catches it.
        InputBytes = My.Computer.FileSystem.ReadAllBytes(SourceFile)
        SourceFileArr = SourceFile.ToCharArray
    End Sub


    ''' <summary>
    ''' Fills BufI from InputBytes: when RunTab(InpCells) is 0, each byte is mapped through InpTab
    ''' and wrapped in a header and trailer of Cod pairs; otherwise the bytes are copied unchanged.
    ''' </summary>
    Private Sub SourceToI()
        '' Move input bytes to BufI while translating to table I code.
        j = 0
        '' Check if if Input cells needs a specific header and trailer
        If RunTab(InpCells) = 0 Then
            ''
            ReDim BufI(InputBytes.Length + 14)
            ' The header pairs Cod, StartBatch and Cod, StartFile fill indexes 0 to 3, so data
            ' starts at index 4.
            BufI(0) = Cod : BufI(1) = StartBatch
            BufI(2) = Cod : BufI(3) = StartFile

            For i = 0 To InputBytes.Length - 1
                ' InpTab is indexed by the input byte; a mapped value of 0 drops the byte, and j
                ' counts the drops so later bytes shift left to index i - j + 4.
                x = InpTab(InputBytes(i))
                If x = 0 Then
                    j = j + 1
                Else
                    BufI(i - j + 4) = x
                End If
            Next
            ' After the loop i equals InputBytes.Length, so NewSz is the index just past the last
            ' stored byte; for example 3 bytes with none dropped give data at 4 to 6, NewSz = 7,
            ' zeros at 7 to 11, the trailer at 12 to 15, zeros at 16 to 21, and a length of 22.
            NewSz = i - j + 4
            Array.Resize(BufI, NewSz + 15)
            ' The trailer starts at NewSz + 5, leaving indexes NewSz to NewSz + 4 as zeros from
            ' the ReDim and the Resize.
            BufI(NewSz + 5) = Cod : BufI(NewSz + 6) = EndFile
            BufI(NewSz + 7) = Cod : BufI(NewSz + 8) = EndBatch
            BufI(NewSz + 9) = 0 : BufI(NewSz + 10) = 0 : BufI(NewSz + 11) = 0
            BufI(NewSz + 12) = 0 : BufI(NewSz + 13) = 0 : BufI(NewSz + 14) = 0
            ''
        Else
            ' ReDim with upper bound Length makes one element more than the input, so the copy
            ' ends with a single zero byte.
            ReDim BufI(InputBytes.Length)
            Array.Copy(InputBytes, BufI, InputBytes.Length)
        End If

    End Sub

#Region "From input to Abbr"
    Private Sub ConvIA()

        RBTabI.Checked = True

        ' This step has no table: BufA becomes an exact copy of BufI, resized first because
        ' Array.Copy needs a destination at least as long as the source.
        Array.Resize(BufA, BufI.Length)
        Array.Copy(BufI, BufA, BufI.Length)

    End Sub
#End Region

#Region "From Abbr to Alpha"
    Private Sub ConvAB()

        RBTabA.Checked = True
        ' With the checkbox clear the stage is skipped, and BufB is a plain copy of BufA.
        If CheckBoxA.Checked = False Then
            Array.Resize(BufB, BufA.Length)
            Array.Copy(BufA, BufB, BufA.Length)
            Exit Sub
        Else
            ' Conv takes no arguments, so the stage's table, input buffer, index array, cells and
            ' number are placed in TabX, BufX, TabXIdxArr, CurCells and CurTabNr before the call;
            ' every later stage refills them the same way.
            Array.Resize(TabX, TabA.Length)
            Array.Copy(TabA, TabX, TabA.Length)
            Array.Resize(BufX, BufA.Length)
            Array.Copy(BufA, BufX, BufA.Length)
            Array.Resize(TabXIdxArr, TabAIdxArr.Length)
            Array.Copy(TabAIdxArr, TabXIdxArr, TabAIdxArr.Length)
            ' CurCells is not resized, so it must already be at least as long as CellsA or
            ' Array.Copy throws.
            Array.Copy(CellsA, CurCells, CellsA.Length)
            CurTabNr = 0
            Conv()
            ' The stage output is read back from BufY after Conv returns.
            Array.Resize(BufB, BufY.Length)
            Array.Copy(BufY, BufB, BufY.Length)
        End If
    End Sub
#End Region

#Region "From Alpha to Beta"
    Private Sub ConvBC()

        RBTabB.Checked = True

        If CheckBoxB.Checked = False Then
            Array.Resize(BufC, BufB.Length)
            Array.Copy(BufB, BufC, BufB.Length)
            Exit Sub
        Else
            Array.Resize(TabX, TabB.Length)
            Array.Copy(TabB, TabX, TabB.Length)
            Array.Resize(BufX, BufB.Length)
            Array.Copy(BufB, BufX, BufB.Length)
            Array.Resize(TabXIdxArr, TabBIdxArr.Length)
            Array.Copy(TabBIdxArr, TabXIdxArr, TabBIdxArr.Length)
            Array.Copy(CellsB, CurCells, CellsB.Length)
            ' CurTabNr runs from 0 to 7 across ConvAB to ConvHO, one number per table A to H.
            CurTabNr = 1
            Conv()
            Array.Resize(BufC, BufY.Length)
            Array.Copy(BufY, BufC, BufY.Length)
        End If

    End Sub
#End Region

#Region "From Beta to Gamma"
    Private Sub ConvCD()

        RBTabC.Checked = True

        ' Same pass-through or Conv pattern as ConvAB, here with table C and CurTabNr 2.
        If CheckBoxC.Checked = False Then
            Array.Resize(BufD, BufC.Length)
            Array.Copy(BufC, BufD, BufC.Length)
            Exit Sub
        Else
            Array.Resize(TabX, TabC.Length)
            Array.Copy(TabC, TabX, TabC.Length)
            Array.Resize(BufX, BufC.Length)
            Array.Copy(BufC, BufX, BufC.Length)
            Array.Resize(TabXIdxArr, TabCIdxArr.Length)
            Array.Copy(TabCIdxArr, TabXIdxArr, TabCIdxArr.Length)
            Array.Copy(CellsC, CurCells, CellsC.Length)
            CurTabNr = 2
            Conv()
            Array.Resize(BufD, BufY.Length)
            Array.Copy(BufY, BufD, BufY.Length)
        End If

    End Sub
#End Region

#Region "From Gamma to Delta"
    Private Sub ConvDE()

        RBTabD.Checked = True

        If CheckBoxD.Checked = False Then
            Array.Resize(BufE, BufD.Length)
            Array.Copy(BufD, BufE, BufD.Length)
            Exit Sub
        Else
            Array.Resize(TabX, TabD.Length)
            Array.Copy(TabD, TabX, TabD.Length)
            Array.Resize(BufX, BufD.Length)
            Array.Copy(BufD, BufX, BufD.Length)
            Array.Resize(TabXIdxArr, TabDIdxArr.Length)
            Array.Copy(TabDIdxArr, TabXIdxArr, TabDIdxArr.Length)
            Array.Copy(CellsD, CurCells, CellsD.Length)
            CurTabNr = 3
            Conv()
            Array.Resize(BufE, BufY.Length)
            Array.Copy(BufY, BufE, BufY.Length)
            ''
        End If

    End Sub
#End Region

#Region "From Delta to Epsilon"
    Private Sub ConvEF()

        RBTabE.Checked = True

        ' Same pattern again, with table E and CurTabNr 4; a cleared checkbox leaves BufF a copy
        ' of BufE.
        If CheckBoxE.Checked = False Then
            Array.Resize(BufF, BufE.Length)
            Array.Copy(BufE, BufF, BufE.Length)
            Exit Sub
        Else
            Array.Resize(TabX, TabE.Length)
            Array.Copy(TabE, TabX, TabE.Length)
            Array.Resize(BufX, BufE.Length)
            Array.Copy(BufE, BufX, BufE.Length)
            Array.Resize(TabXIdxArr, TabEIdxArr.Length)
            Array.Copy(TabEIdxArr, TabXIdxArr, TabEIdxArr.Length)
            Array.Copy(CellsE, CurCells, CellsE.Length)
            CurTabNr = 4
            Conv()
            Array.Resize(BufF, BufY.Length)
            Array.Copy(BufY, BufF, BufY.Length)
            ''
        End If

    End Sub
#End Region

#Region "From Epsilon To Phi"
    Private Sub ConvFG()

        RBTabF.Checked = True

        If CheckBoxF.Checked = False Then
            Array.Resize(BufG, BufF.Length)
            Array.Copy(BufF, BufG, BufF.Length)
            Exit Sub
        Else
            Array.Resize(TabX, TabF.Length)
            Array.Copy(TabF, TabX, TabF.Length)
            Array.Resize(BufX, BufF.Length)
            Array.Copy(BufF, BufX, BufF.Length)
            Array.Resize(TabXIdxArr, TabFIdxArr.Length)
            Array.Copy(TabFIdxArr, TabXIdxArr, TabFIdxArr.Length)
            Array.Copy(CellsF, CurCells, CellsF.Length)
            CurTabNr = 5
            Conv()
            Array.Resize(BufG, BufY.Length)
            Array.Copy(BufY, BufG, BufY.Length)
        End If

    End Sub
#End Region


    '*****************************************************************************
    '*
    '*     From Phi to Xi  SUBROUTINE
    '*
    '*****************************************************************************
#Region "From Phi to Xi"
    Private Sub ConvGH()

        RBTabG.Checked = True

        If CheckBoxG.Checked = False Then
            Array.Resize(BufH, BufG.Length)
            Array.Copy(BufG, BufH, BufG.Length)
            Exit Sub
        Else
            Array.Resize(TabX, TabG.Length)
            Array.Copy(TabG, TabX, TabG.Length)
            Array.Resize(BufX, BufG.Length)
            Array.Copy(BufG, BufX, BufG.Length)
            Array.Resize(TabXIdxArr, TabGIdxArr.Length)
            Array.Copy(TabGIdxArr, TabXIdxArr, TabGIdxArr.Length)
            Array.Copy(CellsG, CurCells, CellsG.Length)
            CurTabNr = 6
            Conv()
            Array.Resize(BufH, BufY.Length)
            Array.Copy(BufY, BufH, BufY.Length)
        End If
    End Sub
#End Region


    '*****************************************************************************
    '*
    '*     From Xi to Omega  SUBROUTINE
    '*
    '*****************************************************************************

#Region "From Xi to Omega"
    Private Sub ConvHO()

        RBTabH.Checked = True

        If CheckBoxH.Checked = False Then
            ' The last stage fills BufO, the buffer WriteDestin reads.
            Array.Resize(BufO, BufH.Length)
            Array.Copy(BufH, BufO, BufH.Length)
            Exit Sub
        Else
            Array.Resize(TabX, TabH.Length)
            Array.Copy(TabH, TabX, TabH.Length)
            Array.Resize(BufX, BufH.Length)
            Array.Copy(BufH, BufX, BufH.Length)
            Array.Resize(TabXIdxArr, TabHIdxArr.Length)
            Array.Copy(TabHIdxArr, TabXIdxArr, TabHIdxArr.Length)
            Array.Copy(CellsH, CurCells, CellsH.Length)
            CurTabNr = 7
            Conv()
            Array.Resize(BufO, BufY.Length)
            Array.Copy(BufY, BufO, BufY.Length)
        End If
    End Sub
#End Region

#Region "Write to Destination File"
    '*****************************************************************************
    '*
    '*     Write to Destination File SUBROUTINE
    '*
    '*****************************************************************************
    Private Sub WriteDestin()
        RBTabO.Checked = True   ' Go back to initial table O
        ' OutputBytes starts as long as BufO; the stripping branch then shrinks it to the bytes
        ' actually kept.
        Array.Resize(OutputBytes, BufO.Length)
        '' Check if if Output cells needs a specific header and trailer
        If RunTab(OutCells) = 0 Then
            i = 0 : j = 0
            For i = 0 To BufO.Length - 1
                x = BufO(i)
                ' Each Cod byte and the byte after it are dropped, because i is stepped here and
                ' again by the loop; for example Cod, StartBatch, 65, 66, Cod, EndFile gives 65,
                ' 66 with j = 2.
                If x = Cod Then
                    i = i + 1
                Else
                    OutputBytes(j) = x : j = j + 1
                End If
            Next
            Array.Resize(OutputBytes, j)
            ''
        Else
            Array.Copy(BufO, OutputBytes, BufO.Length)
        End If
        Dim strBuf As String = ""
        ' The preview shows at most 2001 bytes, indexes 0 to 2000, as characters; an empty output
        ' leaves the loop unrun.
        For Idx As Long = 0 To System.Math.Min(2000, OutputBytes.Length - 1)
            strBuf = strBuf & Chr(OutputBytes(Idx))
        Next
        TextBox1.Text = strBuf
        DestinFile = DestinBox.Text
        ' WriteAllBytes with append set to False replaces any existing file at the DestinBox path.
        My.Computer.FileSystem.WriteAllBytes(DestinFile, OutputBytes, False)
    End Sub
#End Region

#Region "Close the Destination File "
    Private Sub CloseDestin()
    End Sub
#End Region

#Region "Display input cells in Debug mode"

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

#End Region

End Class
