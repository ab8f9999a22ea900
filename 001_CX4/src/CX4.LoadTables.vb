' Reads the table set named by TablesPath and TablesName from text files with fixed extensions and
' turns each file into byte arrays for the form. Three block tables (.tr, .tt, .ti) must each hold
' exactly 256 byte values. Eight conversion tables (.ta to .th) are compiled from a small command
' language into byte code, in which each command is Cod followed by a command code, plus an index
' of line and section starts. LoadBlock and LoadTable share the cursor CurLBufPos, the buffer
' TableBuffer, the scratch fields x, y and z and the Ld helpers, and both write into CurTab. So
' LoadTables sets CurTableFile and CurTable before each load and copies CurTab out straight after
' it.
Imports System.IO

Partial Public Class CX4
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Loads the block tables through LoadBlock, then the conversion tables through LoadTable,
	''' always in the same order. Each load overwrites CurTab, so its result is copied into the
	''' table's own array before the next load starts. Every file that loaded is listed in
	''' ConvStepAtoGBox.
	''' </summary>
	Public Sub LoadTables()
		TextBox1.Text = LoadMsg001
		LoadErrorCount = 0
		ConvStepAtoGBox.Items.Clear()
		Initialize()
		' With no table set name nothing is loaded and the status text is cleared again.
		If TablesName = "" Then
			TextBox1.Text = "" : Exit Sub
		End If

		CurTableFile = TablesPath & TablesName & ".tr"
		CurTable = "R"c
		LoadBlock()
		' A block table is copied, and its size shown, only when LoadBlock found exactly 256
		' values, so a missing or faulty file leaves RunTab untouched by this call.
		If CurTblLd Then
			ConvStepAtoGBox.Items.Add(CurTableFile)
			TxTabRSz.Text = CurTablePos.ToString 'runes
			Array.Copy(CurTab, RunTab, RunTab.Length)
		End If

		CurTableFile = TablesPath & TablesName & ".tt"
		CurTable = "T"c
		LoadBlock()
		If CurTblLd Then
			ConvStepAtoGBox.Items.Add(CurTableFile)
			TxTabTSz.Text = CurTablePos.ToString 'Type 
			Array.Copy(CurTab, TypTab, TypTab.Length)
		End If

		CurTableFile = TablesPath & TablesName & ".ti"
		CurTable = "I"c
		LoadBlock()
		If CurTblLd Then
			ConvStepAtoGBox.Items.Add(CurTableFile)
			TxTabISz.Text = CurTablePos.ToString  'Input 
			Array.Copy(CurTab, InpTab, InpTab.Length)
		End If


		CurTableFile = TablesPath & TablesName & ".ta"
		CurTable = "A"c
		LoadTable()

		' Unlike the block tables, the size is shown and the table copied even when loading
		' failed. A missing file gives 0 because LoadTable clears CurTablePos before testing for
		' the file, and a parse error leaves the count of entries written before the failing item.
		TxTabASz.Text = CurTablePos.ToString 'Encoding
		If CurTblLd Then
			ConvStepAtoGBox.Items.Add(CurTableFile)
			' A conversion step's checkbox can only be enabled when its table loaded, and loading
			' also turns it on.
			CheckBoxA.Enabled = True
			CheckBoxA.Checked = True
		Else
			CheckBoxA.Enabled = False
			CheckBoxA.Checked = False
		End If
		' LenTabA is the number of byte-code entries and LenTabAIdxArr the number of index entries
		' that LoadTable counted, one per '.' line end or ':' section.
		LenTabA = CurTablePos : LenTabAIdxArr = CurTabIdx
		' ReDim to upper bound LenTabA gives one slot more than the copied entries, and that slot
		' is set to 0 as a terminator; e.g. 40 entries give TabA(0..40) with TabA(40) = 0.
		ReDim Preserve TabA(LenTabA) : Array.Copy(CurTab, TabA, LenTabA) : TabA(LenTabA) = 0
		' CurTabIdxArr holds entries 0 to CurTabIdx; entries 0 to CurTabIdx-1 are copied and the
		' slot at CurTabIdx is then set to 0.
		ReDim Preserve TabAIdxArr(LenTabAIdxArr) : Array.Copy(CurTabIdxArr, TabAIdxArr, LenTabAIdxArr) : TabAIdxArr(LenTabAIdxArr) = 0

		CurTableFile = TablesPath & TablesName & ".tb"
		CurTable = "B"c
		LoadTable()

		' Tables B to H repeat the pattern of table A, each with its own size box, checkbox,
		' length fields and arrays.
		TxTabBSz.Text = CurTablePos.ToString  'Decoding 
		If CurTblLd Then
			ConvStepAtoGBox.Items.Add(CurTableFile)
			CheckBoxB.Enabled = True
			CheckBoxB.Checked = True
		Else
			CheckBoxB.Enabled = False
			CheckBoxB.Checked = False
		End If
		LenTabB = CurTablePos : LenTabBIdxArr = CurTabIdx
		ReDim Preserve TabB(LenTabB) : Array.Copy(CurTab, TabB, LenTabB) : TabB(LenTabB) = 0
		ReDim Preserve TabBIdxArr(LenTabBIdxArr) : Array.Copy(CurTabIdxArr, TabBIdxArr, LenTabBIdxArr) : TabBIdxArr(LenTabBIdxArr) = 0

		CurTableFile = TablesPath & TablesName & ".tc"
		CurTable = "C"c
		LoadTable()

		TxTabCSz.Text = CurTablePos.ToString  'Lower 
		If CurTblLd Then
			ConvStepAtoGBox.Items.Add(CurTableFile)
			CheckBoxC.Enabled = True
			CheckBoxC.Checked = True
		Else
			CheckBoxC.Enabled = False
			CheckBoxC.Checked = False
		End If
		LenTabC = CurTablePos : LenTabCIdxArr = CurTabIdx
		ReDim Preserve TabC(LenTabC) : Array.Copy(CurTab, TabC, LenTabC)  : TabC(LenTabC) = 0
		ReDim Preserve TabCIdxArr(LenTabCIdxArr) : Array.Copy(CurTabIdxArr, TabCIdxArr, LenTabCIdxArr) : TabCIdxArr(LenTabCIdxArr) = 0

		CurTableFile = TablesPath & TablesName & ".td"
		CurTable = "D"c
		LoadTable()

		TxTabDSz.Text = CurTablePos.ToString  'Upper  
		If CurTblLd Then
			ConvStepAtoGBox.Items.Add(CurTableFile)
			CheckBoxD.Enabled = True
			CheckBoxD.Checked = True
		Else
			CheckBoxD.Enabled = False
			CheckBoxD.Checked = False
		End If
		LenTabD = CurTablePos : LenTabDIdxArr = CurTabIdx
		ReDim Preserve TabD(LenTabD) : Array.Copy(CurTab, TabD, LenTabD) : TabD(LenTabD) = 0
		ReDim Preserve TabDIdxArr(LenTabDIdxArr) : Array.Copy(CurTabIdxArr, TabDIdxArr, LenTabDIdxArr) : TabDIdxArr(LenTabDIdxArr) = 0

		CurTableFile = TablesPath & TablesName & ".te"
		CurTable = "E"c
		LoadTable()

		TxTabESz.Text = CurTablePos.ToString  'Fwld  
		If CurTblLd Then
			ConvStepAtoGBox.Items.Add(CurTableFile)
			CheckBoxE.Enabled = True
			CheckBoxE.Checked = True
		Else
			CheckBoxE.Enabled = False
			CheckBoxE.Checked = False
		End If
		LenTabE = CurTablePos : LenTabEIdxArr = CurTabIdx
		ReDim Preserve TabE(LenTabE) : Array.Copy(CurTab, TabE, LenTabE) : TabE(LenTabE) = 0
		ReDim Preserve TabEIdxArr(LenTabEIdxArr) : Array.Copy(CurTabIdxArr, TabEIdxArr, LenTabEIdxArr) : TabEIdxArr(LenTabEIdxArr) = 0


		CurTableFile = TablesPath & TablesName & ".tf"
		CurTable = "F"c
		LoadTable()

		TxTabFSz.Text = CurTablePos.ToString  'Dnld 
		If CurTblLd Then
			ConvStepAtoGBox.Items.Add(CurTableFile)
			CheckBoxF.Enabled = True
			CheckBoxF.Checked = True
		Else
			CheckBoxF.Enabled = False
			CheckBoxF.Checked = False
		End If
		LenTabF = CurTablePos : LenTabFIdxArr = CurTabIdx
		ReDim Preserve TabF(LenTabF) : Array.Copy(CurTab, TabF, LenTabF) : TabF(LenTabF) = 0
		ReDim Preserve TabFIdxArr(LenTabFIdxArr) : Array.Copy(CurTabIdxArr, TabFIdxArr, LenTabFIdxArr) : TabFIdxArr(LenTabFIdxArr) = 0

		CurTableFile = TablesPath & TablesName & ".tg"
		CurTable = "G"c
		LoadTable()

		TxTabGSz.Text = CurTablePos.ToString  'User  
		If CurTblLd Then
			ConvStepAtoGBox.Items.Add(CurTableFile)
			CheckBoxG.Enabled = True
			CheckBoxG.Checked = True
		Else
			CheckBoxG.Enabled = False
			CheckBoxG.Checked = False
		End If
		LenTabG = CurTablePos : LenTabGIdxArr = CurTabIdx
		ReDim Preserve TabG(LenTabG) : Array.Copy(CurTab, TabG, LenTabG) : TabG(LenTabG) = 0
		ReDim Preserve TabGIdxArr(LenTabGIdxArr) : Array.Copy(CurTabIdxArr, TabGIdxArr, LenTabGIdxArr) : TabGIdxArr(LenTabGIdxArr) = 0

		CurTableFile = TablesPath & TablesName & ".th"
		CurTable = "H"c
		LoadTable()

		TxTabHSz.Text = CurTablePos.ToString  'Hexbyte 
		If CurTblLd Then
			ConvStepAtoGBox.Items.Add(CurTableFile)
			CheckBoxH.Enabled = True
			CheckBoxH.Checked = True
		Else
			CheckBoxH.Enabled = False
			CheckBoxH.Checked = False
		End If
		LenTabH = CurTablePos : LenTabHIdxArr = CurTabIdx
		ReDim Preserve TabH(LenTabH) : Array.Copy(CurTab, TabH, LenTabH) : TabH(LenTabH) = 0
		ReDim Preserve TabHIdxArr(LenTabHIdxArr) : Array.Copy(CurTabIdxArr, TabHIdxArr, LenTabHIdxArr) : TabHIdxArr(LenTabHIdxArr) = 0

		' LoadErrorCount is reset at the start and only read here; "OK" is appended to the load
		' message only if it is still 0 after all the loads.
		If LoadErrorCount = 0 Then TextBox1.Text = TextBox1.Text & "OK"
	End Sub

	'-----------------------------------
	Public Sub LoadBlock()  ''' load block conv table from file 
		' Parses a block table into CurTab: hex values, quoted strings and a '*' end marker,
		' skipping blanks, commas and ';' comments. CurTblLd tells the caller whether exactly 256
		' entries preceded the end marker.
		CurTablePos = 0 : CurTableLine = 1
		' A missing file is not reported: CurTblLd is cleared without calling DspErrMsg.
		If Dir(CurTableFile) = "" Then
			CurTblLd = False : Exit Sub
		End If
		TableBuffer = My.Computer.FileSystem.ReadAllBytes(CurTableFile)
		For CurLBufPos = 0 To TableBuffer.Length - 1 'Load

' A one- or two-digit decimal prefix whose first digit is 1 to 9 is parsed and then dropped,
' because y is overwritten with the byte after it. Since '0' cannot start a prefix, a '0' always
' starts a hex value.
y = TableBuffer(CurLBufPos)
If (y > 48) And (y < 58) Then
	z = TableBuffer(CurLBufPos + 1)
	If (z > 47) And (z < 58) Then
		y = Convert.ToSByte(Chr(y) & Chr(z), 10)
		CurLBufPos += 1
	Else
		y = y And &HF
	End If
	CurLBufPos += 1 : y = TableBuffer(CurLBufPos)
End If
' Bytes above '`' lose 32, so command letters may be lower case; quoted text is read again from
' TableBuffer and is not folded. Bytes from 128 up, and '`' itself, stay above '_' and end in the
' Case Else error.
If y > Asc("`") Then y -= 32 'to upper case;  
If y > Asc("_") Then ErrMsg = "Code error"

			Select Case y
				Case Asc(";") 'Comment?
					' The scan stops on the line feed, and Next steps past it, so the line count
					' is raised here rather than in the &HA case.
					Do While CurLBufPos < TableBuffer.Length AndAlso TableBuffer(CurLBufPos) <> &HA 'scan line ending or file end
						CurLBufPos += 1
					Loop : CurTableLine += 1
				Case Asc("0") 'Byte HEX value?
					' Moves past the '0' prefix so that LdHexToByte reads the digits and leaves
					' the value in LdHexToByteRes.
					CurLBufPos += 1
					LdHexToByte() : CurTab(CurTablePos) = LdHexToByteRes : CurTablePos += 1
				Case Asc("*") 'End of table?
					' The end marker takes two entries, Cod then EoT, which the count check after
					' the loop subtracts.
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = EoT : CurTablePos += 1
				Case Asc("'") 'string?
					CurLBufPos += 1
					' Each quoted byte becomes one entry, and only 20h to FEh is accepted; the
					' closing quote stays under CurLBufPos and Next skips it.
					Do While TableBuffer(CurLBufPos) <> Asc("'") 'scan string end
						y = TableBuffer(CurLBufPos)
						If y < &H20 Or y > &HFE Then LoadErrorFlag = True : ErrMsg = "Character error" : GoTo L_Err 'Latin-1 
						CurTab(CurTablePos) = y : CurTablePos += 1
						CurLBufPos += 1
					Loop
				Case &HA ' chr(10) new line
					CurTableLine += 1
				Case &HD 'chr(13) CR
				Case 9 ' chr(9) horizontal tabulator 
				Case Asc(" ")
				Case Asc(",")
				Case Else
					CurTab(CurTablePos) = TableBuffer(CurLBufPos) : CurTablePos += 1
					ErrMsg = "Code error" : GoTo L_Err
			End Select
		Next
		' Example: 256 values plus '*' leave CurTablePos at 258, which becomes 256 and loads; 255
		' values plus '*' give 255 and fail with this message. ErrMsg is set either way but only
		' shown on failure.
		CurTablePos -= 2 : ErrMsg = "Count error, not 256"
		If CurTablePos = 256 Then
			CurTblLd = True
		Else
' Jumps from inside the loop arrive here with their own ErrMsg already set.
L_Err:
			CurTblLd = False : DspErrMsg()
		End If

	End Sub

	'-----------------------------------
	Public Sub LoadTable()  ''' load conv table from file 
		'resets CurTableLine = 1

		TabNr = (Asc(CurTable) And 15) - 1
		' Compiles a conversion table into CurTab and records in CurTabIdxArr where each line and
		' ':' section starts. TabNr comes from CurTable: 'A' is 41h, And 15 gives 1, minus 1 gives
		' 0, and 'H' gives 7. VL is True in a line's left sequence and False after '/' until '.'.
		VL = True : CurTableLine = 1 : CurTab.Initialize() : CurTabIdxArr.Initialize()
		LoadErrorFlag = False : CurTablePos = 0 : CurTabIdx = 0 : CurLBufPos = 0 : LastEol = 0
		' Index entry 0 is the first line, starting at offset 0.
		CurTabIdxArr(CurTabIdx) = 0 'reset DelTab
		' A missing file leaves CurTablePos and CurTabIdx at 0, which LoadTables copies as an
		' empty table; no message is shown.
		If Dir(CurTableFile) = "" Then
			CurTblLd = False : Exit Sub 'no file
		End If

		' DelTabNr is not set before this point in LoadTable, so the slot cleared is the one at
		' its current value.
		DelTabArr(TabNr, DelTabNr) = 0 'reset DelTab

		TableBuffer = My.Computer.FileSystem.ReadAllBytes(CurTableFile)
		For CurLBufPos = 0 To TableBuffer.Length - 1 'Load

' Same count prefix as in LoadBlock, but kept in Repeat for the next '+', '-' or 'J'; e.g. "3+a"
' sets Repeat to 3.
y = TableBuffer(CurLBufPos)
If (y > 48 And y < 58) Then
	z = TableBuffer(CurLBufPos + 1) 'check next char
	If (z > 47 And z < 58) Then 'is it numberic 0..9
		y = Convert.ToSByte(Chr(y) & Chr(z), 10)
		CurLBufPos += 1
	Else
		y = y And &HF
	End If
	Repeat = y
	CurLBufPos += 1 : y = TableBuffer(CurLBufPos)
End If
If y > Asc("`") Then y -= 32 'to upper case; 
If y > Asc("_") Then ErrMsg = "Code error"

			Select Case y
				Case Asc(";") 'Comment?
					Do While CurLBufPos < TableBuffer.Length AndAlso TableBuffer(CurLBufPos) <> &HA 'scan line ending or file end
						CurLBufPos += 1
					Loop : CurTableLine += 1
				Case Asc("0") 'Byte HEX value?
					CurLBufPos += 1
					LdHexToByte() : CurTab(CurTablePos) = LdHexToByteRes : CurTablePos += 1
				Case Asc("C")
					' C itself emits only Cod; LdNumToByte reads the number, and values C0h to FFh
					' fail the load after the number has been read.
					CurTab(CurTablePos) = Cod : CurTablePos += 1
					CurLBufPos += 1 : LdNumToByte()
					ErrMsg = "Int Code must be < C0h" : If LdValToByteRes > &HBF Then GoTo L_Err
				Case Asc("L") 'Local var
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = LCod : CurTablePos += 1
					CurLBufPos += 1 : LdNumToByte() 'local var number 
					LdChkOper() : LdValToByte() 'operator range ()
				Case Asc("O")
					ErrMsg = "Right Seq only" : If VL Then GoTo L_Err
					' O reads no number; this extra step together with Next skips the byte after
					' the letter.
					CurLBufPos += 1
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = OCod : CurTablePos += 1
				Case Asc("(")
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = SLA : CurTablePos += 1
				Case Asc(")")
					' LoadTable only sets RightPar on ')' and clears it on '+'.
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = ELA : CurTablePos += 1 : RightPar = True
				Case Asc("P")
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = PCod : CurTablePos += 1
					' Stepping back one makes the loop's Next resume at the byte where LdNumToByte
					' stopped, so that byte is parsed as the next item.
					CurLBufPos += 1 : LdNumToByte() : CurLBufPos -= 1
				Case Asc("M") 
					ErrMsg = "Left Seq only" : If Not VL Then GoTo L_Err
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = MCod : CurTablePos += 1
					CurLBufPos += 1 : LdNumToByte() : CurLBufPos -= 1
				Case Asc("+")
					RightPar = False : CurLBufPos += 1
					LdChrToByte() 'char for repetition
					' Each repetition emits a three-entry triple Cod, PlCod, char, so "3+a" gives
					' 9 entries. Repeat then returns to 1, so an unprefixed '+', '-' or 'J' emits
					' one triple.
					Do While Repeat <> 0 '+: reapeat char
						CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = PlCod : CurTablePos += 1
						CurTab(CurTablePos) = LdChrToByteRes : CurTablePos += 1 : Repeat -= 1 
					Loop : Repeat = 1
				Case Asc("-")
					CurLBufPos += 1 : LdChrToByte()
					Do While Repeat <> 0 '-: reapeat char
						CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = MiCod : CurTablePos += 1
						CurTab(CurTablePos) = LdChrToByteRes : CurTablePos += 1 : Repeat -= 1 
					Loop : Repeat = 1
				Case Asc("J")
					' J works like '+' with FFh as the character and reads no character from the
					' file.
					Do While Repeat <> 0 '+ : insert 'FF'
						CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = PlCod : CurTablePos += 1
						CurTab(CurTablePos) = &HFF : CurTablePos += 1 : Repeat -= 1 
					Loop : Repeat = 1
				Case Asc("I") 
					ErrMsg = "Left Seq only" : If Not VL Then GoTo L_Err
					CurLBufPos += 1 : x = TableBuffer(CurLBufPos) 
					ErrMsg = "Error in X-string" : If x <> Asc("'") Then GoTo L_Err 'if it is not ' 
					CurLBufPos += 1 : x = TableBuffer(CurLBufPos)
					Do While x <> Asc("'") 'scan x-string end
						CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = ICod : CurTablePos += 1
						CurTab(CurTablePos) = x : CurTablePos += 1 : CurLBufPos += 1 : x = TableBuffer(CurLBufPos)
					Loop
				Case Asc("X")
					ErrMsg = "Left Seq only" : If Not VL Then GoTo L_Err
					' LastEol is the CurTablePos just after the last '.', or 0 at the start, so
					' equality means nothing has been emitted on this line yet.
					ErrMsg = "X cannot be 1st in line" : If LastEol = CurTablePos Then GoTo L_Err
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = XCod : CurTablePos += 1
					CurLBufPos += 1 : LdNumToByte()
				Case Asc("K") 
					ErrMsg = "K cannot be 1st in line" : If LastEol = CurTablePos Then GoTo L_Err
					CurTab(CurTablePos) = Cod :  CurTablePos += 1 
					CurTab(CurTablePos) = KCod : CurTablePos += 1
					' The byte after the operator is consumed at once. '+' or '-' emits Cod with
					' PlCod or MiCod and then the character from LdChrToByte; any other byte fails
					' only in a right sequence.
					CurLBufPos += 1 : LdChkOper() : x = TableBuffer(CurLBufPos) : CurLBufPos += 1
					If x = Asc("+") Then
						CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = PlCod : CurTablePos += 1
						LdChrToByte() : CurTab(CurTablePos) = LdChrToByteRes 
					ElseIf x = Asc("-") Then
						CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = MiCod : CurTablePos += 1
						LdChrToByte() : CurTab(CurTablePos) = LdChrToByteRes
					Else 
				ErrMsg = "Gen error in \ code" : If Not VL Then GoTo L_Err
					End If : CurTablePos += 1
				Case Asc("Q")
					' In a left sequence Q takes a count of at most 8, a ':' and a maximum length
					' of at most 250, then the same '+', '-' or number tail as R; e.g. "Q3:20+a".
					' In a right sequence only the count is read.
					If VL Then
					ErrMsg = "Q cannot be 1st in line" : If LastEol = CurTablePos Then GoTo L_Err
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = QCod : CurTablePos += 1
					CurLBufPos += 1 : LdNumToByte()
					ErrMsg = "Q number must be max 8" : If LdValToByteRes > 8 Then GoTo L_Err
					' The ':' must be the byte where LdNumToByte stopped, since the cursor is not
					' stepped back here.
					x = TableBuffer(CurLBufPos) : ErrMsg = "Q error in max length" : If x <> Asc(":") Then GoTo L_Err
					CurLBufPos += 1 : LdNumToByte()
					ErrMsg = "Q error in max length" : If LdValToByteRes > 250 Then GoTo L_Err
					LdChkOper() : x = TableBuffer(CurLBufPos)
					If x = Asc("+") Then
						CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = PlCod : CurTablePos += 1
						CurLBufPos += 1 : LdChrToByte() : CurTab(CurTablePos) = LdChrToByteRes : CurTablePos += 1
					ElseIf x = Asc("-") Then
						CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = MiCod : CurTablePos += 1
						CurLBufPos += 1 : LdChrToByte() : CurTab(CurTablePos) = LdChrToByteRes : CurTablePos += 1
					Else
						LdNumToByte()
					End If
		Else
					'if right seq alone
						CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = QCod : CurTablePos += 1
						CurLBufPos += 1 : LdNumToByte()
						ErrMsg = "Q number must be max 8" : If LdValToByteRes > 8 Then GoTo L_Err
						CurLBufPos -= 1
		End If 
				Case Asc("R")
					' R has the left form of Q without the limit of 8 on its first number, and
					' either sequence may use it.
					ErrMsg = "R cannot be 1st in line" : If LastEol = CurTablePos Then GoTo L_Err
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = RCod : CurTablePos += 1
					CurLBufPos += 1 : LdNumToByte() : x = TableBuffer(CurLBufPos)
					ErrMsg = "R error in max length" : If x <> Asc(":") Then GoTo L_Err
					CurLBufPos += 1 : LdNumToByte()
					ErrMsg = "R error in max length" : If LdValToByteRes > 250 Then GoTo L_Err
					LdChkOper() : x = TableBuffer(CurLBufPos)
					If x = Asc("+") Then
						CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = PlCod : CurTablePos += 1
						CurLBufPos += 1 : LdChrToByte() : CurTab(CurTablePos) = LdChrToByteRes : CurTablePos += 1
					ElseIf x = Asc("-") Then
						CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = MiCod : CurTablePos += 1
						CurLBufPos += 1 : LdChrToByte() : CurTab(CurTablePos) = LdChrToByteRes : CurTablePos += 1
					Else
						LdNumToByte()
					End If
				Case Asc("H")
					' H is accepted only after '/', and the backslash only before it.
					ErrMsg = "must be in right seq" : If VL Then GoTo L_Err
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = HCod : CurTablePos += 1
					CurLBufPos += 1 : LdNumToByte()
				Case Asc("\")
					ErrMsg = "must be in left seq" : If Not VL Then GoTo L_Err
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = BSCod : CurTablePos += 1
					CurLBufPos += 1 : LdChkOper() : x = TableBuffer(CurLBufPos)
					If x = Asc("+") Then
						CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = PlCod : CurTablePos += 1
						CurLBufPos += 1 : LdChrToByte() : CurTab(CurTablePos) = LdChrToByteRes : CurTablePos += 1
					ElseIf x = Asc("-") Then
						CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = MiCod : CurTablePos += 1
						CurLBufPos += 1 : LdChrToByte() : CurTab(CurTablePos) = LdChrToByteRes : CurTablePos += 1
					Else
						LdNumToByte()
					End If
				Case Asc(":")
					' A section header must be T and a digit 0 to 7, e.g. ":T3"; the T is compared
					' unfolded, so only upper case passes. LoadErrorFlag stays True if the check
					' fails.
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = DelTab : CurTablePos += 1
					CurLBufPos += 1 'read Table number
					ErrMsg = "Table number error" : LoadErrorFlag = True
					x = TableBuffer(CurLBufPos) : If x <> Asc("T") Then GoTo L_Err
					CurLBufPos += 1 : x = TableBuffer(CurLBufPos) : DelTabNr = x And 15
					If DelTabNr > 7 Then GoTo L_Err
					' Example: ":T3" in table A after two lines (CurTabIdx 2) makes CurTabIdx 3,
					' stores the current position in CurTabIdxArr(3) and sets DelTabArr(0, 3) to
					' 3.
					LoadErrorFlag = False : CurTabIdx +=1 : CurTabIdxArr(CurTabIdx) = CurTablePos : DelTabArr(TabNr, DelTabNr) = CurTabIdx
				Case Asc("T")
					' T emits Cod, NewDel and one entry holding the table number, given bare as T5
					' or quoted as T'5'. A quoted form without its closing quote fails.
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = NewDel : CurTablePos += 1
					CurLBufPos += 1 'read Table number
					ErrMsg = "Table spec. error" : LoadErrorFlag = True
					x = TableBuffer(CurLBufPos) : If x = Asc("'") Then
						CurLBufPos += 1 :x = TableBuffer(CurLBufPos) : x = x And 15 ': tab number
						If x > 7 Then GoTo L_Err
						CurTab(CurTablePos) = x : CurLBufPos += 1 : x = TableBuffer(CurLBufPos) : If x = Asc("'") Then GoTo L_End Else GoTo L_Err
					Else 
						x = TableBuffer(CurLBufPos) : x = x And 15
						If x > 7 Then GoTo L_Err
						CurTab(CurTablePos) = x
					End If
L_End:
					CurTablePos += 1 : LoadErrorFlag = False

				Case Asc("*") 'End of table?
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = EoT : CurTablePos += 1
				Case Asc("/") 'end of sequence
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = EoS : CurTablePos += 1
					' '/' ends the line's left sequence; the checks on O, M, I, X, Q, K, H and the
					' backslash read VL.
					VL = False
				Case Asc(".")
					CurTab(CurTablePos) = Cod : CurTablePos += 1 : CurTab(CurTablePos) = EoL : CurTablePos += 1
					' '.' closes a line: the next index entry and LastEol point just past EoL, so
					' an EoL at offsets 10 and 11 gives 12, and the next line starts in its left
					' sequence.
					CurTabIdx +=1 : CurTabIdxArr(CurTabIdx) = CurTablePos : LastEol = CurTablePos : VL = True
				Case Asc("'") 'string?
					CurLBufPos += 1
					Do While TableBuffer(CurLBufPos) <> Asc("'") 'scan string end
						y = TableBuffer(CurLBufPos)
						If y < &H20 Or y > &HFE  Then LoadErrorFlag = True : ErrMsg = "Character error" : GoTo L_Err 'Latin-1 
						CurTab(CurTablePos) = y : CurTablePos += 1
						CurLBufPos += 1
					Loop
				Case &HA ' chr(10) new line
					CurTableLine += 1
				Case &HD 'chr(13) CR
				Case 9 ' chr(9) horizontal tabulator 
				Case Asc(" ")
				Case Asc(",")
				Case Else
					CurTab(CurTablePos) = TableBuffer(CurLBufPos) : CurTablePos += 1
					ErrMsg = "Code error" : GoTo L_Err
			End Select
		Next
		' Reaching the end of the buffer is success; there is no count check as in LoadBlock, and
		' Exit Sub keeps control out of L_Err.
		CurTblLd = True : Exit Sub

L_Err:
		CurTblLd = False : DspErrMsg()

	End Sub

	'-----------------------------------
	Private Sub LdStrToByte()
		' Reads a one-character quoted value: if the byte after the cursor is a quote, the byte
		' under the cursor becomes LdStrToByteRes and the cursor moves onto the quote. Otherwise
		' an error is shown, LoadErrorFlag is set and the result is whatever z held before.
		x = TableBuffer(CurLBufPos + 1)
		If x = Asc("'") Then
			z = TableBuffer(CurLBufPos)
		Else
			ErrMsg = "Character error" : DspErrMsg() : LoadErrorFlag = True
		End If
		LdStrToByteRes = z : CurLBufPos += 1
	End Sub

End Class
