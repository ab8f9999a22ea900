' Sets up the converter form and handles its commands. Initialize fills the lookup arrays InpTab,
' TypTab and ChrTyp with fixed values. AutoRun turns command-line switches into the table, source
' and destination text boxes, then may load tables, run the converter and close the form, in that
' order. Menu items and buttons open file dialogs that fill the same boxes. SplitFileName cuts a
' chosen path into the shared fields FilePath, FileName and FileType, which GetSourceName and
' GetTableName read right after the call. OpenFileDialog1 is shared by source and table selection,
' and each caller sets its own filter before showing it.
Partial Public Class CX4
    Inherits System.Windows.Forms.Form

    'Global Arrays


    Private Sub Initialize()
        '***Initialise Lookup Tables***
        InpTab.Initialize()
        ' InpTab maps each index from 0 to 254 to the same value, so a lookup returns its input
        ' unchanged in that range. Index 255 gets no value in this routine and keeps whatever the
        ' array already held.
        InpTab(0) = 0
        InpTab(1) = 1
        InpTab(2) = 2
        InpTab(3) = 3
        InpTab(4) = 4
        InpTab(5) = 5
        InpTab(6) = 6
        InpTab(7) = 7
        InpTab(8) = 8
        InpTab(9) = 9
        InpTab(10) = 10
        InpTab(11) = 11
        InpTab(12) = 12
        InpTab(13) = 13
        InpTab(14) = 14
        InpTab(15) = 15
        InpTab(16) = 16
        InpTab(17) = 17
        InpTab(18) = 18
        InpTab(19) = 19
        InpTab(20) = 20
        InpTab(21) = 21
        InpTab(22) = 22
        InpTab(23) = 23
        InpTab(24) = 24
        InpTab(25) = 25
        InpTab(26) = 26
        InpTab(27) = 27
        InpTab(28) = 28
        InpTab(29) = 29
        InpTab(30) = 30
        InpTab(31) = 31
        InpTab(32) = 32
        InpTab(33) = 33
        InpTab(34) = 34
        InpTab(35) = 35
        InpTab(36) = 36
        InpTab(37) = 37
        InpTab(38) = 38
        InpTab(39) = 39
        InpTab(40) = 40
        InpTab(41) = 41
        InpTab(42) = 42
        InpTab(43) = 43
        InpTab(44) = 44
        InpTab(45) = 45
        InpTab(46) = 46
        InpTab(47) = 47
        InpTab(48) = 48
        InpTab(49) = 49
        InpTab(50) = 50
        InpTab(51) = 51
        InpTab(52) = 52
        InpTab(53) = 53
        InpTab(54) = 54
        InpTab(55) = 55
        InpTab(56) = 56
        InpTab(57) = 57
        InpTab(58) = 58
        InpTab(59) = 59
        InpTab(60) = 60
        InpTab(61) = 61
        InpTab(62) = 62
        InpTab(63) = 63
        InpTab(64) = 64
        InpTab(65) = 65
        InpTab(66) = 66
        InpTab(67) = 67
        InpTab(68) = 68
        InpTab(69) = 69
        InpTab(70) = 70
        InpTab(71) = 71
        InpTab(72) = 72
        InpTab(73) = 73
        InpTab(74) = 74
        InpTab(75) = 75
        InpTab(76) = 76
        InpTab(77) = 77
        InpTab(78) = 78
        InpTab(79) = 79
        InpTab(80) = 80
        InpTab(81) = 81
        InpTab(82) = 82
        InpTab(83) = 83
        InpTab(84) = 84
        InpTab(85) = 85
        InpTab(86) = 86
        InpTab(87) = 87
        InpTab(88) = 88
        InpTab(89) = 89
        InpTab(90) = 90
        InpTab(91) = 91
        InpTab(92) = 92
        InpTab(93) = 93
        InpTab(94) = 94
        InpTab(95) = 95
        InpTab(96) = 96
        InpTab(97) = 97
        InpTab(98) = 98
        InpTab(99) = 99
        InpTab(100) = 100
        InpTab(101) = 101
        InpTab(102) = 102
        InpTab(103) = 103
        InpTab(104) = 104
        InpTab(105) = 105
        InpTab(106) = 106
        InpTab(107) = 107
        InpTab(108) = 108
        InpTab(109) = 109
        InpTab(110) = 110
        InpTab(111) = 111
        InpTab(112) = 112
        InpTab(113) = 113
        InpTab(114) = 114
        InpTab(115) = 115
        InpTab(116) = 116
        InpTab(117) = 117
        InpTab(118) = 118
        InpTab(119) = 119
        InpTab(120) = 120
        InpTab(121) = 121
        InpTab(122) = 122
        InpTab(123) = 123
        InpTab(124) = 124
        InpTab(125) = 125
        InpTab(126) = 126
        InpTab(127) = 127
        InpTab(128) = 128
        InpTab(129) = 129
        InpTab(130) = 130
        InpTab(131) = 131
        InpTab(132) = 132
        InpTab(133) = 133
        InpTab(134) = 134
        InpTab(135) = 135
        InpTab(136) = 136
        InpTab(137) = 137
        InpTab(138) = 138
        InpTab(139) = 139
        InpTab(140) = 140
        InpTab(141) = 141
        InpTab(142) = 142
        InpTab(143) = 143
        InpTab(144) = 144
        InpTab(145) = 145
        InpTab(146) = 146
        InpTab(147) = 147
        InpTab(148) = 148
        InpTab(149) = 149
        InpTab(150) = 150
        InpTab(151) = 151
        InpTab(152) = 152
        InpTab(153) = 153
        InpTab(154) = 154
        InpTab(155) = 155
        InpTab(156) = 156
        InpTab(157) = 157
        InpTab(158) = 158
        InpTab(159) = 159
        InpTab(160) = 160
        InpTab(161) = 161
        InpTab(162) = 162
        InpTab(163) = 163
        InpTab(164) = 164
        InpTab(165) = 165
        InpTab(166) = 166
        InpTab(167) = 167
        InpTab(168) = 168
        InpTab(169) = 169
        InpTab(170) = 170
        InpTab(171) = 171
        InpTab(172) = 172
        InpTab(173) = 173
        InpTab(174) = 174
        InpTab(175) = 175
        InpTab(176) = 176
        InpTab(177) = 177
        InpTab(178) = 178
        InpTab(179) = 179
        InpTab(180) = 180
        InpTab(181) = 181
        InpTab(182) = 182
        InpTab(183) = 183
        InpTab(184) = 184
        InpTab(185) = 185
        InpTab(186) = 186
        InpTab(187) = 187
        InpTab(188) = 188
        InpTab(189) = 189
        InpTab(190) = 190
        InpTab(191) = 191
        InpTab(192) = 192
        InpTab(193) = 193
        InpTab(194) = 194
        InpTab(195) = 195
        InpTab(196) = 196
        InpTab(197) = 197
        InpTab(198) = 198
        InpTab(199) = 199
        InpTab(200) = 200
        InpTab(201) = 201
        InpTab(202) = 202
        InpTab(203) = 203
        InpTab(204) = 204
        InpTab(205) = 205
        InpTab(206) = 206
        InpTab(207) = 207
        InpTab(208) = 208
        InpTab(209) = 209
        InpTab(210) = 210
        InpTab(211) = 211
        InpTab(212) = 212
        InpTab(213) = 213
        InpTab(214) = 214
        InpTab(215) = 215
        InpTab(216) = 216
        InpTab(217) = 217
        InpTab(218) = 218
        InpTab(219) = 219
        InpTab(220) = 220
        InpTab(221) = 221
        InpTab(222) = 222
        InpTab(223) = 223
        InpTab(224) = 224
        InpTab(225) = 225
        InpTab(226) = 226
        InpTab(227) = 227
        InpTab(228) = 228
        InpTab(229) = 229
        InpTab(230) = 230
        InpTab(231) = 231
        InpTab(232) = 232
        InpTab(233) = 233
        InpTab(234) = 234
        InpTab(235) = 235
        InpTab(236) = 236
        InpTab(237) = 237
        InpTab(238) = 238
        InpTab(239) = 239
        InpTab(240) = 240
        InpTab(241) = 241
        InpTab(242) = 242
        InpTab(243) = 243
        InpTab(244) = 244
        InpTab(245) = 245
        InpTab(246) = 246
        InpTab(247) = 247
        InpTab(248) = 248
        InpTab(249) = 249
        InpTab(250) = 250
        InpTab(251) = 251
        InpTab(252) = 252
        InpTab(253) = 253
        InpTab(254) = 254
        ' Index 31 already holds 31 from the sequence above, so this write leaves InpTab
        ' unchanged.
        InpTab(31) = 31
        TypTab.Initialize()
        ' TypTab gets a value for every index from 0 to 255. Indices 0 to 31 all get 1, and 255 is
        ' the only entry set to 0. Any code that reads TypTab for a byte value depends on these
        ' exact entries, so changing one changes how that single byte value is treated.
        TypTab(0) = 1
        TypTab(1) = 1
        TypTab(2) = 1
        TypTab(3) = 1
        TypTab(4) = 1
        TypTab(5) = 1
        TypTab(6) = 1
        TypTab(7) = 1
        TypTab(8) = 1
        TypTab(9) = 1
        TypTab(10) = 1
        TypTab(11) = 1
        TypTab(12) = 1
        TypTab(13) = 1
        TypTab(14) = 1
        TypTab(15) = 1
        TypTab(16) = 1
        TypTab(17) = 1
        TypTab(18) = 1
        TypTab(19) = 1
        TypTab(20) = 1
        TypTab(21) = 1
        TypTab(22) = 1
        TypTab(23) = 1
        TypTab(24) = 1
        TypTab(25) = 1
        TypTab(26) = 1
        TypTab(27) = 1
        TypTab(28) = 1
        TypTab(29) = 1
        TypTab(30) = 1
        TypTab(31) = 1
        ' From index 32 upward, the values come from a small fixed set: 2, 4, 8, 16, 18, 64, 80,
        ' 96, 144 and 160. Runs of equal values cover neighbouring indices, for example 48 to 57,
        ' which all hold 8.
        TypTab(32) = 2
        TypTab(33) = 4
        TypTab(34) = 2
        TypTab(35) = 2
        TypTab(36) = 2
        TypTab(37) = 2
        TypTab(38) = 2
        TypTab(39) = 2
        TypTab(40) = 2
        TypTab(41) = 2
        TypTab(42) = 2
        TypTab(43) = 2
        TypTab(44) = 4
        TypTab(45) = 18
        TypTab(46) = 4
        TypTab(47) = 2
        TypTab(48) = 8
        TypTab(49) = 8
        TypTab(50) = 8
        TypTab(51) = 8
        TypTab(52) = 8
        TypTab(53) = 8
        TypTab(54) = 8
        TypTab(55) = 8
        TypTab(56) = 8
        TypTab(57) = 8
        TypTab(58) = 4
        TypTab(59) = 4
        TypTab(60) = 2
        TypTab(61) = 2
        TypTab(62) = 2
        TypTab(63) = 4
        TypTab(64) = 2
        TypTab(65) = 160
        TypTab(66) = 96
        TypTab(67) = 96
        TypTab(68) = 96
        TypTab(69) = 160
        TypTab(70) = 96
        TypTab(71) = 96
        TypTab(72) = 96
        TypTab(73) = 160
        TypTab(74) = 96
        TypTab(75) = 96
        TypTab(76) = 96
        TypTab(77) = 96
        TypTab(78) = 96
        TypTab(79) = 160
        TypTab(80) = 96
        TypTab(81) = 160
        TypTab(82) = 96
        TypTab(83) = 96
        TypTab(84) = 96
        TypTab(85) = 96
        TypTab(86) = 96
        TypTab(87) = 160
        TypTab(88) = 96
        TypTab(89) = 160
        TypTab(90) = 96
        TypTab(91) = 2
        TypTab(92) = 2
        TypTab(93) = 2
        TypTab(94) = 2
        TypTab(95) = 2
        TypTab(96) = 2
        TypTab(97) = 144
        TypTab(98) = 80
        TypTab(99) = 80
        TypTab(100) = 80
        TypTab(101) = 144
        TypTab(102) = 80
        TypTab(103) = 80
        TypTab(104) = 80
        TypTab(105) = 144
        TypTab(106) = 80
        TypTab(107) = 80
        TypTab(108) = 80
        TypTab(109) = 80
        TypTab(110) = 80
        TypTab(111) = 144
        TypTab(112) = 80
        TypTab(113) = 80
        TypTab(114) = 80
        TypTab(115) = 80
        TypTab(116) = 80
        TypTab(117) = 144
        TypTab(118) = 80
        TypTab(119) = 80
        TypTab(120) = 80
        TypTab(121) = 144
        TypTab(122) = 80
        TypTab(123) = 2
        TypTab(124) = 2
        TypTab(125) = 2
        TypTab(126) = 2
        TypTab(127) = 2
        ' The upper half, from 128 to 255, reuses the same set of values as the lower half, so no
        ' new value appears past this point.
        TypTab(128) = 64
        TypTab(129) = 64
        TypTab(130) = 64
        TypTab(131) = 144
        TypTab(132) = 144
        TypTab(133) = 64
        TypTab(134) = 2
        TypTab(135) = 2
        TypTab(136) = 64
        TypTab(137) = 64
        TypTab(138) = 96
        TypTab(139) = 2
        TypTab(140) = 96
        TypTab(141) = 144
        TypTab(142) = 96
        TypTab(143) = 160
        TypTab(144) = 2
        TypTab(145) = 2
        TypTab(146) = 2
        TypTab(147) = 2
        TypTab(148) = 2
        TypTab(149) = 2
        TypTab(150) = 2
        TypTab(151) = 2
        TypTab(152) = 2
        TypTab(153) = 2
        TypTab(154) = 80
        TypTab(155) = 2
        TypTab(156) = 80
        TypTab(157) = 64
        TypTab(158) = 80
        TypTab(159) = 160
        TypTab(160) = 16
        TypTab(161) = 2
        TypTab(162) = 2
        TypTab(163) = 2
        TypTab(164) = 2
        TypTab(165) = 2
        TypTab(166) = 2
        TypTab(167) = 2
        TypTab(168) = 2
        TypTab(169) = 2
        TypTab(170) = 2
        TypTab(171) = 2
        TypTab(172) = 16
        TypTab(173) = 16
        TypTab(174) = 2
        TypTab(175) = 2
        TypTab(176) = 2
        TypTab(177) = 2
        TypTab(178) = 2
        TypTab(179) = 2
        TypTab(180) = 2
        TypTab(181) = 2
        TypTab(182) = 2
        TypTab(183) = 2
        TypTab(184) = 2
        TypTab(185) = 2
        TypTab(186) = 2
        TypTab(187) = 16
        TypTab(188) = 2
        TypTab(189) = 2
        TypTab(190) = 2
        TypTab(191) = 2
        TypTab(192) = 160
        TypTab(193) = 160
        TypTab(194) = 160
        TypTab(195) = 160
        TypTab(196) = 160
        TypTab(197) = 160
        TypTab(198) = 160
        TypTab(199) = 96
        TypTab(200) = 160
        TypTab(201) = 160
        TypTab(202) = 160
        TypTab(203) = 160
        TypTab(204) = 160
        TypTab(205) = 160
        TypTab(206) = 160
        TypTab(207) = 160
        TypTab(208) = 96
        TypTab(209) = 96
        TypTab(210) = 160
        TypTab(211) = 160
        TypTab(212) = 160
        TypTab(213) = 96
        TypTab(214) = 160
        TypTab(215) = 2
        TypTab(216) = 160
        TypTab(217) = 160
        TypTab(218) = 160
        TypTab(219) = 160
        TypTab(220) = 160
        TypTab(221) = 96
        TypTab(222) = 96
        TypTab(223) = 80
        TypTab(224) = 144
        TypTab(225) = 144
        TypTab(226) = 144
        TypTab(227) = 144
        TypTab(228) = 144
        TypTab(229) = 144
        TypTab(230) = 144
        TypTab(231) = 80
        TypTab(232) = 144
        TypTab(233) = 144
        TypTab(234) = 144
        TypTab(235) = 144
        TypTab(236) = 144
        TypTab(237) = 144
        TypTab(238) = 144
        TypTab(239) = 144
        TypTab(240) = 80
        TypTab(241) = 80
        TypTab(242) = 144
        TypTab(243) = 144
        TypTab(244) = 144
        TypTab(245) = 80
        TypTab(246) = 144
        TypTab(247) = 2
        TypTab(248) = 144
        TypTab(249) = 144
        TypTab(250) = 144
        TypTab(251) = 144
        TypTab(252) = 144
        TypTab(253) = 80
        TypTab(254) = 80
        TypTab(255) = 0

        ' Only indices 0 to 31 of ChrTyp are assigned here, and most of them get 0. Any entries
        ' beyond 31 keep whatever the array already held.
        ChrTyp(0) = 0
        ChrTyp(1) = 48
        ChrTyp(2) = 0
        ChrTyp(3) = 1
        ChrTyp(4) = 0
        ChrTyp(5) = 0
        ChrTyp(6) = 0
        ChrTyp(7) = 0
        ChrTyp(8) = 0
        ChrTyp(9) = 0
        ChrTyp(10) = 255
        ChrTyp(11) = 64
        ChrTyp(12) = 16
        ChrTyp(13) = 0
        ChrTyp(14) = 8
        ChrTyp(15) = 0
        ChrTyp(16) = 0
        ChrTyp(17) = 0
        ChrTyp(18) = 0
        ChrTyp(19) = 4
        ChrTyp(20) = 2
        ChrTyp(21) = 32
        ChrTyp(22) = 128
        ChrTyp(23) = 0
        ChrTyp(24) = 193
        ChrTyp(25) = 0
        ChrTyp(26) = 0
        ChrTyp(27) = 0
        ChrTyp(28) = 0
        ChrTyp(29) = 0
        ChrTyp(30) = 0
        ChrTyp(31) = 0
        ''****Initialise Lookup Tables***

    End Sub
    ''' <summary>
    ''' Applies command-line switches once, in a fixed order: it fills the boxes, then loads tables,
    ''' then runs the converter, then closes the form. Loading comes before running so that a call
    ''' such as "l:x s:y r" has its tables in place before RunConverter starts.
    ''' </summary>
    Private Sub AutoRun()
        ' Both path prefixes are cleared, so names given on the command line go into the boxes
        ' exactly as typed, with no folder added. TablesName, SourceFile and DestinFile are not
        ' cleared here, so any values set before this call stay unless an argument replaces them.
        TablesPath = ""
        FilePath = ""
        'read Argument string and check for commands
        ArgNr = My.Application.CommandLineArgs.Count
        ' When there are no arguments, the loop is skipped, nothing is set, and the steps below
        ' change only what earlier values allow.
        If ArgNr <> 0 Then
            For i = 0 To ArgNr - 1
                ArgInneh = My.Application.CommandLineArgs(i)
                ' Only the first character selects the switch, and the match is case-sensitive, so
                ' "L:x" is ignored. Mid from position 3 drops a two-character prefix whatever its
                ' second character is; for example, "s:in.txt" and "s=in.txt" both give "in.txt".
                ' If the same letter is given twice, the later argument wins.
                If Mid(ArgInneh, 1, 1) = "l" Then
                    TablesName = Mid(ArgInneh, 3)
                ElseIf Mid(ArgInneh, 1, 1) = "s" Then
                    SourceFile = Mid(ArgInneh, 3)
                ElseIf Mid(ArgInneh, 1, 1) = "d" Then
                    DestinFile = Mid(ArgInneh, 3)
                ElseIf Mid(ArgInneh, 1, 1) = "r" Then
                    ' Any argument starting with "r" sets the flag, and anything after the first
                    ' character is ignored.
                    RunFlg = True
                ElseIf Mid(ArgInneh, 1, 1) = "e" Then
                    ExitFlg = True
                End If
            Next i
        End If
        'write arguments to Textboxes
        If TablesName <> "" Then
            ConvStepAtoGBox.Text = TablesPath + TablesName
        End If
        If SourceFile <> "" Then
            SourceBox.Text = FilePath + SourceFile
            ' The default destination appends ".000" to the whole source name, so "in.txt" becomes
            ' "in.txt.000". A "d" switch replaces this default on the next step.
            DestinBox.Text = FilePath + SourceFile + ".000"
        End If
        If DestinFile <> "" Then
            DestinBox.Text = FilePath + DestinFile
        End If
        ' Tables load automatically only when a table name was given and CXValid equals 1.
        ' Otherwise the table box is filled but nothing is loaded.
        If TablesName <> "" And CXValid = 1 Then
            LoadTables() 'execute
        End If
        If RunFlg = True Then
            RunConverter()
        End If
        If ExitFlg = True Then
            ' Exit comes last, so "r e" runs the conversion and then closes the form.
            Close()
        End If
    End Sub
    Private Sub FileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.Click
        ' This menu path calls RunConverter without calling CheckValidity first, unlike BtnRun.
        RunConverter()
    End Sub
    Private Sub SourceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SourceToolStripMenuItem.Click
        ' TextBox1 is cleared before the dialog opens, so it stays empty even if the user cancels.
        TextBox1.Text = ""
        GetSourceName()
    End Sub
    Private Sub BtnSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSource.Click
        TextBox1.Text = ""
        GetSourceName()

    End Sub
    ''' <summary>
    ''' Lets the user pick a source file of any type, then derives a destination next to it. This
    ''' destination replaces the source extension with ".000", which differs from AutoRun, where
    ''' ".000" is appended to the full name.
    ''' </summary>
    Sub GetSourceName()
        'Open filedialog and select File
        With OpenFileDialog1
            .Filter = "All (*.*)|*.*"
            .FilterIndex = 1
            ' Cancel leaves both boxes unchanged: the shared dialog may still hold a table path.
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        End With
        SourceFile = OpenFileDialog1.FileName
        ' If FileName still holds the literal text "OpenFileDialog1", both boxes are left
        ' unchanged.
        If SourceFile = "OpenFileDialog1" Then
            Exit Sub
        Else
            ' The full path goes into SourceBox, and SplitFileName fills FilePath and FileName for
            ' the next line. For "C:\data\in.txt", the destination becomes "C:\data\in.000".
            SourceBox.Text = SourceFile
            SplitFileName(SourceFile)
            DestinBox.Text = FilePath + FileName + ".000"
        End If
    End Sub

    Private Sub DestinationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DestinationToolStripMenuItem.Click
        'Open savedialog and set name of destination file
        If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' The chosen path goes into DestinBox as is. SourceFile, DestinFile and the shared path
        ' fields are not touched.
        DestinBox.Text = SaveFileDialog1.FileName
    End Sub


    Private Sub TableNameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TableNameToolStripMenuItem.Click
        GetTableName()
    End Sub
    ''' <summary>
    ''' Picks a conversion-table file and records it in the shared fields TablesPath, TablesName and
    ''' TablesType. The box shows the path and name without the extension; for example,
    ''' "C:\tab\conv.t1" shows as "C:\tab\conv", and TablesType becomes "t1".
    ''' </summary>
    Private Sub GetTableName()
        'Open filedialog and select conversion tables
        With OpenFileDialog1
            ' The pattern "*.t?" lists files whose extension is "t" followed by exactly one more
            ' character.
            .Filter = "t? format (*.t?)|*.t?"
            .FilterIndex = 1
            ' Cancel leaves the table fields unchanged: the shared dialog may still hold a source path.
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub 'Zeige den Dialog an
        End With
        SplitFileName(OpenFileDialog1.FileName)
        ' An empty FileName means the chosen path had no separator, and the table fields are then
        ' left unchanged.
        If FileName <> "" Then
            TablesPath = FilePath
            TablesName = FileName
            TablesType = FileType
            ConvStepAtoGBox.Text = TablesPath + TablesName
        End If
    End Sub
    ''' <summary>
    ''' Returns nothing and instead overwrites the shared fields FilePath, FileName and FileType,
    ''' which callers read right after the call. A second call replaces all three fields.
    ''' </summary>
    Private Sub SplitFileName(ByVal myfile)
        Dim k As Integer
        Dim l As Integer
        ' k ends as the 1-based position of the last backslash or slash, or 0 if there is none.
        For i = 1 To myfile.Length
            If Mid(myfile, i, 1) = "\" Or Mid(myfile, i, 1) = "/" Then
                k = i
            End If
        Next i
        ' FilePath keeps the trailing separator and is empty when k is 0. For "C:\data\in.txt", k
        ' is 8 and FilePath is "C:\data\".
        FilePath = Mid(myfile, 1, k)
        If k <> 0 Then
            ' l ends as the last dot at or after the last separator, so dots in folder names are
            ' ignored. In a name such as "a.b.txt", FileName is "a.b".
            For i = k To myfile.Length
                If Mid(myfile, i, 1) = "." Then
                    l = i
                End If
            Next i
            ' l stays 0 when there is no dot after the last separator, so this test also covers
            ' names without an extension. A dot right after the separator, as in "C:\d\.cfg",
            ' gives an empty FileName and FileType "cfg". In that case GetTableName leaves the
            ' table fields unchanged.
            If l > k Then
                FileName = Mid(myfile, k + 1, l - k - 1)
                FileType = Mid(myfile, l + 1, Len(myfile) - l)
            Else
                ' For "C:\data\readme", FileName is "readme" and FileType is empty. A trailing
                ' dot, as in "C:\d\a.", instead goes through the branch above and gives FileName
                ' "a" with an empty FileType.
                FileName = Mid(myfile, k + 1)
                FileType = ""
            End If
        Else
            ' Without a separator nothing is taken as a name, and callers treat an empty FileName
            ' as no usable path.
            FileName = ""
            FileType = ""
        End If
    End Sub
    Private Sub LoadTablesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadTablesToolStripMenuItem.Click
        ' The dialog appears only when the box is empty. LoadTables runs afterwards either way,
        ' even if the dialog was cancelled and the box is still empty.
        If ConvStepAtoGBox.Text = "" Then
            Call GetTableName()
        End If
        LoadTables()
    End Sub

    Private Sub BtnLdTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLdTable.Click
        ' Same steps as the Load Tables menu item: ask for a table only when the box is empty,
        ' then call LoadTables.
        If ConvStepAtoGBox.Text = "" Then
            Call GetTableName()
        End If
        LoadTables()
    End Sub


    Private Sub AboutCXToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutCXToolStripMenuItem.Click
        ' Show opens the about box without blocking, so the main form stays usable while it is
        ' open.
        AboutBoxCX.Show()
    End Sub

    ''' <summary>
    ''' Sets only SourceFile from an rtf file dialog. No text box or path field changes, and after a
    ''' cancel SourceFile keeps its earlier value.
    ''' </summary>
    Private Sub OpenFile2()

        'Open filedialog and select File
        With OpenFileDialog2
            .Filter = "rtf Format (*.rtf)|*.rtf"
            .FilterIndex = 1
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                SourceFile = OpenFileDialog2.FileName
            End If
        End With

    End Sub


    Private Sub BtnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRun.Click
        ' CheckValidity runs before every conversion started from this button. AutoRun and the
        ' File menu item call RunConverter without it.
        CheckValidity()
        RunConverter()
    End Sub

End Class
