' Declares the designer-generated half of the CX4 form: its WinForms controls, a large block of
' form-level state, the constructor and Dispose. The state is fixed-size byte buffers and tables
' sized from BufSz, a run of byte marker codes at the top of the byte range, and operator and type
' character sets. Because these are instance fields, every method of the form shares them,
' including the single-letter scratch variables. Field initializers run before the constructor
' body, so all arrays already exist when InitializeComponent creates the controls. Imports
' System.IO supplies the StreamReader and BinaryWriter types used for InBuf and OutBuf.
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CX4
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles clauses bind to these controls; assigning a
    ''' new control to the field unhooks the old one and hooks the new one. Each field stays Nothing
    ''' until InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents SourceBox As System.Windows.Forms.ComboBox
    Friend WithEvents DestinBox As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripDropDownButtonFile As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripDropDownButtonTables As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents SourceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DestinationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadTablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButtonDebug As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TracePointToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BreakAtToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButtonRun As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BatchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolStripAbout As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AboutCXToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents BtnRun As System.Windows.Forms.Button
    Friend WithEvents ConvStepAtoGBox As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Ten radio buttons, the ten size text boxes below them and the ten check boxes use the
    ''' letters I, A to H and O, the same suffixes as BufI, BufA to BufH and BufO. R and T, declared
    ''' further down, have only a radio button and a text box.
    ''' </summary>
    Friend WithEvents RBTabI As System.Windows.Forms.RadioButton
    Friend WithEvents RBTabA As System.Windows.Forms.RadioButton
    Friend WithEvents RBTabB As System.Windows.Forms.RadioButton
    Friend WithEvents RBTabC As System.Windows.Forms.RadioButton
    Friend WithEvents RBTabD As System.Windows.Forms.RadioButton
    Friend WithEvents RBTabE As System.Windows.Forms.RadioButton
    Friend WithEvents RBTabF As System.Windows.Forms.RadioButton
    Friend WithEvents RBTabG As System.Windows.Forms.RadioButton
    Friend WithEvents RBTabH As System.Windows.Forms.RadioButton
    Friend WithEvents RBTabO As System.Windows.Forms.RadioButton
    Friend WithEvents TxTabISz As System.Windows.Forms.TextBox
    Friend WithEvents TxTabASz As System.Windows.Forms.TextBox
    Friend WithEvents TxTabBSz As System.Windows.Forms.TextBox
    Friend WithEvents TxTabCSz As System.Windows.Forms.TextBox
    Friend WithEvents TxTabDSz As System.Windows.Forms.TextBox
    Friend WithEvents TxTabESz As System.Windows.Forms.TextBox
    Friend WithEvents TxTabFSz As System.Windows.Forms.TextBox
    Friend WithEvents TxTabGSz As System.Windows.Forms.TextBox
    Friend WithEvents TxTabHSz As System.Windows.Forms.TextBox
    Friend WithEvents TxTabOSz As System.Windows.Forms.TextBox
    Friend WithEvents BtnShowTbl As System.Windows.Forms.Button
    Friend WithEvents CheckBoxI As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxA As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxB As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxC As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxD As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxE As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxF As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxG As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxH As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxO As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents BtnDestin As System.Windows.Forms.Button
    Friend WithEvents BtnLdTable As System.Windows.Forms.Button
    Friend WithEvents BtnSource As System.Windows.Forms.Button
    Friend WithEvents ShowBufer As System.Windows.Forms.Button
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents RBTabR As System.Windows.Forms.RadioButton
    Friend WithEvents TxTabRSz As System.Windows.Forms.TextBox
    Friend WithEvents TxTabTSz As System.Windows.Forms.TextBox
    Friend WithEvents RBTabT As System.Windows.Forms.RadioButton
    Friend WithEvents BtnSearch As System.Windows.Forms.Button
    Friend WithEvents TBSearch As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox

#Region "Declarations"
    Dim dspstr As String = ""

    '---Khai bao kieu du lieu 
    Public FilePath, FileName, FileType, MyFile As String
    Public TablesPath, TablesName, TablesType As String
    Public SourcePath, DestinPath, SourceFile, DestinFile As String
    Public SourceFileArr As Array
    Public SourceFileArrL As Integer
    Public CurTableFile As String
    Public CurLBufPos As Integer
    Public CurTablePos As Integer
    Public CurTblLd As Boolean
    '--- Khai bao hang so

    Private CrLf As String = ControlChars.CrLf
    Private ErrMsg As String
    ''' <summary>
    ''' Const is fixed at compile time, unlike the Dim byte codes below, which are ordinary instance
    ''' fields that running code could reassign.
    ''' </summary>
    Public Const C1 As Integer = 65281
    ''' <summary>
    ''' The marker codes run downward one step at a time from &amp;HFF to &amp;HE9, except that Cod
    ''' and CodFF both hold &amp;HFF. Any new code chosen from this range should therefore avoid
    ''' values already in use.
    ''' </summary>
    Dim Cod As Byte = &HFF   ' ko thay doi duoc
    Dim CodFF As Byte = &HFF
    Dim EoT As Byte = &HFE   ' End of Outp Table
    Dim EoS As Byte = &HFD   ' End of Outp String
    Dim EoL As Byte = &HFC
    Dim LCod As Byte = &HFB   ' Log Value
    Dim SLA As Byte = &HFA   '' Start Last Active Cell
    Dim ELA As Byte = &HF9   '' End Last Active Cell
    Dim PCod As Byte = &HF8   '' Repetition count
    Dim JCod As Byte = &HF7   '' Shifting code
    Dim ICod As Byte = &HF6   ' Phase Shifting
    Dim PlCod As Byte = &HF5   ' Positive Phase Shift (#+)
    Dim MiCod As Byte = &HF4   ' Negative Phase Shift (#-)
    Dim DelTab As Byte = &HF3
    Dim NewDel As Byte = &HF2 'New (generated) Table delimiter
    Dim OCod As Byte = &HF1
    Dim CCod As Byte = &HF0
    Dim BSCod As Byte = &HEF
    Dim KCod As Byte = &HEE ''   ' K Cell
    Dim XCod As Byte = &HED
    Dim MCod As Byte = &HEC ''   ' Marker Code
    Dim QCod As Byte = &HEB ''   ' Length marker in convert compare
    Dim RCod As Byte = &HEA ''   ' Length marker in convert product
    Dim HCod As Byte = &HE9 ''   ' C4 Directive
    ''' <summary>
    ''' These are declared As Object, so each holds a boxed Integer, and comparisons or arithmetic
    ''' with them go through late binding rather than byte comparison.
    ''' </summary>
    Dim StartBatch As Object = &H1 ''   ' Start of Batch
    Dim EndBatch As Object = &H4 ''   ' End of Batch
    Dim StartFile As Object = &H2 ''   ' Start of file
    Dim EndFile As Object = &H3 ''   ' End of file
    Dim StartFileName As Object = &H21 ''   ' Start of filename
    Dim EndFileName As Object = &H20 ''   ' End of filename

    ''' <summary>
    ''' HLoperators contains every character of VLoperators plus ":", "+", "-", "%" and "&amp;".
    ''' Likewise HLChrTyp is VLChrTyp with "x" appended.
    ''' </summary>
    Dim HLoperators As String = ":=#<>+-!%&"
    Dim VLoperators As String = "=#<>!"
    Dim VLChrTyp As String = "acjklnstuv"
    Dim HLChrTyp As String = "acjklnstuvx"
    '--- Globale variable
    Dim VL As Boolean = True

    '---- wird berechnet
    Private LdChrToByteRes, LdValToByteRes, LdHexToByteRes, LdStrToByteRes As Byte

    '--- wird im Hauptprogramm gelesen und an LoadRun weitegeben
    Private DelTabNr As Integer = 0
    ''' <summary>
    ''' TabNr and DelTabNr start at zero, while Repeat starts at one.
    ''' </summary>
    Private TabNr As Integer = 0
    Private Repeat As Integer = 1
    Private LFlg, BSFlg, RightPar As Boolean

    '--- weitere Globale Variable
    Dim SavedInptr As Integer
    Dim SavedSLA As Integer = 0
    Dim LastEol As Integer = 0
    Public LoadErrorCount As Integer
    Public LoadErrorFlag As Boolean = False
    Public LoadMsg001 As String = "Loading..."
    Public LoadMsg002 As String
    Public LoadMsg003 As String
    Public CXValid As Integer
    Public ExpireDate As Date = #5/1/2021#
    Public Today As Date
    Public DateStr As String


    '--- TypTab Relevant fuer input cell adressing
    Private TypTab(256) As Byte
    ''' <summary>
    ''' A VB bound of 256 gives 257 elements, indexes 0 to 256, so each of these tables can be
    ''' indexed by any Byte value without overflow.
    ''' </summary>
    Private InpTab(256) As Byte
    Private RunTab(256) As Byte
    Private InpCells As Byte = &H10
    Private OutCells As Byte = &HE0

    ''' <summary>
    ''' ChrTyp holds 33 elements and JkrBuf holds 1001. Each Cells array holds 257 elements, one per
    ''' Byte value plus one.
    ''' </summary>
    Dim ChrTyp(32) As Byte
    Dim JkrBuf(1000) As Byte
    Dim CurCells(256) As Byte
    Dim CellsA(256) As Byte
    Dim CellsB(256) As Byte
    Dim CellsC(256) As Byte
    Dim CellsD(256) As Byte
    Dim CellsE(256) As Byte
    Dim CellsF(256) As Byte
    Dim CellsG(256) As Byte
    Dim CellsH(256) As Byte
    Dim CurCellNr As Byte
    ''' <summary>
    ''' The buffers below are sized from this field when the initializers run, in declaration order,
    ''' so BufSz must stay declared above them. Each such buffer gets BufSz + 1 = 100001 elements,
    ''' and changing BufSz later does not resize arrays that already exist.
    ''' </summary>
    Dim BufSz As Integer = 100000
    Dim BufSx As Integer = 10000000
    Dim NewSz As Integer

    ' --- Table holen in TKonvBuf --------------------
    Dim TableBuffer(BufSz) As Byte
    ''' <summary>
    ''' CurTab mirrors TableBuffer's size, and CurTabIdxArr gives 1001 integer slots, indexes 0 to
    ''' 1000.
    ''' </summary>
    Dim CurTab(BufSz) As Byte
    Dim CurTabIdxArr(1000) As Integer
    Dim CurTabIdx As Integer

    Dim CurTable As Char   'SourceBuf(0) [A..Z]
    Dim CurTabNr As Integer  'Nr der Tablestr. [1..n]
    Dim CurDelTabNr As Integer  'Delimiter Nr.
    Dim CurTableLine As Integer

    '--- Rohdaten einlesen / ausgeben. ------------------
    Dim BufI(BufSz) As Byte
    ''' <summary>
    ''' Each raw buffer from BufI through BufO is a separate 100001-byte array, so the form
    ''' allocates about one megabyte for these ten alone.
    ''' </summary>
    Dim BufA(BufSz) As Byte
    Dim BufB(BufSz) As Byte
    Dim BufC(BufSz) As Byte
    Dim BufD(BufSz) As Byte
    Dim BufE(BufSz) As Byte
    Dim BufF(BufSz) As Byte
    Dim BufG(BufSz) As Byte
    Dim BufH(BufSz) As Byte
    Dim BufO(BufSz) As Byte

    '--- Convert-Compare Tabellen -------
    Dim TabA(BufSz) As Byte
    ''' <summary>
    ''' Each Tab letter follows the same pattern: a byte table of BufSz + 1 elements, an index array
    ''' of 1001 integers, and two integer length fields. TabX, LenTabX and TabXIdxArr follow it too
    ''' but are Public, though TabX has no second length field.
    ''' </summary>
    Dim TabAIdxArr(1000) As Integer
    Dim LenTabA As Integer
    Dim LenTabAIdxArr As Integer
    Dim TabB(BufSz) As Byte
    Dim TabBIdxArr(1000) As Integer
    Dim LenTabB As Integer
    Dim LenTabBIdxArr As Integer
    Dim TabC(BufSz) As Byte
    Dim TabCIdxArr(1000) As Integer
    Dim LenTabC As Integer
    Dim LenTabCIdxArr As Integer
    Dim TabD(BufSz) As Byte
    Dim TabDIdxArr(1000) As Integer
    Dim LenTabD As Integer
    Dim LenTabDIdxArr As Integer
    Dim TabE(BufSz) As Byte
    Dim TabEIdxArr(1000) As Integer
    Dim LenTabE As Integer
    Dim LenTabEIdxArr As Integer
    Dim TabF(BufSz) As Byte
    Dim TabFIdxArr(1000) As Integer
    Dim LenTabF As Integer
    Dim LenTabFIdxArr As Integer
    Dim TabG(BufSz) As Byte
    Dim TabGIdxArr(1000) As Integer
    Dim LenTabG As Integer
    Dim LenTabGIdxArr As Integer
    Dim TabH(BufSz) As Byte
    Dim TabHIdxArr(1000) As Integer
    Dim LenTabH As Integer
    Dim LenTabHIdxArr As Integer
    Public TabX(BufSz) As Byte
    Public LenTabX As Integer
    Public TabXIdxArr(1000) As Integer

    Public BufX(BufSz) As Byte
    Public BufY(BufSz) As Byte

    ''' <summary>
    ''' DelTabArr is 9 by 9 integers (bounds 0 to 8). QArray is 9 rows by 257 byte columns, so its
    ''' second index accepts any Byte value.
    ''' </summary>
    Dim DelTabArr(8, 8) As Integer
    Dim QArray(8, 256) As Byte
    Dim QLength As Integer
    Dim QOper As Byte
    Dim RLength As Integer
    Dim ROper As Byte

    Dim res As String
    ''' <summary>
    ''' These single-letter fields are form-wide, so any two methods that both use them share the
    ''' values, and a nested call can overwrite a value its caller still needs.
    ''' </summary>
    Dim i, j, k, l, m, n, q As Integer
    Dim o, x, y, z, v, w As Byte
    Dim s, t As String
    Dim u As String


    Dim ConvActive As Boolean = True
    Dim CaseIndep As Boolean = False

    '---BufByteToChr 
    Dim InBuf As StreamReader
    ''' <summary>
    ''' InBuf is read as text through a StreamReader, while OutBuf writes raw bytes through a
    ''' BinaryWriter. InputBytes and OutputBytes follow the same BufSz + 1 sizing as the other
    ''' buffers.
    ''' </summary>
    Dim OutBuf As BinaryWriter
    Dim InputBuffer As String
    Dim InputBytes(BufSz) As Byte
    Dim OutputBytes(BufSz) As Byte
    ''' <summary>
    ''' The default display window spans positions 0 to 10000, one tenth of BufSz.
    ''' </summary>
    Dim BufShowStart As Integer = 0
    Dim BufShowStop As Integer = 10000
    Dim BufShowBlock As Integer = 0

    Dim RunFlg As Boolean = False
    Dim ExitFlg As Boolean = False

    ''' <summary>
    ''' A bound of 5 gives six string slots, indexes 0 to 5.
    ''' </summary>
    Dim pararray(5) As String
    Dim ArgNr As Integer = 0
    Dim ArgInneh As String

    'Searchstring while reading in Sourcefile
    Dim SearchStr As String 'String as searchstring
    Dim SearchHit As Integer = 0
    Dim SearchStart As Integer   ' Start index in Buffer for Search
    ''' <summary>
    ''' The value is read from application settings once, when the form's field initializers run, so
    ''' later changes to the setting are not seen by this field.
    ''' </summary>
    Dim teststring As Object = My.Settings.teststring
    Dim dlgOpenWordFile As OpenFileDialog

#End Region

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, since until then every
    ''' WithEvents field above is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees the base form is disposed even if disposing the component container
        ' throws.
        Try
            ' Managed components are released only on an explicit Dispose (disposing True), not
            ' when called from finalization, and only if the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
