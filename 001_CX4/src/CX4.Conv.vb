' Rewrites the byte buffer BufX into BufY by trying rules from the table TabX at each input
' position, and shows buffers on the form. Each rule is stored back to back in TabX and has a
' search part of literal bytes and Cod-prefixed commands that test, capture or store input, ended
' by EoS; Match then writes the rule's output part. VLLog, HLLog and BSHandle evaluate conditions.
' All of them share class-level cursors instead of parameters: i in BufX, j the rule, k the offset
' inside rule j, l in BufY, and m and q into the stores JkrBuf, QArray and CurCells. Each helper
' reads its own operands and leaves k on the last one it used, so the caller's next k += 1 lands
' on the following table byte.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class CX4
	Inherits System.Windows.Forms.Form
	Sub Conv()

        ' Gives BufY BufSx bytes of working space before any output is written; it is trimmed to
        ' the l bytes actually written at the end, so BufSx bounds how long the output can be.
        ReDim Preserve BufY(BufSx - 1)
		l = 0

        ' Literal bytes in rules are matched without regard to case when this per-table byte in
        ' RunTab is non-zero; for CurTabNr 0 the index is 1 + 2 * 16 = 33.
        CaseIndep = RunTab(1 + (CurTabNr + 2) * 16) <> 0
        ' Rule search starts from row 0 of DelTabArr for the current table; a NewDel command in
        ' Match changes CurDelTabNr, and with it the first rule tried, for the positions that
        ' follow.
        CurDelTabNr = 0

		' i is a shared field that command handlers and Match move forward, so a rule can consume
		' several bytes in one pass. The last byte of BufX is never a start position and is not
		' copied by this loop.
		For i = 0 To BufX.Length - 2
            ' Rules before this index are never tried, so table order sets priority: the first
            ' rule from here whose search part reaches EoS wins.
            CurTabIdx = DelTabArr(CurTabNr, CurDelTabNr)
            ' Each j names one rule beginning at TabXIdxArr(j); the scan ends when a rule matches
            ' or an EoT or DelTab command is met.
            For j = CurTabIdx To TabXIdxArr.Length - 1
                k = 0
                m = 0 'Local version
                q = 0
                ' Saved so that a failing rule can put i back at NoTabMatch before the next rule
                ' is tried.
                SavedInptr = i
		        ' Each pass compares one table item with the current input byte. x and y are
		        ' reloaded at the top, so helper calls that overwrite them do no harm. Exit Do
		        ' fails the rule; falling through to NoExecute moves on to the next table byte.
		        Do While True
                    y = BufX(i)
                    x = TabX(TabXIdxArr(j) + k)
                    ' Cod introduces a command whose code is the next table byte; any other table
                    ' byte is a literal that must equal the input byte.
                    If x = Cod Then
                        k += 1
                        x = TabX(TabXIdxArr(j) + k)
                        Select Case x
                            Case EoS
                                ' The search part matched. Match writes the output and moves k
                                ' past it. i -= 1 cancels the Next i step, so the next position is
                                ' the first byte this rule did not consume. Example: a rule
                                ' consuming bytes 4 to 6 leaves i at 7; it becomes 6, then Next i
                                ' makes it 7.
                                Match()
                                i -= 1
                                GoTo Executed
                            Case LCod
                                ' VLLog reads its own operands and advances k; a true condition
                                ' lets the rule go on, and a false one fails it.
                                Call VLLog()
                                If LFlg Then GoTo NoExecute Else Exit Do
                            ' SLA and ELA bracket a look-ahead. Input matched between them is
                            ' tested, but i returns to the saved position, so those bytes are not
                            ' consumed.
                            Case SLA : SavedSLA = i
                            Case ELA : i = SavedSLA

                            Case MCod
                                ' MCod n consumes the input byte only if it equals the value held
                                ' in cell n of CurCells; nothing is captured, and a Cod input byte
                                ' never matches.
                                If y = Cod Then Exit Do
                                k += 1
                                x = TabX(TabXIdxArr(j) + k)
                                If CurCells(x) <> y Then Exit Do
                                i += 1

                            Case PCod
                                ' PCod n accepts any non-Cod byte and stores it in cell n, where a
                                ' later MCod, RCod or Match command can read it.
                                If y = Cod Then Exit Do
                                k += 1
                                x = TabX(TabXIdxArr(j) + k)
                                CurCells(x) = y
                                i += 1

                            Case PlCod
                                ' PlCod mask accepts one byte whose TypTab class shares at least
                                ' one bit with the mask and appends it to JkrBuf for Match to
                                ' replay in order. Example: mask 2 and TypTab(y) 6 give 6 And 2 =
                                ' 2, so the byte is accepted.
                                k += 1
                                x = TabX(TabXIdxArr(j) + k)
                                If y = Cod OrElse (x And TypTab(y)) = 0 Then Exit Do
                                JkrBuf(m) = y : m += 1
                                i += 1

                            Case MiCod
                                ' MiCod mask is the opposite test: the byte must have none of the
                                ' mask bits. A Cod input byte fails both tests.
                                k += 1
                                x = TabX(TabXIdxArr(j) + k)
                                If y = Cod OrElse (x And TypTab(y)) <> 0 Then Exit Do
                                JkrBuf(m) = y : m += 1
                                i += 1

                            Case ICod
                                ' ICod c matches c in either case by comparing c with the upper
                                ' and lower case forms of the input byte, and captures the byte as
                                ' it appeared in the input.
                                If y = Cod Then Exit Do
                                k += 1
                                x = TabX(TabXIdxArr(j) + k)
                                If x <> Asc(UCase(Chr(y))) And x <> Asc(LCase(Chr(y))) Then Exit Do
                                JkrBuf(m) = y : m += 1
                                i += 1

                            Case XCod
                                ' XCod c skips a run of bytes equal to c, including an empty run,
                                ' without capturing them; i ends on the first different byte.
                                ' Example: c 32 on three spaces then "a" moves i by 3.
                                If y = Cod Then Exit Do
                                k += 1
                                x = TabX(TabXIdxArr(j) + k)
                                Do While x = y
                                    i += 1
                                    y = BufX(i)
                                Loop

                            Case KCod
                                If y = Cod Then Exit Do
                                ' KCod skips two operand bytes that are not read here, then reads
                                ' PlCod or MiCod and a class mask, and captures a run of zero or
                                ' more bytes into JkrBuf.
                                k += 3
                                x = TabX(TabXIdxArr(j) + k) ' PLCod or MiCod
                                If y = Cod Then Exit Do
                                If x = PlCod Then
                                    k += 1
                                    x = TabX(TabXIdxArr(j) + k)
                                    Do
                                        y = BufX(i)
                                        ' With PlCod, the run goes on while each byte shares a bit
                                        ' with the mask.
                                        If (x And TypTab(y)) = 0 Then Exit Do
                                        JkrBuf(m) = y : m += 1
                                        i += 1
                                    Loop
                                Else
                                    k += 1
                                    x = TabX(TabXIdxArr(j) + k)
                                    Do
                                        y = BufX(i)
                                        ' With MiCod, the run goes on until a byte of the class
                                        ' appears; reaching a Cod byte first fails the whole rule.
                                        If y = Cod Then GoTo NoTabMatch
                                        If (x And TypTab(y)) <> 0 Then Exit Do
                                        JkrBuf(m) = y : m += 1
                                        i += 1
                                    Loop
                                End If
                                ' A 0 marks the end of the run in JkrBuf. m is not advanced, so a
                                ' later capture in the same rule overwrites it.
                                JkrBuf(m) = 0 'End of buf

                            ' QCod operands are row (1-based), maximum length, operator and value.
                            ' The operator is "=", "#", "<" or ">" as ASCII 61, 35, 60, 62. A
                            ' value of Cod means PlCod or MiCod and a class mask follow instead.
                            ' Capture stops early at the first byte failing the test, and the rule
                            ' still goes on even with nothing captured. Example: length 3, "#", 32
                            ' on "ab c" captures "ab".
                            Case QCod
                                If y = Cod Then Exit Do
                                ' Each QCod refills its row from the start; q counts the bytes
                                ' taken.
                                q = 0 'local version
                                k += 1
                                n = TabX(TabXIdxArr(j) + k)
                                n -= 1 'zerobased
                                k += 1
                                QLength = TabX(TabXIdxArr(j) + k)
                                k += 1
                                o = TabX(TabXIdxArr(j) + k)
                                k += 1
                                x = TabX(TabXIdxArr(j) + k)
                                If x <> Cod Then
                                    Select Case o
                                        Case 61 ' "="
                                            ' Do While on a number loops while it is non-zero, so
                                            ' setting the count to 0 is how the first failing byte
                                            ' ends the capture.
                                            Do While QLength
                                                If y = x Then
                                                    QArray(n, q) = y : q += 1
                                                    i += 1
                                                    y = BufX(i)
                                                    QLength -= 1
                                                Else
                                                    QLength = 0
                                                End If
                                            Loop
                                        Case 35  ' "#"
                                            Do While QLength
                                                If y <> x Then
                                                    QArray(n, q) = y : q += 1
                                                    i += 1
                                                    y = BufX(i)
                                                    QLength -= 1
                                                Else
                                                    QLength = 0
                                                End If
                                            Loop
                                        Case 60  ' "<"
                                            Do While QLength
                                                If y < x Then
                                                    QArray(n, q) = y : q += 1
                                                    i += 1
                                                    y = BufX(i)
                                                    QLength -= 1
                                                Else
                                                    QLength = 0
                                                End If
                                            Loop
                                        Case 62  ' ">"
                                            Do While QLength
                                                If y > x Then
                                                    QArray(n, q) = y : q += 1
                                                    i += 1
                                                    y = BufX(i)
                                                    QLength -= 1
                                                Else
                                                    QLength = 0
                                                End If
                                            Loop
                                    End Select
                                Else
                                    k += 1
                                    x = TabX(TabXIdxArr(j) + k)
                                    ' PlCod keeps bytes that share a mask bit; the other branch
                                    ' keeps bytes with none.
                                    If x = PlCod Then
                                        k += 1
                                        x = TabX(TabXIdxArr(j) + k)
                                        Do While QLength
                                            If (x And TypTab(y)) <> 0 Then
                                                QArray(n, q) = y : q += 1
                                                i += 1
                                                y = BufX(i)
                                                QLength -= 1
                                            Else
                                                QLength = 0
                                            End If
                                        Loop
                                    Else
                                        k += 1
                                        x = TabX(TabXIdxArr(j) + k)
                                        Do While QLength
                                            If (x And TypTab(y)) = 0 Then
                                                QArray(n, q) = y : q += 1
                                                i += 1
                                                y = BufX(i)
                                                QLength -= 1
                                            Else
                                                QLength = 0
                                            End If
                                        Loop
                                    End If
                                End If
                                ' The pair Cod, EoL ends the row, and Match's QCod stops there; an
                                ' empty capture leaves only the pair.
                                QArray(n, q) = Cod
                                QArray(n, q + 1) = EoL

                            Case RCod
                                ' RCod has the same operand layout as QCod, but its first operand
                                ' is a starting cell, and bytes go into CurCells from there. A
                                ' byte that fails the test before the length runs out ends the
                                ' copy with a 0 after the stored bytes; when the full length is
                                ' taken, no 0 is written. Example: cell 10, length 4, "=" 97 on
                                ' "aab" stores 97, 97, 0 in cells 10 to 12 and consumes two bytes.
                                If y = Cod Then Exit Do
                                q = 0
                                k += 1
                                q = TabX(TabXIdxArr(j) + k)
                                k += 1
                                RLength = TabX(TabXIdxArr(j) + k)
                                k += 1
                                o = TabX(TabXIdxArr(j) + k)
                                k += 1
                                x = TabX(TabXIdxArr(j) + k)
                                If x <> Cod Then
                                    Select Case o
                                        Case 61 ' "="
                                            Do While RLength
                                                If y = x Then
                                                    CurCells(q) = y : q += 1
                                                    i += 1
                                                    y = BufX(i)
                                                    RLength -= 1
                                                Else
                                                    y = BufX(i)
                                                    CurCells(q) = 0
                                                    RLength = 0
                                                End If
                                            Loop
                                        Case 35 ' "#"
                                            Do While RLength
                                                If y <> x Then
                                                    CurCells(q) = y : q += 1
                                                    i += 1
                                                    y = BufX(i)
                                                    RLength -= 1
                                                Else
                                                    y = BufX(i)
                                                    CurCells(q) = 0
                                                    RLength = 0
                                                End If
                                            Loop
                                        Case 60 ' "<"
                                            Do While RLength
                                                If y < x Then
                                                    CurCells(q) = y : q += 1
                                                    i += 1
                                                    y = BufX(i)
                                                    RLength -= 1
                                                Else
                                                    y = BufX(i)
                                                    CurCells(q) = 0
                                                    RLength = 0
                                                End If
                                            Loop
                                        Case 62 ' ">"
                                            Do While RLength
                                                If y > x Then
                                                    CurCells(q) = y : q += 1
                                                    i += 1
                                                    y = BufX(i)
                                                    RLength -= 1
                                                Else
                                                    y = BufX(i)
                                                    CurCells(q) = 0
                                                    RLength = 0
                                                End If
                                            Loop
                                    End Select
                                Else
                                    k += 1
                                    x = TabX(TabXIdxArr(j) + k)
                                    If x = PlCod Then
                                        k += 1
                                        x = TabX(TabXIdxArr(j) + k)
                                        Do While RLength
                                            If (x And TypTab(y)) <> 0 Then
                                                CurCells(q) = y : q += 1
                                                i += 1
                                                y = BufX(i)
                                                RLength -= 1
                                            Else
                                                y = BufX(i)
                                                CurCells(q) = 0
                                                RLength = 0
                                            End If
                                        Loop
                                    Else
                                        k += 1
                                        x = TabX(TabXIdxArr(j) + k)
                                        Do While RLength
                                            If (x And TypTab(y)) = 0 Then
                                                CurCells(q) = y : q += 1
                                                i += 1
                                                y = BufX(i)
                                                RLength -= 1
                                            Else
                                                y = BufX(i)
                                                CurCells(q) = 0
                                                RLength = 0
                                            End If
                                        Loop
                                    End If
                                End If

                            ' BSCod checks the last byte already written to BufY. k is moved onto
                            ' its operator byte before BSHandle reads it, and a true result lets
                            ' the rule go on.
                            Case BSCod : k += 1 : Call BSHandle() : If BSFlg Then GoTo NoExecute Else Exit Do

                                '** end program 1 ("#0*") & 255 ("#F*") commands
                            Case EoT, DelTab : GoTo EndOfTab

                            Case Else
                                ' Any other code is a literal two-byte pair: the input must hold
                                ' Cod followed by the same code byte, and both bytes are consumed.
                                If Cod <> BufX(i) Then Exit Do
                                i += 1
                                If x <> BufX(i) Then Exit Do
                                i += 1
                        End Select
                    Else
                        ' With CaseIndep, a literal letter matches either case of itself; other
                        ' bytes fall through to the exact comparison.
                        If CaseIndep Then 'Test for upper/lowercase
                            s = Chr(x)
                            t = Asc(s.ToLower())
                            u = Asc(s.ToUpper())
                            If y = t Or y = u Then GoTo EqualTest
                        End If
                        If x <> y Then Exit Do
EqualTest:              i += 1
                    End If
NoExecute:          k += 1
                Loop ' Next byte in tab
' A failed rule puts i back at the start position. Captures already made into JkrBuf, QArray or
' CurCells by the failed rule are not undone.
NoTabMatch:     i = SavedInptr
            Next j ' Next tab
' Reached when no rule produced output, after the last rule or at an EoT or DelTab command; the
' byte at i passes through to BufY.
EndOfTab:   x = BufX(i)
            'Put in code FF=?000X000
            If x = Cod Then
                ' A Cod byte in the input is copied together with what follows. If the next byte
                ' is in 33 to 63, the whole sequence up to a Cod followed by a space (32) is
                ' copied as it stands, and no rule is tried inside it.
                BufY(l) = x : i += 1 : l += 1
                x = BufX(i)
                ' Otherwise only the code byte after Cod is copied at NotCodFF, so the pair passes
                ' through unchanged and is never matched against rules.
                If x < 33 Or x > 63 Then GoTo NotCodFF
                Do
                    x = BufX(i)
                    If x = Cod And BufX(i + 1) = 32 Then Exit Do
                    BufY(l) = x : i += 1 : l += 1
                Loop

                ' Steps both cursors back one, so NotCodFF rewrites the last copied byte in place
                ' and Next i lands on the closing Cod, which is then handled as a new position.
                ' Example: Cod, "?", "x", Cod, 32 copies Cod, "?", "x" and resumes at the second
                ' Cod.
                i -= 1 : l -= 1
            End If
NotCodFF:
            BufY(l) = BufX(i) : l += 1 ' No match --> Copy orgininal char

Executed: Next i ' Next byte in buf

        ' Trims BufY to the l bytes written; with l = 0 the array becomes empty.
        ReDim Preserve BufY(l - 1)

	End Sub

    ''' <summary>
    ''' Writes the output part of rule j, which follows EoS and ends at Cod EoL. Each command writes
    ''' at l and the shared l += 1 below moves past it. Commands that write several bytes or none
    ''' step l back or jump to NoMatch to keep the count right.
    ''' </summary>
    Sub Match()

        SavedInptr = i
        ' k was left on EoS; output commands start right after it.
        k += 1 ' Start at once with the next one
        ' Captured bytes are replayed from the start of JkrBuf.
        m = 0 : q = 0

        Do While True ' Next command
            ' Plain table bytes are written as they are; Cod introduces a command.
            x = TabX(TabXIdxArr(j) + k)
            If x = Cod Then
                k += 1
                x = TabX(TabXIdxArr(j) + k)
                Select Case x
                    Case EoL : Exit Do ' End of line

                    Case LCod
                        ' When HLLog is true, the commands that follow run normally and a later
                        ' OCod writes nothing. When it is false, the table is scanned for the next
                        ' OCod to resume after it, or for EoL to end output.
                        Call HLLog()
                        If LFlg Then GoTo NoMatch
Nxt:                    'Skip to endkey in case log fail
                        ' Only Cod pairs are looked at, so any plain bytes in the skipped span are
                        ' dropped from the output.
                        Do
                            k += 1
                            x = TabX(TabXIdxArr(j) + k)
                            If x = Cod Then
                                k += 1
                                y = TabX(TabXIdxArr(j) + k)
                                If y = OCod Then GoTo NoMatch
                                If y = EoL Then GoTo EoLFound
                            End If
                        Loop

                    ' An OCod reached in normal flow closes a true condition and writes nothing.
                    Case OCod : GoTo NoMatch

                    Case PCod
                        k += 1
                        x = TabX(TabXIdxArr(j) + k)
                        ' Writes the value held in cell x, for example one stored by PCod or
                        ' changed by HLLog.
                        y = CurCells(x)
                        BufY(l) = y

                    Case PlCod
                        k += 1
                        x = TabX(TabXIdxArr(j) + k)
                        ' Captured bytes are replayed in capture order, one per PlCod. Operand 32
                        ' makes the byte upper case, 16 makes it lower case, and any other value
                        ' copies it as is.
                        y = JkrBuf(m) : m += 1
                        If x = 32 Then y = Asc(UCase(Chr(y)))
                        If x = 16 Then y = Asc(LCase(Chr(y)))
                        BufY(l) = y

                    Case MiCod
                        k += 1
                        x = TabX(TabXIdxArr(j) + k)
                        ' Operand 193 drops the next captured byte: m skips it, and l -= 1 cancels
                        ' the shared l += 1, so nothing is written.
                        If x = 193 Then 'huso-character!
                            m += 1 : l -= 1
                        Else
                            y = JkrBuf(m) : m += 1
                            BufY(l) = y
                        End If

                    Case KCod
                        ' KCod replays a captured run, writing bytes while their class shares a
                        ' bit with the mask. The first byte without one ends the command through
                        ' NoMatch, which skips the shared l += 1, since l already moved once per
                        ' byte. Mask values 32 and 16 also turn on case conversion before the
                        ' test.
                        k += 3
                        x = TabX(TabXIdxArr(j) + k) 'Get PLCod or MICod
                        If x = PlCod Then
                            k += 1
                            x = TabX(TabXIdxArr(j) + k) 'Get code/fixvalue
                            Do
                                y = JkrBuf(m)
                                If (x = 32) Then y = Asc(UCase(Chr(y)))
                                If (x = 16) Then y = Asc(LCase(Chr(y)))
                                If (x And TypTab(y)) = 0 Then GoTo NoMatch
                                BufY(l) = y : m += 1 : l += 1
                            Loop
                        Else 'x=Micod
                            k += 1
                            x = TabX(TabXIdxArr(j) + k) 'Get code/fixvalue
                            Do
                                y = JkrBuf(m)
                                If (x = 32) Then y = Asc(UCase(Chr(y)))
                                If (x = 16) Then y = Asc(LCase(Chr(y)))
                                If (x And TypTab(y)) = 0 Then GoTo NoMatch
                                BufY(l) = y : m += 1 : l += 1
                            Loop
                        End If

                    Case QCod
                        k += 1
                        n = TabX(TabXIdxArr(j) + k)
                        n -= 1 'zerobased
                        ' Copies row n of QArray, as filled by QCod in Conv, up to its Cod, EoL
                        ' end mark.
                        q = 0
                        Do
                            y = QArray(n, q)
                            If y = Cod And QArray(n, q + 1) = EoL Then Exit Do
                            BufY(l) = y 'Store
                            q += 1 : l += 1
                        Loop
                        l -= 1 ' decrement cause burp caused increment

                    Case RCod
                        ' RCod copies up to RLength cells from cell q onward while each one passes
                        ' the operator or class test, using the same operand layout as in Conv.
                        q = 0
                        k += 1
                        q = TabX(TabXIdxArr(j) + k)
                        k += 1
                        RLength = TabX(TabXIdxArr(j) + k)
                        k += 1
                        o = TabX(TabXIdxArr(j) + k)
                        k += 1
                        x = TabX(TabXIdxArr(j) + k)
                        If x <> Cod Then
                            Select Case o
                                Case 61 ' "="
                                    Do While RLength
                                        y = CurCells(q)
                                        If y = x Then
                                            BufY(l) = y : q += 1 : l += 1
                                            RLength -= 1
                                        Else
                                            RLength = 0
                                        End If
                                    Loop
                                    ' l moved once per copied byte, so it is stepped back to
                                    ' offset the shared l += 1; with nothing copied the net change
                                    ' is zero.
                                    l -= 1

                                Case 35 ' "#"
                                    Do While RLength
                                        y = CurCells(q)
                                        If y <> x Then
                                            BufY(l) = y : q += 1 : l += 1
                                            RLength -= 1
                                        Else
                                            RLength = 0
                                        End If
                                    Loop
                                    l -= 1

                                Case 60 ' "<"
                                    Do While RLength
                                        y = CurCells(q)
                                        If y < x Then
                                            BufY(l) = y : q += 1 : l += 1
                                            RLength -= 1
                                        Else
                                            RLength = 0
                                        End If
                                    Loop
                                    l -= 1

                                Case 62 ' ">"
                                    Do While RLength
                                        y = CurCells(q)
                                        If y > x Then
                                            BufY(l) = y : q += 1 : l += 1
                                            RLength -= 1
                                        Else
                                            RLength = 0
                                        End If
                                    Loop
                                    l -= 1
                            End Select
                        Else
                            k += 1
                            x = TabX(TabXIdxArr(j) + k)
                            If x = PlCod Then
                                k += 1
                                x = TabX(TabXIdxArr(j) + k)
                                Do While RLength
                                    y = CurCells(q)
                                    If (x And TypTab(y)) <> 0 Then
                                        BufY(l) = y : q += 1 : l += 1
                                        RLength -= 1
                                    Else
                                        RLength = 0
                                    End If
                                Loop
                                l -= 1
                            Else 'Mi transfer
                                k += 1
                                x = TabX(TabXIdxArr(j) + k)
                                Do While RLength
                                    y = CurCells(q)
                                    If (x And TypTab(y)) = 0 Then
                                        BufY(l) = y : q += 1 : l += 1
                                        RLength -= 1
                                    Else
                                        RLength = 0
                                    End If
                                Loop
                                l -= 1
                            End If
                        End If

                    Case HCod
                        k += 1
                        x = TabX(TabXIdxArr(j) + k)
                        ' Writes the cell as two lower case hex digits, padded with a leading 0.
                        ' Example: 10 gives "0a" and 255 gives "ff".
                        y = CurCells(x)
                        res = Convert.ToString(y, 16)
                        If res.Length = 1 Then res = "0" & res
                        BufY(l) = Asc(Mid(res, 1, 1)) : l += 1
                        BufY(l) = Asc(Mid(res, 2, 1))

                    ' NewDel n makes later positions in Conv start their rule search at
                    ' DelTabArr(CurTabNr, n); it writes nothing.
                    Case NewDel : k += 1 : x = TabX(TabXIdxArr(j) + k) : CurDelTabNr = x : GoTo NoMatch

                    Case Else ' Unknown command ???
                        ' Any other code is copied as the pair Cod, code.
                        BufY(l) = Cod : l += 1 : BufY(l) = x

                End Select
            Else
                BufY(l) = x
            End If

            l += 1 ' Increment bufy
NoMatch:    k += 1 ' Increment tab command
        Loop
' Leaves m and q at 0 for whatever runs next; Conv sets k to 0 itself when it tries a new rule.
EoLFound:   k = -1 : m = 0 : q = 0 ' Local version reset??
    End Sub
    ''' <summary>
    ''' Evaluates a search-part condition and sets LFlg. Cell x is compared with a literal value, or
    ''' with another cell when the value is Cod followed by a code other than CodFF. Operators are
    ''' 61 for "=", 60 for "&lt;", 62 for "&gt;", 35 for not equal and 33 for a bit test; any other
    ''' operator leaves LFlg false. Example: the cell holds 6, the operator is 33 and the value 4; 6
    ''' And 4 = 4, so the test is true.
    ''' </summary>
    Private Sub VLLog()

        LFlg = False

        k += 1 : x = TabX(TabXIdxArr(j) + k) '1 byte shift
        y = CurCells(x) 'CurStor
        k += 1 : o = TabX(TabXIdxArr(j) + k) 'EndStat

        k += 1 : z = TabX(TabXIdxArr(j) + k) 'Get code or value
        If z = Cod Then
            k += 1 : z = TabX(TabXIdxArr(j) + k) 'Get code
            ' After Cod CodFF, the comparison value is CodFF itself, and no cell operand follows.
            If z <> CodFF Then
                k += 1 : w = TabX(TabXIdxArr(j) + k) 'Get parameter
                z = CurCells(w) 'Get CurStor
            End If
        End If

        If y = z And o = 61 Then LFlg = True
        If y < z And o = 60 Then LFlg = True
        If y > z And o = 62 Then LFlg = True
        If y <> z And o = 35 Then LFlg = True
        If (y And z) <> 0 And o = 33 Then LFlg = True ' Bit test

    End Sub
    ''' <summary>
    ''' Works like VLLog for the output part, and adds operators that change cell x and always count
    ''' as true: 58 assigns, 43 adds, 45 subtracts, 38 ANDs and 37 ORs. Example: the cell holds 7,
    ''' the operator is 45 and the value 2, so the cell becomes 5.
    ''' </summary>
    Private Sub HLLog()

        LFlg = False

        k += 1 : x = TabX(TabXIdxArr(j) + k) '1 byte shift
        y = CurCells(x) 'CurStor
        k += 1 : o = TabX(TabXIdxArr(j) + k) 'EndStat

        k += 1 : z = TabX(TabXIdxArr(j) + k) 'Get code or value
        If z = Cod Then
            k += 1 : z = TabX(TabXIdxArr(j) + k) 'Get code
            If z <> CodFF Then
                k += 1 : w = TabX(TabXIdxArr(j) + k) 'Get parameter
                z = CurCells(w) 'Get CurStor
            End If
        End If

        If y = z And o = 61 Then LFlg = True
        If y < z And o = 60 Then LFlg = True
        If y > z And o = 62 Then LFlg = True
        If y <> z And o = 35 Then LFlg = True
        If (y And z) <> 0 And o = 33 Then LFlg = True ' Bit test
        'Zero modification
        If o = 58 Then CurCells(x) = z : LFlg = True
        If o = 43 Then CurCells(x) = CurCells(x) + z : LFlg = True
        If o = 45 Then CurCells(x) = CurCells(x) - z : LFlg = True
        If o = 38 Then CurCells(x) = CurCells(x) And z : LFlg = True
        If o = 37 Then CurCells(x) = CurCells(x) Or z : LFlg = True

    End Sub
    ''' <summary>
    ''' Sets BSFlg from the last byte written to BufY; k enters on the operator byte. If a Cod
    ''' follows, PlCod or MiCod and a class mask come next: with "=", PlCod needs a shared bit and
    ''' MiCod needs none, and "#" reverses both. Otherwise the byte is a literal compared with "=",
    ''' "&lt;", "&gt;" or "#". Any other operator leaves BSFlg false, which fails the rule.
    ''' </summary>
    Private Sub BSHandle()
        BSFlg = False
        ' The look-behind reads output rather than input, so it sees bytes written by earlier
        ' rules; before any output exists it tests 0.
        If l = 0 Then y = 0 Else y = BufY(l - 1)
        o = TabX(TabXIdxArr(j) + k)
        k += 1 : x = TabX(TabXIdxArr(j) + k)
        Select Case x
            Case Cod
                k += 1 : x = TabX(TabXIdxArr(j) + k)
                If o = 61 Then
                    If x = PlCod Then
                        k += 1 : x = TabX(TabXIdxArr(j) + k)
                        'y= byt in bufy
                        'x= postab from BS
                        If (TypTab(y) And x) <> 0 Then BSFlg = True
                    ElseIf x = MiCod Then
                        k += 1 : x = TabX(TabXIdxArr(j) + k)
                        'y= byt in bufy
                        'x= postab from BS
                        If (TypTab(y) And x) = 0 Then BSFlg = True
                    End If
                ElseIf o = 35 Then
                    If x = PlCod Then
                        k += 1 : x = TabX(TabXIdxArr(j) + k)
                        'y= byt in bufy
                        'x= postab from BS
                        If (TypTab(y) And x) = 0 Then BSFlg = True
                    ElseIf x = MiCod Then
                        k += 1 : x = TabX(TabXIdxArr(j) + k)
                        'y= byt in bufy
                        'x= postab from BS
                        If (TypTab(y) And x) <> 0 Then BSFlg = True
                    End If
                End If
            Case Else
                z = TabX(TabXIdxArr(j) + k)
                If y = z And o = 61 Then BSFlg = True
                If y < z And o = 60 Then BSFlg = True
                If y > z And o = 62 Then BSFlg = True
                If y <> z And o = 35 Then BSFlg = True
        End Select
    End Sub

    ''' <summary>
    ''' Shows bytes BufShowStart through BufShowStop of the buffer chosen by the radio buttons,
    ''' clamped to the buffer's end, so one block holds up to 10001 bytes. Cod and the byte after it
    ''' appear as "[FF", that byte in hex and "]". Bytes below 32 and byte 160 appear as bracketed
    ''' hex without padding, and all other bytes as characters. Example: byte 9 shows as "[9]".
    ''' </summary>
    Private Sub ShowBufer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowBufer.Click
        Dim buf As String = ""
        TextBox1.Clear()
        If RBTabI.Checked Then
            If BufI.Length = 0 Then GoTo NoDataHere
            ' The shared field m is the index here too; the Cod branch steps it once more to skip
            ' the code byte.
            For m = BufShowStart To Math.Min(BufShowStop, BufI.Length - 1)
                x = BufI(m)
                If x = Cod Then
                    buf = buf & "[FF"
                    m += 1 : x = BufI(m) : buf = buf & Convert.ToString(x, 16) & "]"
                ElseIf (x < 32) Or (x = 160) Then
                    buf = buf & "[" & Convert.ToString(x, 16) & "]"
                Else
                    buf = buf & Chr(x)
                End If
            Next
            TextBox1.Text = buf
        ElseIf RBTabA.Checked Then
            If BufA.Length = 0 Then GoTo NoDataHere
            For m = BufShowStart To Math.Min(BufShowStop, BufA.Length - 1)
                x = BufA(m)
                If x = Cod Then
                    buf = buf & "[FF"
                    m += 1 : x = BufA(m) : buf = buf & Convert.ToString(x, 16) & "]"
                ElseIf (x < 32) Or (x = 160) Then
                    buf = buf & "[" & Convert.ToString(x, 16) & "]"
                Else
                    buf = buf & Chr(x)
                End If
            Next
        ElseIf RBTabB.Checked Then
            If BufB.Length = 0 Then GoTo NoDataHere
            For m = BufShowStart To Math.Min(BufShowStop, BufB.Length - 1)
                x = BufB(m)
                If x = Cod Then
                    buf = buf & "[FF"
                    m += 1 : x = BufB(m) : buf = buf & Convert.ToString(x, 16) & "]"
                ElseIf (x < 32) Or (x = 160) Then
                    buf = buf & "[" & Convert.ToString(x, 16) & "]"
                Else
                    buf = buf & Chr(x)
                End If
            Next
        ElseIf RBTabC.Checked Then
            If BufC.Length = 0 Then GoTo NoDataHere
            For m = BufShowStart To Math.Min(BufShowStop, BufC.Length - 1)
                x = BufC(m)
                If x = Cod Then
                    buf = buf & "[FF"
                    m += 1 : x = BufC(m) : buf = buf & Convert.ToString(x, 16) & "]"
                ElseIf (x < 32) Or (x = 160) Then
                    buf = buf & "[" & Convert.ToString(x, 16) & "]"
                Else
                    buf = buf & Chr(x)
                End If
            Next
        ElseIf RBTabD.Checked Then
            If BufD.Length = 0 Then GoTo NoDataHere
            For m = BufShowStart To Math.Min(BufShowStop, BufD.Length - 1)
                x = BufD(m)
                If x = Cod Then
                    buf = buf & "[FF"
                    m += 1 : x = BufD(m) : buf = buf & Convert.ToString(x, 16) & "]"
                ElseIf (x < 32) Or (x = 160) Then
                    buf = buf & "[" & Convert.ToString(x, 16) & "]"
                Else
                    buf = buf & Chr(x)
                End If
            Next
        ElseIf RBTabE.Checked Then
            If BufE.Length = 0 Then GoTo NoDataHere
            For m = BufShowStart To Math.Min(BufShowStop, BufE.Length - 1)
                x = BufE(m)
                If x = Cod Then
                    buf = buf & "[FF"
                    m += 1 : x = BufE(m) : buf = buf & Convert.ToString(x, 16) & "]"
                ElseIf (x < 32) Or (x = 160) Then
                    buf = buf & "[" & Convert.ToString(x, 16) & "]"
                Else
                    buf = buf & Chr(x)
                End If
            Next
        ElseIf RBTabF.Checked Then
            If BufF.Length = 0 Then GoTo NoDataHere
            For m = BufShowStart To Math.Min(BufShowStop, BufF.Length - 1)
                x = BufF(m)
                If x = Cod Then
                    buf = buf & "[FF"
                    m += 1 : x = BufF(m) : buf = buf & Convert.ToString(x, 16) & "]"
                ElseIf (x < 32) Or (x = 160) Then
                    buf = buf & "[" & Convert.ToString(x, 16) & "]"
                Else
                    buf = buf & Chr(x)
                End If
            Next
        ElseIf RBTabG.Checked Then
            If BufG.Length = 0 Then GoTo NoDataHere
            For m = BufShowStart To Math.Min(BufShowStop, BufG.Length - 1)
                x = BufG(m)
                If x = Cod Then
                    buf = buf & "[FF"
                    m += 1 : x = BufG(m) : buf = buf & Convert.ToString(x, 16) & "]"
                ElseIf (x < 32) Or (x = 160) Then
                    buf = buf & "[" & Convert.ToString(x, 16) & "]"
                Else
                    buf = buf & Chr(x)
                End If
            Next
        ElseIf RBTabH.Checked Then
            If BufH.Length = 0 Then GoTo NoDataHere
            For m = BufShowStart To Math.Min(BufShowStop, BufH.Length - 1)
                x = BufH(m)
                If x = Cod Then
                    buf = buf & "[FF"
                    m += 1 : x = BufH(m) : buf = buf & Convert.ToString(x, 16) & "]"
                ElseIf (x < 32) Or (x = 160) Then
                    buf = buf & "[" & Convert.ToString(x, 16) & "]"
                Else
                    buf = buf & Chr(x)
                End If
            Next
        ElseIf RBTabO.Checked Then
            If BufO.Length = 0 Then GoTo NoDataHere
            For m = BufShowStart To Math.Min(BufShowStop, BufO.Length - 1)
                x = BufO(m)
                If x = Cod Then
                    buf = buf & "[FF"
                    m += 1 : x = BufO(m) : buf = buf & Convert.ToString(x, 16) & "]"
                ElseIf (x < 32) Or (x = 160) Then
                    buf = buf & "[" & Convert.ToString(x, 16) & "]"
                Else
                    buf = buf & Chr(x)
                End If
            Next
        End If
        TextBox1.Text = buf
        Exit Sub
' Reached when the selected buffer is empty; with no radio button checked, the box stays empty.
NoDataHere:     TextBox1.Text = "No data in buffer"
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Block n starts at byte n * 10000. Example: block 3 shows bytes 30000 to 40000.
        BufShowBlock = Convert.ToInt32(NumericUpDown1.Value)
        BufShowStart = BufShowBlock * 10000
        BufShowStop = BufShowStart + 10000
    End Sub

    Private Sub BtnDestin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDestin.Click
        ' Cancel leaves DestinBox unchanged.
        If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        DestinBox.Text = SaveFileDialog1.FileName
    End Sub

    ''' <summary>
    ''' Same calculation as NumericUpDown1_ValueChanged; this handler is the one attached through
    ''' Handles.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        BufShowBlock = Convert.ToInt32(NumericUpDown1.Value)
        BufShowStart = BufShowBlock * 10000
        BufShowStop = BufShowStart + 10000
    End Sub

End Class
