''' <summary>
''' Acts as a Modbus master on one serial port, FrmMain.Comm1, with all of its state held in
''' module-level fields. Each request routine writes an RTU frame into the shared OutBuf, puts the
''' table-driven CRC behind it with CRC16, and sends it through SerialOut. Before sending, each
''' routine records the slave address, function code, start register and count of the request in the
''' Rx fields. StoreReadings_Modbus then checks a received InBuf frame against those fields and
''' copies the data into CoilStatus or HoldRegs. InitArrays must fill the CRC tables before any CRC
''' is taken, and OpenComPort1 must open the port before anything is sent. LRC sums, float-to-word
''' conversions and a midnight-aware timeout check are also provided.
''' </summary>
Module Modbus
    ''' <summary>
    ''' One poll entry. uintLastTime is a Single so that it can hold a Timer reading in the form
    ''' CheckTime compares against.
    ''' </summary>
    Public Structure PollInfoStruct
        Public iDTno As Short
        Public chrDataType As String
        Public strDTCmd As String
        Public intModbusAddress As Short
        Public iPollInterval As Short
        Public uintLastTime As Single
    End Structure

    ''' <summary>
    ''' Direction selectors for CRC16: Inp takes the bytes from InBuf and OUTP takes them from
    ''' OutBuf.
    ''' </summary>
    Public Const Inp As Short = 0
    Public Const OUTP As Short = 1

    Public Const MAX_CONNS As Short = 20
    Public Const MAX_CMDS As Short = 50
    Public Const MAX_DTS As Short = 3
    Public Const MAX_REGS As Short = 400
    Public Const MAXSTATUS As Short = 400

    ''' <summary>
    ''' VB upper bounds are inclusive, so this table is 4 by 51 entries (indexes 0..3 and 0..50).
    ''' </summary>
    Public PollInfo(MAX_DTS, MAX_CMDS) As PollInfoStruct

    Public Const MAXBUF As Short = 400

    Public Const MAX_TOKENS As Short = 10
    Public Const MAX_TOKEN_STR As Short = 10
    Public Const MAX_OD_PULSE As Short = 10
    Public Const MAX_RETRIES As Short = 20

    Public OdPulses(MAX_OD_PULSE) As Short
    Public OdTimes(MAX_OD_PULSE) As Single
    Public OdPtr As Short

    Public strData(20) As String


    Public Const COMDT As Short = 1    'commss device type
    Public COMMOD As Short
    Public Const MB_TCP As Short = 51

    Public Const COMMS_HELP As Short = 0
    Public Const COMMS_DT1 As Short = 1
    Public Const COMMS_DT2 As Short = 2
    Public Const COMMS_DT3 As Short = 3
    Public Const COMMS_MODBUS As Short = 4
    Public Const COMMS_STOP As Short = 5
    Public Const COMMS_SUMMARY As Short = 6

    Public Const NOERROR As Short = 0

    Public Const TIMEOUT As Short = 4
    Public Const DATARDY As Short = 5
    Public Const FAULT As Short = 6

    Public Const pi As Double = 3.14159265358979


    Public Buffer(MAX_CONNS, MAXBUF) As Short
    Public OutBuffer(MAX_CONNS, MAXBUF) As Short
    Public intRxBuffer(MAX_DTS, MAXBUF) As Short
    Public intPollAttempts(MAX_DTS) As Object
    Public intPollOK(MAX_DTS) As Object
    Public intPollFail(MAX_DTS) As Object
    Public intReset(MAX_DTS) As Object
    Public intRxPtr(MAX_DTS) As Short
    Public ID_Hi As Short
    Public ID_Lo As Short
    Dim LRC As Short
    Dim iChNum As Short
    Dim ill As Object


    Public InBufTCP(MAX_CONNS, MAXBUF) As Short
    Public OutBufferTCP(MAX_CONNS, MAXBUF) As Short
    Public CoilStatus(MAXSTATUS) As Integer
    Public InputStatus(MAXSTATUS) As Integer
    Public InputRegs(MAXSTATUS) As Integer
    Public HoldRegs(MAXSTATUS) As Integer
    Public intComstate(MAX_DTS) As Short
    Public intNoTries(MAX_DTS) As Short

    ''' <summary>
    ''' Byte lookup tables for the CRC. They stay zero until InitArrays fills them, so InitArrays
    ''' has to run before CRC16 or Reg_CRC16 is used.
    ''' </summary>
    Public CRCH(255) As Short
    Public CRCL(255) As Short
    ''' <summary>
    ''' Running CRC bytes. CRC16 and Reg_CRC16 leave their results here, and the request routines
    ''' read these fields directly, ignoring the return value of CRC16.
    ''' </summary>
    Public CRCHi, CRCLo As Integer
    Dim iCh(2) As Short
    ''' <summary>
    ''' Whole-frame buffers: InBuf holds one received frame and OutBuf holds the frame being built.
    ''' Each element holds one byte value, 0..255.
    ''' </summary>
    Public InBuf(MAXBUF) As Integer
    Public OutBuf(MAXBUF) As Integer
    Public OutBufTCP(MAXBUF) As Short
    Public ReadRegs(MAX_REGS \ 2) As Integer
    ''' <summary>
    ''' Describe the most recent request. StoreReadings_Modbus accepts a reply only if its address
    ''' and function match, and it uses RxNoOfRegs to check the reply's byte count.
    ''' </summary>
    Public RxStartReg, RxRTUAddr, RxReg, RxModFunc, RxNoOfRegs As Short


    Public gSerialPortNo As Short
    Public lngBaudRate As Integer
    Public sParity As String

    ''' <summary>
    ''' Output of ConvertToIEEE754: lwd32 receives the high 16 bits of the single-precision pattern
    ''' and lwd10 the low 16 bits.
    ''' </summary>
    Public lwd32, lwd10 As Integer
    Public initialised As Short
    Public gTimeout As Short
    Public gsUnits As String
    Public gAddress As Short
    Public gBaudRate As Short
    Public gsParity As String
    Public SpdUnits, LHigh, LLow, THigh, TLow, Offset, STransMode As Object
    Public DTransMode As Short
    Public bDLOffset, bDLTrans, bTHL, bDLSpdUnits As Object
    Public skip As Boolean


    Private Const RTU As Short = 0 'ASCII=1 RTU=0 TCPIP=51
    ''' <summary>
    ''' gReadReg is the first HoldRegs index that StoreReadings_Modbus fills from a function 3 or 4
    ''' reply.
    ''' </summary>
    Public gReadReg, gReadCoil, gModbusType As Short

    Public PortNo As Short
    Public PollAddress As Short
    Public PollStart As Short
    Public PollNum As Short
    Public bCommsUpload As Object
    Public bCommsDownload As Boolean
    Public Baudrate As String
    Public Parity As String
    Public BaudIndex As Short
    Public ParityIndex As Byte

    ''' <summary>
    ''' Runs the same table CRC as CRC16, but over the first Datalen characters of a string,
    ''' starting from caller-given seeds so that a CRC can be carried on across several calls. The
    ''' result is left only in CRCHi and CRCLo.
    ''' </summary>
    Sub Reg_CRC16(ByRef Seed1 As Integer, ByRef Seed2 As Integer, ByRef SNo As String, ByRef Datalen As Short)
        Dim i As Integer
        Dim tmpcrch, TmpBufByte As Integer

        CRCHi = Seed1
        CRCLo = Seed2

        ' Each step XORs the next byte into the high CRC byte to pick a table row. The new high
        ' byte is the old low byte XOR CRCH(row), and the new low byte is CRCL(row). Masking keeps
        ' both bytes in 0..255.
        For i = 0 To Datalen - 1
            TmpBufByte = Asc(Mid(SNo, i + 1, 1))
            tmpcrch = CRCHi Xor TmpBufByte
            tmpcrch = tmpcrch And 255

            CRCHi = (CRCLo Xor CRCH(tmpcrch))
            CRCHi = CRCHi And 255

            CRCLo = CRCL(tmpcrch)
        Next
    End Sub
    ''' <summary>
    ''' Computes the CRC of the first Datalen bytes of InBuf (direction Inp) or OutBuf (any other
    ''' direction). It seeds both bytes with 255 and leaves the result in CRCHi and CRCLo. It also
    ''' returns CRCHi*256+CRCLo, so for example CRCHi=18 and CRCLo=52 return 4660.
    ''' </summary>
    Public Function CRC16(ByRef ind As Short, ByRef Datalen As Short, ByRef direction As Short) As Integer

        '******************************************** 
        Dim ret, ret2 As Integer
        Dim TmpBufByte, tmpcrch As Integer
        Dim i As Integer

        ' The seed is reset on every call, so one call always covers a whole frame from index 0.
        CRCHi = &HFFS
        CRCLo = &HFFS
        For i = 0 To Datalen - 1
            If direction = Inp Then
                TmpBufByte = InBuf(i)
            Else
                TmpBufByte = OutBuf(i)
            End If
            tmpcrch = CRCHi Xor TmpBufByte
            tmpcrch = tmpcrch And 255

            CRCHi = (CRCLo Xor CRCH(tmpcrch))
            CRCHi = CRCHi And 255

            CRCLo = CRCL(tmpcrch)

        Next
        ret = CRCHi And &HFFS
        ret2 = CRCLo And &HFFS


        CRC16 = ret * 256 + ret2

    End Function
    ''' <summary>
    ''' Fills the 256-entry high and low CRC lookup tables. This must run once before any CRC is
    ''' taken.
    ''' </summary>
    Public Sub InitArrays()
        CRCH(0) = 0
        CRCH(1) = 193
        CRCH(2) = 129
        CRCH(3) = 64
        CRCH(4) = 1
        CRCH(5) = 192
        CRCH(6) = 128
        CRCH(7) = 65
        CRCH(8) = 1
        CRCH(9) = 192
        CRCH(10) = 128
        CRCH(11) = 65
        CRCH(12) = 0
        CRCH(13) = 193
        CRCH(14) = 129
        CRCH(15) = 64
        CRCH(16) = 1
        CRCH(17) = 192
        CRCH(18) = 128
        CRCH(19) = 65
        CRCH(20) = 0
        CRCH(21) = 193
        CRCH(22) = 129
        CRCH(23) = 64
        CRCH(24) = 0
        CRCH(25) = 193
        CRCH(26) = 129
        CRCH(27) = 64
        CRCH(28) = 1
        CRCH(29) = 192
        CRCH(30) = 128
        CRCH(31) = 65
        CRCH(32) = 1
        CRCH(33) = 192
        CRCH(34) = 128
        CRCH(35) = 65
        CRCH(36) = 0
        CRCH(37) = 193
        CRCH(38) = 129
        CRCH(39) = 64
        CRCH(40) = 0
        CRCH(41) = 193
        CRCH(42) = 129
        CRCH(43) = 64
        CRCH(44) = 1
        CRCH(45) = 192
        CRCH(46) = 128
        CRCH(47) = 65
        CRCH(48) = 0
        CRCH(49) = 193
        CRCH(50) = 129
        CRCH(51) = 64
        CRCH(52) = 1
        CRCH(53) = 192
        CRCH(54) = 128
        CRCH(55) = 65
        CRCH(56) = 1
        CRCH(57) = 192
        CRCH(58) = 128
        CRCH(59) = 65
        CRCH(60) = 0
        CRCH(61) = 193
        CRCH(62) = 129
        CRCH(63) = 64
        CRCH(64) = 1
        CRCH(65) = 192
        CRCH(66) = 128
        CRCH(67) = 65
        CRCH(68) = 0
        CRCH(69) = 193
        CRCH(70) = 129
        CRCH(71) = 64
        CRCH(72) = 0
        CRCH(73) = 193
        CRCH(74) = 129
        CRCH(75) = 64
        CRCH(76) = 1
        CRCH(77) = 192
        CRCH(78) = 128
        CRCH(79) = 65
        CRCH(80) = 0
        CRCH(81) = 193
        CRCH(82) = 129
        CRCH(83) = 64
        CRCH(84) = 1
        CRCH(85) = 192
        CRCH(86) = 128
        CRCH(87) = 65
        CRCH(88) = 1
        CRCH(89) = 192
        CRCH(90) = 128
        CRCH(91) = 65
        CRCH(92) = 0
        CRCH(93) = 193
        CRCH(94) = 129
        CRCH(95) = 64
        CRCH(96) = 0
        CRCH(97) = 193
        CRCH(98) = 129
        CRCH(99) = 64
        CRCH(100) = 1
        CRCH(101) = 192
        CRCH(102) = 128
        CRCH(103) = 65
        CRCH(104) = 1
        CRCH(105) = 192
        CRCH(106) = 128
        CRCH(107) = 65
        CRCH(108) = 0
        CRCH(109) = 193
        CRCH(110) = 129
        CRCH(111) = 64
        CRCH(112) = 1
        CRCH(113) = 192
        CRCH(114) = 128
        CRCH(115) = 65
        CRCH(116) = 0
        CRCH(117) = 193
        CRCH(118) = 129
        CRCH(119) = 64
        CRCH(120) = 0
        CRCH(121) = 193
        CRCH(122) = 129
        CRCH(123) = 64
        CRCH(124) = 1
        CRCH(125) = 192
        CRCH(126) = 128
        CRCH(127) = 65
        CRCH(128) = 1
        CRCH(129) = 192
        CRCH(130) = 128
        CRCH(131) = 65
        CRCH(132) = 0
        CRCH(133) = 193
        CRCH(134) = 129
        CRCH(135) = 64
        CRCH(136) = 0
        CRCH(137) = 193
        CRCH(138) = 129
        CRCH(139) = 64
        CRCH(140) = 1
        CRCH(141) = 192
        CRCH(142) = 128
        CRCH(143) = 65
        CRCH(144) = 0
        CRCH(145) = 193
        CRCH(146) = 129
        CRCH(147) = 64
        CRCH(148) = 1
        CRCH(149) = 192
        CRCH(150) = 128
        CRCH(151) = 65
        CRCH(152) = 1
        CRCH(153) = 192
        CRCH(154) = 128
        CRCH(155) = 65
        CRCH(156) = 0
        CRCH(157) = 193
        CRCH(158) = 129
        CRCH(159) = 64
        CRCH(160) = 0
        CRCH(161) = 193
        CRCH(162) = 129
        CRCH(163) = 64
        CRCH(164) = 1
        CRCH(165) = 192
        CRCH(166) = 128
        CRCH(167) = 65
        CRCH(168) = 1
        CRCH(169) = 192
        CRCH(170) = 128
        CRCH(171) = 65
        CRCH(172) = 0
        CRCH(173) = 193
        CRCH(174) = 129
        CRCH(175) = 64
        CRCH(176) = 1
        CRCH(177) = 192
        CRCH(178) = 128
        CRCH(179) = 65
        CRCH(180) = 0
        CRCH(181) = 193
        CRCH(182) = 129
        CRCH(183) = 64
        CRCH(184) = 0
        CRCH(185) = 193
        CRCH(186) = 129
        CRCH(187) = 64
        CRCH(188) = 1
        CRCH(189) = 192
        CRCH(190) = 128
        CRCH(191) = 65
        CRCH(192) = 0
        CRCH(193) = 193
        CRCH(194) = 129
        CRCH(195) = 64
        CRCH(196) = 1
        CRCH(197) = 192
        CRCH(198) = 128
        CRCH(199) = 65
        CRCH(200) = 1
        CRCH(201) = 192
        CRCH(202) = 128
        CRCH(203) = 65
        CRCH(204) = 0
        CRCH(205) = 193
        CRCH(206) = 129
        CRCH(207) = 64
        CRCH(208) = 1
        CRCH(209) = 192
        CRCH(210) = 128
        CRCH(211) = 65
        CRCH(212) = 0
        CRCH(213) = 193
        CRCH(214) = 129
        CRCH(215) = 64
        CRCH(216) = 0
        CRCH(217) = 193
        CRCH(218) = 129
        CRCH(219) = 64
        CRCH(220) = 1
        CRCH(221) = 192
        CRCH(222) = 128
        CRCH(223) = 65
        CRCH(224) = 1
        CRCH(225) = 192
        CRCH(226) = 128
        CRCH(227) = 65
        CRCH(228) = 0
        CRCH(229) = 193
        CRCH(230) = 129
        CRCH(231) = 64
        CRCH(232) = 0
        CRCH(233) = 193
        CRCH(234) = 129
        CRCH(235) = 64
        CRCH(236) = 1
        CRCH(237) = 192
        CRCH(238) = 128
        CRCH(239) = 65
        CRCH(240) = 0
        CRCH(241) = 193
        CRCH(242) = 129
        CRCH(243) = 64
        CRCH(244) = 1
        CRCH(245) = 192
        CRCH(246) = 128
        CRCH(247) = 65
        CRCH(248) = 1
        CRCH(249) = 192
        CRCH(250) = 128
        CRCH(251) = 65
        CRCH(252) = 0
        CRCH(253) = 193
        CRCH(254) = 129
        CRCH(255) = 64
        CRCL(0) = 0
        CRCL(1) = 192
        CRCL(2) = 193
        CRCL(3) = 1
        CRCL(4) = 195
        CRCL(5) = 3
        CRCL(6) = 2
        CRCL(7) = 194
        CRCL(8) = 198
        CRCL(9) = 6
        CRCL(10) = 7
        CRCL(11) = 199
        CRCL(12) = 5
        CRCL(13) = 197
        CRCL(14) = 196
        CRCL(15) = 4
        CRCL(16) = 204
        CRCL(17) = 12
        CRCL(18) = 13
        CRCL(19) = 205
        CRCL(20) = 15
        CRCL(21) = 207
        CRCL(22) = 206
        CRCL(23) = 14
        CRCL(24) = 10
        CRCL(25) = 202
        CRCL(26) = 203
        CRCL(27) = 11
        CRCL(28) = 201
        CRCL(29) = 9
        CRCL(30) = 8
        CRCL(31) = 200
        CRCL(32) = 216
        CRCL(33) = 24
        CRCL(34) = 25
        CRCL(35) = 217
        CRCL(36) = 27
        CRCL(37) = 219
        CRCL(38) = 218
        CRCL(39) = 26
        CRCL(40) = 30
        CRCL(41) = 222
        CRCL(42) = 223
        CRCL(43) = 31
        CRCL(44) = 221
        CRCL(45) = 29
        CRCL(46) = 28
        CRCL(47) = 220
        CRCL(48) = 20
        CRCL(49) = 212
        CRCL(50) = 213
        CRCL(51) = 21
        CRCL(52) = 215
        CRCL(53) = 23
        CRCL(54) = 22
        CRCL(55) = 214
        CRCL(56) = 210
        CRCL(57) = 18
        CRCL(58) = 19
        CRCL(59) = 211
        CRCL(60) = 17
        CRCL(61) = 209
        CRCL(62) = 208
        CRCL(63) = 16
        CRCL(64) = 240
        CRCL(65) = 48
        CRCL(66) = 49
        CRCL(67) = 241
        CRCL(68) = 51
        CRCL(69) = 243
        CRCL(70) = 242
        CRCL(71) = 50
        CRCL(72) = 54
        CRCL(73) = 246
        CRCL(74) = 247
        CRCL(75) = 55
        CRCL(76) = 245
        CRCL(77) = 53
        CRCL(78) = 52
        CRCL(79) = 244
        CRCL(80) = 60
        CRCL(81) = 252
        CRCL(82) = 253
        CRCL(83) = 61
        CRCL(84) = 255
        CRCL(85) = 63
        CRCL(86) = 62
        CRCL(87) = 254
        CRCL(88) = 250
        CRCL(89) = 58
        CRCL(90) = 59
        CRCL(91) = 251
        CRCL(92) = 57
        CRCL(93) = 249
        CRCL(94) = 248
        CRCL(95) = 56
        CRCL(96) = 40
        CRCL(97) = 232
        CRCL(98) = 233
        CRCL(99) = 41
        CRCL(100) = 235
        CRCL(101) = 43
        CRCL(102) = 42
        CRCL(103) = 234
        CRCL(104) = 238
        CRCL(105) = 46
        CRCL(106) = 47
        CRCL(107) = 239
        CRCL(108) = 45
        CRCL(109) = 237
        CRCL(110) = 236
        CRCL(111) = 44
        CRCL(112) = 228
        CRCL(113) = 36
        CRCL(114) = 37
        CRCL(115) = 229
        CRCL(116) = 39
        CRCL(117) = 231
        CRCL(118) = 230
        CRCL(119) = 38
        CRCL(120) = 34
        CRCL(121) = 226
        CRCL(122) = 227
        CRCL(123) = 35
        CRCL(124) = 225
        CRCL(125) = 33
        CRCL(126) = 32
        CRCL(127) = 224
        CRCL(128) = 160
        CRCL(129) = 96
        CRCL(130) = 97
        CRCL(131) = 161
        CRCL(132) = 99
        CRCL(133) = 163
        CRCL(134) = 162
        CRCL(135) = 98
        CRCL(136) = 102
        CRCL(137) = 166
        CRCL(138) = 167
        CRCL(139) = 103
        CRCL(140) = 165
        CRCL(141) = 101
        CRCL(142) = 100
        CRCL(143) = 164
        CRCL(144) = 108
        CRCL(145) = 172
        CRCL(146) = 173
        CRCL(147) = 109
        CRCL(148) = 175
        CRCL(149) = 111
        CRCL(150) = 110
        CRCL(151) = 174
        CRCL(152) = 170
        CRCL(153) = 106
        CRCL(154) = 107
        CRCL(155) = 171
        CRCL(156) = 105
        CRCL(157) = 169
        CRCL(158) = 168
        CRCL(159) = 104
        CRCL(160) = 120
        CRCL(161) = 184
        CRCL(162) = 185
        CRCL(163) = 121
        CRCL(164) = 187
        CRCL(165) = 123
        CRCL(166) = 122
        CRCL(167) = 186
        CRCL(168) = 190
        CRCL(169) = 126
        CRCL(170) = 127
        CRCL(171) = 191
        CRCL(172) = 125
        CRCL(173) = 189
        CRCL(174) = 188
        CRCL(175) = 124
        CRCL(176) = 180
        CRCL(177) = 116
        CRCL(178) = 117
        CRCL(179) = 181
        CRCL(180) = 119
        CRCL(181) = 183
        CRCL(182) = 182
        CRCL(183) = 118
        CRCL(184) = 114
        CRCL(185) = 178
        CRCL(186) = 179
        CRCL(187) = 115
        CRCL(188) = 177
        CRCL(189) = 113
        CRCL(190) = 112
        CRCL(191) = 176
        CRCL(192) = 80
        CRCL(193) = 144
        CRCL(194) = 145
        CRCL(195) = 81
        CRCL(196) = 147
        CRCL(197) = 83
        CRCL(198) = 82
        CRCL(199) = 146
        CRCL(200) = 150
        CRCL(201) = 86
        CRCL(202) = 87
        CRCL(203) = 151
        CRCL(204) = 85
        CRCL(205) = 149
        CRCL(206) = 148
        CRCL(207) = 84
        CRCL(208) = 156
        CRCL(209) = 92
        CRCL(210) = 93
        CRCL(211) = 157
        CRCL(212) = 95
        CRCL(213) = 159
        CRCL(214) = 158
        CRCL(215) = 94
        CRCL(216) = 90
        CRCL(217) = 154
        CRCL(218) = 155
        CRCL(219) = 91
        CRCL(220) = 153
        CRCL(221) = 89
        CRCL(222) = 88
        CRCL(223) = 152
        CRCL(224) = 136
        CRCL(225) = 72
        CRCL(226) = 73
        CRCL(227) = 137
        CRCL(228) = 75
        CRCL(229) = 139
        CRCL(230) = 138
        CRCL(231) = 74
        CRCL(232) = 78
        CRCL(233) = 142
        CRCL(234) = 143
        CRCL(235) = 79
        CRCL(236) = 141
        CRCL(237) = 77
        CRCL(238) = 76
        CRCL(239) = 140
        CRCL(240) = 68
        CRCL(241) = 132
        CRCL(242) = 133
        CRCL(243) = 69
        CRCL(244) = 135
        CRCL(245) = 71
        CRCL(246) = 70
        CRCL(247) = 134
        CRCL(248) = 130
        CRCL(249) = 66
        CRCL(250) = 67
        CRCL(251) = 131
        CRCL(252) = 65
        CRCL(253) = 129
        CRCL(254) = 128
        CRCL(255) = 64
    End Sub
    ''' <summary>
    ''' Sends a function 5 request to set one coil. A StartReg counted from 1 becomes address
    ''' StartReg-1 on the wire. Because StartReg is ByRef, the caller's variable is also
    ''' decremented.
    ''' </summary>
    Public Sub WriteCoil_Modbus(ByRef Index As Short, ByRef RTUAddr As Short, ByRef StartReg As Short, ByVal State As Short)

        ' Any nonzero State becomes 255, so the value field goes out as bytes 255,0 for on and 0,0
        ' for off.
        If State Then State = &HFFS

        RxStartReg = StartReg
        RxModFunc = 5
        RxRTUAddr = RTUAddr
        RxNoOfRegs = 1
        RxReg = State

        StartReg = StartReg - 1
        OutBuf(0) = RTUAddr
        OutBuf(1) = 5 'WRITE SINGLE COIL
        ' The address is split big-endian. For example, StartReg 300 becomes 299, which is sent as
        ' 1 and 43 (1*256+43).
        OutBuf(2) = StartReg \ 256
        OutBuf(3) = StartReg Mod 256
        OutBuf(4) = State
        OutBuf(5) = 0

        ' The CRC covers bytes 0..5. The high byte goes into OutBuf(6) and the low byte into
        ' OutBuf(7).
        CRC16(Index, 6, OUTP)
        OutBuf(6) = CRCHi
        OutBuf(7) = CRCLo
        ' SerialOut's argument is the last index, not a count, so 7 sends all 8 bytes.
        SerialOut(7)
    End Sub


    ''' <summary>
    ''' Writes OutBuf(0) through OutBuf(iNumCh) inclusive, one character per byte value, and echoes
    ''' each value in decimal into txtTx. Both text boxes are cleared even when the port is closed
    ''' and nothing is sent.
    ''' </summary>
    Public Sub SerialOut(ByRef iNumCh As Short)
        Dim i As Short

        ' With Resume Next, a failed write or text update is skipped and the loop goes on with the
        ' next byte.
        On Error Resume Next


        FrmMain.txtTx.Text = ""
        FrmMain.txtRx.Text = ""

        For i = 0 To iNumCh
            'test for serial device? or bt radio transparent mode??
            If FrmMain.Comm1.IsOpen Then
                FrmMain.Comm1.Write(Chr(OutBuf(i)))
                FrmMain.txtTx.Text &= " " & Str(OutBuf(i))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sends a string one character at a time. Only port number 1 is handled, so any other iPortno
    ''' sends nothing, and errors are passed over by Resume Next.
    ''' </summary>
    Public Sub SerialStringOut(ByRef iPortno As Short, ByRef strOut As String)

        Dim i, ilen As Short
        On Error Resume Next

        ilen = Len(strOut)
        For i = 1 To ilen



            Select Case iPortno
                Case 1
                    'comm port 1

                    If FrmMain.Comm1.IsOpen Then

                        FrmMain.Comm1.Write(Mid(strOut, i, 1))

                    End If


            End Select
        Next i
    End Sub
    '**********************************************************************
    'calc tx LRC
    Public Function CalcTxLRC(ByRef iNumChs As Short) As Short
        ' Returns the two's-complement LRC of OutBuf(0..iNumChs-1): the byte sum mod 256,
        ' subtracted from 256 and masked. For example, bytes 1,3 sum to 4 and give 252, and a sum
        ' of 0 gives 0.
        Dim i As Object
        Dim LRC As Short

        '********************************************
        LRC = 0
        For i = 0 To iNumChs - 1
            LRC = LRC + OutBuf(i)
            LRC = LRC And &HFF
        Next i
        LRC = (256 - LRC) And &HFF
        Return LRC   'check number of chars included ?
    End Function

    ''' <summary>
    ''' Computes the same LRC over InBuf. A zero sum gives 256 here, and the next line maps that
    ''' back to 0, so the result matches CalcTxLRC.
    ''' </summary>
    Public Function CalcRxLRC(ByRef iNumChs As Short) As Short
        Dim i As Object
        Dim LRC As Short

        '********************************************
        LRC = 0
        For i = 0 To iNumChs - 1
            LRC = LRC + InBuf(i)
            LRC = LRC And &HFF
        Next i
        LRC = 256 - LRC
        If LRC = 256 Then LRC = 0
        Return LRC   'check number of chars included ?
    End Function

    ''' <summary>
    ''' Sends a function 6 request that writes one holding register. The 1-based StartReg becomes
    ''' StartReg-1 on the wire, and the value is masked to 16 bits and sent high byte first.
    ''' </summary>
    Public Sub WriteHoldReg_Modbus(ByRef Index As Short, ByRef RTUAddr As Short, ByVal StartReg As Short, ByVal lReg As Object)
        RxStartReg = StartReg
        RxModFunc = 6
        RxRTUAddr = RTUAddr
        RxNoOfRegs = 1

        StartReg = StartReg - 1
        OutBuf(0) = RTUAddr
        OutBuf(1) = 6 'WRITE HOLDING REGISTER
        OutBuf(2) = StartReg \ 256
        OutBuf(3) = StartReg Mod 256
        ' The mask turns a negative value into its 16-bit pattern. For example, -1 becomes 65535
        ' and is sent as 255,255.
        lReg = lReg And &HFFFF
        OutBuf(4) = lReg \ 256
        OutBuf(5) = lReg Mod 256
        CRC16(Index, 6, OUTP)
        OutBuf(6) = CRCHi
        OutBuf(7) = CRCLo
        SerialOut(7)
    End Sub

    ''' <summary>
    ''' Sends a function 1 request for NoOfRegs coils starting at 1-based StartReg. The count goes
    ''' out big-endian in bytes 4 and 5.
    ''' </summary>
    Public Sub ReadCoils_Modbus(ByRef Index As Short, ByRef RTUAddr As Short, ByVal StartReg As Short, ByRef NoOfRegs As Short)

        RxStartReg = StartReg
        RxModFunc = 1
        RxRTUAddr = RTUAddr
        RxNoOfRegs = NoOfRegs

        StartReg = StartReg - 1
        OutBuf(0) = RTUAddr
        OutBuf(1) = 1 'READ COIL STATUS
        OutBuf(2) = StartReg \ 256
        OutBuf(3) = StartReg Mod 256
        OutBuf(4) = NoOfRegs \ 256 'number of relays
        OutBuf(5) = NoOfRegs Mod 256

        CRC16(Index, 6, OUTP)
        OutBuf(6) = CRCHi
        OutBuf(7) = CRCLo
        SerialOut(7)
    End Sub

    ''' <summary>
    ''' Sends a function 3 request for NoOfRegs holding registers and records it in the Rx fields so
    ''' the reply can be matched.
    ''' </summary>
    Public Sub ReadHoldRegs_Modbus(ByRef Index As Short, ByRef RTUAddr As Short, ByVal StartReg As Short, ByRef NoOfRegs As Short)

        RxStartReg = StartReg
        RxModFunc = 3
        RxRTUAddr = RTUAddr
        RxNoOfRegs = NoOfRegs

        StartReg = StartReg - 1
        OutBuf(0) = RTUAddr
        OutBuf(1) = 3 'READ HOLDING REGISTER VALUE
        OutBuf(2) = StartReg \ 256
        OutBuf(3) = StartReg Mod 256
        ' A zero-based address below 299 is sent unchanged. Any other address is remapped to
        ' address-300+9990. For example, StartReg 301 becomes 300 and then 9990, which is sent as
        ' 39,6. Address 299 takes the remap branch and becomes 9989.
        If StartReg < 299 Then 'check for Telemecanique registers here
            'DINT HEX
        Else 'STRING Telemecanique, no longer needed
            OutBuf(2) = (StartReg - 300 + 9990) \ 256
            OutBuf(3) = (StartReg - 300 + 9990) Mod 256
        End If
        OutBuf(4) = NoOfRegs \ 256
        OutBuf(5) = NoOfRegs Mod 256
        CRC16(Index, 6, OUTP)
        OutBuf(6) = CRCHi
        OutBuf(7) = CRCLo
        SerialOut(7)

    End Sub

    ''' <summary>
    ''' Sends a function 4 request for input registers. Apart from the function code, the frame
    ''' layout is the same as for the holding-register read.
    ''' </summary>
    Public Sub ReadInputRegs_Modbus(ByRef Index As Short, ByRef RTUAddr As Short, ByVal StartReg As Short, ByRef NoOfRegs As Short)

        RxStartReg = StartReg
        RxModFunc = 4
        RxRTUAddr = RTUAddr
        RxNoOfRegs = NoOfRegs

        StartReg = StartReg - 1
        OutBuf(0) = RTUAddr
        OutBuf(1) = 4 'READ INPUT REGISTER(analogue input) VALUE
        OutBuf(2) = StartReg \ 256
        OutBuf(3) = StartReg Mod 256
        OutBuf(4) = NoOfRegs \ 256
        OutBuf(5) = NoOfRegs Mod 256
        CRC16(Index, 6, OUTP)
        OutBuf(6) = CRCHi
        OutBuf(7) = CRCLo
        SerialOut(7)

    End Sub

    ''' <summary>
    ''' Sends a function 2 request for NoOfRegs discrete inputs starting at 1-based StartReg.
    ''' </summary>
    Public Sub ReadInputStatus_Modbus(ByRef Index As Short, ByRef RTUAddr As Short, ByVal StartReg As Short, ByRef NoOfRegs As Short)

        RxStartReg = StartReg
        RxModFunc = 2
        RxRTUAddr = RTUAddr
        RxNoOfRegs = NoOfRegs

        StartReg = StartReg - 1
        OutBuf(0) = RTUAddr
        OutBuf(1) = 2 'READ INPUT STATUS
        OutBuf(2) = StartReg \ 256
        OutBuf(3) = StartReg Mod 256
        OutBuf(4) = NoOfRegs \ 256
        OutBuf(5) = NoOfRegs Mod 256
        CRC16(Index, 6, OUTP)
        OutBuf(6) = CRCHi
        OutBuf(7) = CRCLo
        SerialOut(7)

    End Sub

    ''' <summary>
    ''' Sends a function 16 request that writes exactly two registers from l1 and l2. Each value is
    ''' split into a high byte and a low byte, and the frame is 11 bytes plus 2 CRC bytes.
    ''' </summary>
    Public Sub Write2HoldRegs_Modbus(ByRef Index As Short, ByRef RTUAddr As Short, ByVal StartReg As Short, ByRef l1 As Integer, ByRef l2 As Integer)

        'ZERO BASED REGISTERS
        RxStartReg = StartReg
        RxModFunc = 16
        RxRTUAddr = RTUAddr
        RxNoOfRegs = 2

        Dim iLen As Short = 2
        StartReg = StartReg - 1
        OutBuf(0) = RTUAddr
        OutBuf(1) = RxModFunc '= 16
        OutBuf(2) = StartReg \ 256
        OutBuf(3) = StartReg Mod 256
        OutBuf(4) = iLen \ 256
        OutBuf(5) = iLen Mod 256
        Dim DataLen As Short = iLen Mod 256
        ' Byte count field: two registers at two bytes each, so 4.
        OutBuf(6) = DataLen * 2 'num of data bytes is x2
        Dim BufCnt As Short = 7
        StartReg = ((RTUAddr - 1) * 20) + StartReg + 1
        ' Data bytes go into OutBuf(7..10), high byte first. A value above 65535 would not fit the
        ' high byte.
        OutBuf(BufCnt) = l1 \ 256
        OutBuf(BufCnt + 1) = l1 Mod 256
        OutBuf(BufCnt + 2) = l2 \ 256
        OutBuf(BufCnt + 3) = l2 Mod 256
        BufCnt += 4
        ' After the four data bytes BufCnt is 11, so the CRC covers bytes 0..10 and lands in 11
        ' and 12. SerialOut(12) then sends 13 bytes.
        CRC16(Index, BufCnt, OUTP)
        OutBuf(BufCnt) = CRCHi
        OutBuf(BufCnt + 1) = CRCLo
        SerialOut(BufCnt + 1)

    End Sub

    ''' <summary>
    ''' Sends a function 16 request writing NoOfRegs registers taken from HoldRegs, indexed by the
    ''' caller's 1-based register number.
    ''' </summary>
    Public Sub WriteHoldRegs_Modbus(ByRef Index As Short, ByRef RTUAddr As Short, ByVal StartReg As Short, ByRef NoOfRegs As Short)
        Dim i, Count As Short


        'ZERO BASED REGISTERS
        RxStartReg = StartReg
        RxModFunc = 16
        RxRTUAddr = RTUAddr
        RxNoOfRegs = NoOfRegs

        StartReg = StartReg - 1
        OutBuf(0) = RTUAddr
        OutBuf(1) = RxModFunc
        OutBuf(2) = StartReg \ 256
        OutBuf(3) = StartReg Mod 256

        ' Uses the same address remap as ReadHoldRegs_Modbus: a zero-based address of 299 or more
        ' is sent as address-300+9990.
        If StartReg < 299 Then 'dint or hex only
            'also includes strings scaled in ascii to hex
        Else 'Telemecanique strings
            OutBuf(2) = (StartReg - 300 + 9990) \ 256
            OutBuf(3) = (StartReg - 300 + 9990) Mod 256
        End If
        OutBuf(4) = NoOfRegs \ 256
        OutBuf(5) = NoOfRegs Mod 256
        ' The byte count field is the register count times 2. It occupies one byte, so it only
        ' holds counts up to 127.
        OutBuf(6) = NoOfRegs * 2
        Count = 7
        ' Restores the original 1-based number after the address was computed, so
        ' HoldRegs(StartReg) supplies the first register.
        StartReg = StartReg + 1
        ' For example, StartReg 10 with 3 registers sends HoldRegs(10..12). Count ends at 13, so
        ' the CRC sits in bytes 13 and 14 and SerialOut(14) sends 15 bytes.
        For i = StartReg To StartReg + NoOfRegs - 1
            OutBuf(Count) = HoldRegs(i) \ 256
            OutBuf(Count + 1) = HoldRegs(i) Mod 256

            Count = Count + 2
        Next i
        CRC16(Index, Count, OUTP)
        OutBuf(Count) = CRCHi
        OutBuf(Count + 1) = CRCLo
        SerialOut(Count + 1)
    End Sub
    ''' <summary>
    ''' Parses the reply now in InBuf against the last request recorded in the Rx fields. Coil and
    ''' input replies (functions 1 and 2) go into CoilStatus, and register replies (functions 3 and
    ''' 4) go into HoldRegs. Any other function code is ignored.
    ''' </summary>
    Public Sub StoreReadings_Modbus()
        Dim j, iBufCounter, NoOfRegs As Short
        Dim i, t, b As Short


        t = InBuf(0)
        b = InBuf(1)

        ' A reply from another slave or for another function, including an exception reply whose
        ' function code has the high bit set, is dropped without storing anything.
        If (t <> RxRTUAddr) Or (b <> RxModFunc) Then 'returned values are for correct addr, reg
            'skip this one
            Exit Sub
        End If

        'read status registers
        'analogue input registers to appropriate table


        'read coil(output) status
        '
        If b = 1 Or b = 2 Then
            NoOfRegs = InBuf(2)

            ' The byte count must equal the requested bit count rounded up to whole bytes. For
            ' example, 10 coils give (10+7)\8 = 2 bytes.
            If NoOfRegs <> (RxNoOfRegs + 7) \ 8 Then
                'NO DATA RETURNED
                Exit Sub
            End If
            ' The packed bytes are stored as they arrive, one byte per element from CoilStatus(1)
            ' on, without splitting them into separate bits.
            For j = 1 To NoOfRegs
                CoilStatus(j) = InBuf(2 + j)
            Next j
        End If

        'read input(analogue input) register values
        'read holding register values
        '
        '400 REGS IN 400 BYTES
        '200 REGS IN 200 BYTES
        '100 REGS IN 100 BYTES
        '50 REGS IN 50 BYTES
        '

        'ASSEMBLE AND SAVE DATA IN HOLDINGREG ARRAYS
        If b = 3 Or b = 4 Then
            ' Each register takes two bytes. For example, a byte count of 6 means 3 registers and
            ' must equal RxNoOfRegs.
            NoOfRegs = InBuf(2) \ 2
            If NoOfRegs <> RxNoOfRegs Then
                'no data returned
                Exit Sub
            End If
            i = 3
            ' Input registers (function 4) and holding registers (function 3) both land in
            ' HoldRegs, starting at gReadReg rather than at the requested address.
            iBufCounter = gReadReg
            For j = 1 To RxNoOfRegs
                ' Combines each big-endian byte pair. For example, bytes 1 and 44 give 1*256+44 =
                ' 300.
                HoldRegs(iBufCounter) = InBuf(i) '16 bit hi 8 hi byte
                HoldRegs(iBufCounter) = HoldRegs(iBufCounter) * 256 + InBuf(i + 1)
                iBufCounter = iBufCounter + 1
                i = i + 2
            Next j
        End If

    End Sub

    ''' <summary>
    ''' Reads and discards bytes until BytesToRead reports none, so only bytes that arrive after the
    ''' call are left to read.
    ''' </summary>
    Public Sub ClearComPort()
        Do While FrmMain.Comm1.BytesToRead > 0
            FrmMain.Comm1.ReadByte()
        Loop
    End Sub

    ''' <summary>
    ''' Closes and reopens Comm1 with the given port name, baud rate and parity. The DB and SB
    ''' arguments are not applied to the port.
    ''' </summary>
    Sub OpenComPort1(ByRef PortNo As String, ByRef BR As String, ByRef DB As Short, ByRef sParity As String, ByRef SB As Short)

        Dim testmsg As String
        On Error GoTo ErrorHandler


        ' Parity is chosen from the first character only, compared case-sensitively: "E" gives
        ' even, "O" gives odd, and anything else, including an empty string, gives none.
        testmsg = Left(sParity, 1)

        ' SerialPort rejects a PortName change while the port is open, so the port is closed
        ' before it is reconfigured.
        If FrmMain.Comm1.IsOpen Then
            FrmMain.Comm1.Close()
        End If

        'serial port settings
        FrmMain.Comm1.PortName = PortNo                     'Com port
        FrmMain.Comm1.BaudRate = BR                         'baudrate
        If testmsg = "E" Then
            FrmMain.Comm1.Parity = IO.Ports.Parity.Even
        ElseIf testmsg = "O" Then
            FrmMain.Comm1.Parity = IO.Ports.Parity.Odd
        Else
            FrmMain.Comm1.Parity = IO.Ports.Parity.None
        End If

        ' Code page 1252 is the encoding Comm1 uses when SerialOut and SerialStringOut write
        ' characters.
        FrmMain.Comm1.Encoding = System.Text.Encoding.GetEncoding(1252)
        FrmMain.Comm1.Open()
        Exit Sub

' Any failure, including a bad port name, an invalid baud string or a port in use, ends here with
' a message box, and the routine returns with the port not open.
ErrorHandler:
        MsgBox("Unable to open Com Port " & PortNo & " at " & BR & " Baud", MsgBoxStyle.OkOnly, "Error")

        Exit Sub

    End Sub

    'are C5,FD part of the data?
    Public Function IntegerToIEEE754(ByRef iw32 As Integer, ByRef iw10 As Integer) As Single
        'first 16 bits in iw32, next 16 bits in iw10

        Dim m, e As Integer
        ' Rebuilds a single-precision value from two 16-bit words: iw32 holds the sign, the 8
        ' exponent bits and the top 7 mantissa bits, and iw10 holds the low 16 mantissa bits. Only
        ' the all-zero pair is handled as a special case, and every other pair is decoded as a
        ' normalized number.
        Dim msum, lsb As Single
        Dim sign As Integer
        Dim i As Object
        Dim j, mstart As Integer

        'special case
        If (iw32 = 0) And (iw10 = 0) Then
            ' A zero pair returns 0.
            msum = 0
            Return msum
        End If
        '
        'convert to ieee754 fp
        sign = (iw32 And &H8000)
        ' Bits 7..14 are shifted down by dividing by 128, then the bias of 127 is removed. For
        ' example, &H3FC0 gives 127, so e = 0.
        e = (iw32 And &H7F80S) / 128
        e -= 127
        ' Joins the 7 low bits of iw32 with all 16 bits of iw10 into the 23-bit mantissa.
        m = (iw32 And &H7FS) * 65536 + iw10
        ' Starts from the implicit leading 1 at 2^e. Each mantissa bit from bit 22 down adds half
        ' the previous weight. For example, &H3FC0,0 has only bit 22 set and gives 1 + 0.5 = 1.5.
        msum = 2 ^ e
        lsb = msum / 2
        'sign is working backwards
        mstart = &H400000
        For i = 1 To 23
            j = m And mstart
            If j Then msum += lsb
            mstart = mstart / 2
            lsb /= 2
        Next i
        If sign Then 'negative
            msum = -1 * msum
        End If
        Return msum
    End Function

    ''' <summary>
    ''' Splits fp into the single-precision bit pattern and returns it in lwd32 (high word) and
    ''' lwd10 (low word). Because fp is ByRef, the caller's variable is made positive and then
    ''' reduced during the mantissa loop.
    ''' </summary>
    Public Sub ConvertToIEEE754(ByRef fp As Single)

        Dim i As Object
        Dim e, m As Integer
        Dim sign As Integer
        Dim d, dinc As Object
        Dim temp As Single
        Dim msb As Integer

        'need to test the efficiency of the while loops
        sign = 0
        e = 0

        ' Zero gives the all-zero pattern, the same pair IntegerToIEEE754 treats as 0.
        If fp = 0 Then
            sign = 0
            e = 0
            m = 0
            lwd32 = 0
            lwd10 = 0
            Exit Sub
        End If
        If fp < 0.0 Then

            sign = 1
            fp = fp * -1

        End If

        ' calculate the exponent
        d = fp
        ' For fp of 2 or more, d is halved until it drops below 1 and then doubled once, so e
        ' becomes floor(log2 fp). For example, 6 goes 3, 1.5, 0.75 and back to 1.5, giving e = 2.
        ' Values from 1 up to 2 skip both loops and keep e = 0.
        If fp >= 2 Then
            While d >= 1.0
                d = d / 2
                e += 1
            End While
            d = d * 2
            e = e - 1
        End If

        ' For fp below 1, d is doubled until it reaches 1. For example, 0.3 needs two doublings,
        ' so e = -2.
        If fp < 1 Then
            While d < 1.0
                d = d * 2.0
                e = e - 1
            End While
        End If


        d = d - 1
        ' calculate the mantissa
        m = 0

        ' Removes the implicit leading bit. The loop then tests weights 2^(e-1) down to 2^(e-23)
        ' and shifts a 1 into m for each one that fits. Any remainder below the last weight is
        ' dropped, not rounded.
        fp = fp - (2 ^ e)
        dinc = e - 1
        For i = 1 To 23
            temp = 2 ^ dinc
            dinc = dinc - 1
            m = m * 2
            If fp >= temp Then
                fp = fp - temp
                m = m Or 1
            End If

        Next i
        ' Places the sign at bit 15 and the biased exponent at bits 7..14. For example, 6.0 gives
        ' (127+2)*128 = 16512.
        lwd32 = sign * (2 ^ 15) + (127 + e) * 128

        msb = 65536
        ' Moves the top 7 mantissa bits into lwd32 and keeps the low 16 in lwd10. For 6.0, m =
        ' &H400000, so lwd32 = &H40C0 and lwd10 = 0.
        lwd32 = lwd32 Or m \ msb
        lwd10 = m Mod 65536
        'don't forget msb as well

    End Sub

    ''' <summary>
    ''' Returns TIMEOUT when more than iTimeinterval seconds have passed since uOld_time, measured
    ''' with Timer's seconds-since-midnight clock, and NOERROR otherwise. Exactly equal elapsed time
    ''' still counts as not timed out.
    ''' </summary>
    Public Function CheckTime(ByRef uOld_time As Single, ByRef iTimeinterval As Single) As Short

        Dim ret_val As Single
        Dim elapsed As Single
        Dim time_delay As Single

        '************************************************
        ret_val = NOERROR
        time_delay = Timer
        ' A start time later than now is taken to mean midnight has passed, so a day of 86400
        ' seconds is added. For example, a start of 86390 and a now of 5 give 86405-86390 = 15
        ' seconds elapsed.
        If uOld_time <= time_delay Then         'just a check for midnight crossing
            elapsed = time_delay - uOld_time  'now_time = timer
        Else
            time_delay = time_delay + 86400
            elapsed = time_delay - uOld_time
        End If
        If elapsed > iTimeinterval Then
            ret_val = TIMEOUT
        End If
        CheckTime = CShort(ret_val)
    End Function
End Module
