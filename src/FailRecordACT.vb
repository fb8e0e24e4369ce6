Imports ClosedXML
Imports ClosedXML.Excel

''' <summary>
''' Decodes an ACT control-unit fault record. SysCode 5 and 6 use one layout and every other SysCode
''' the other. The other layout's header holds two more bytes (setting byte 13 and model byte 14),
''' so all later fields sit two bytes further on.
''' </summary>
Public Class FailRecordACT
    Inherits FailRecord
    ''' <summary>
    ''' Start of the first data block in the SysCode 5/6 layout. The other layout starts two bytes
    ''' later because of its two extra header bytes.
    ''' </summary>
    Private Const CU_ERRDETAIL_POINT As Integer = 38
    ''' <summary>
    ''' With REC_OFFSET 40 and the 6-6xG offsets, block 0's control node SA sits at record byte 40 +
    ''' 33 = 73 and its error detail at 40 + 34 = 74. With REC_OFFSET 38 and the SysCode 5/6
    ''' offsets, the same two fields land at 38 + 28 = 66 and 38 + 29 = 67.
    ''' </summary>
    Private Const CU_ERRDETAIL_POINT_KE67 As Integer = 40

    ''' <summary>
    ''' Offsets within one block for the SysCode 5/6 layout. Two-byte values are stored low byte
    ''' first. Errors starts reading at ACTERRDETAIL (29). The three ACT-CU groups follow 7 bytes in
    ''' (36), 6 bytes each, then ACTMAIN and four 2-byte RC groups.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_CANSTATE As Byte = 0 '( 0) HISTORY_起動中フラグ
    ''' <summary>
    ''' CANSTATE covers block bytes 0 and 1. Byte 0 holds the four 2-bit fields that STStatus shows
    ''' and that the RC absence test reads. Byte 1 holds the four CU fields that CUStatus shows and
    ''' that the ACT-CU absence test reads. The error decoders reach these same two bytes through
    ''' ERoffset + 0 and ERoffset + 1.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_VCANAD As Byte = 2 '( 2) HISTORY_CAN電源電圧A/D
    ''' <summary>
    ''' Bytes 4-5 feed the LeftOpen row of the SysCode 5/6 table. That row shows "-" instead when
    ''' the AppInfo entry for scode contains "FSR".
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_HDYLEFTAD As Byte = 4 '( 4) HISTORY_左HDY用A/D
    Private Const OFFSET_CU_HISTORY_HDYRIGHTAD As Byte = 6 '( 6) HISTORY_右HDY用A/D
    ''' <summary>
    ''' Supply voltages 1 and 2 take bytes 8-9 and 10-11. PowerString formats them, with the byte at
    ''' offset + 1 passed first.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_POWERVOLT1AD As Byte = 8 '( 8) HISTORY_電源電圧１　A/D
    Private Const OFFSET_CU_HISTORY_POWERVOLT2AD As Byte = 10 '(10) HISTORY_電源電圧２　A/D
    ''' <summary>
    ''' When SysCode is 5, bytes 12-13 are shown as the shift voltage. When SysCode is 6, the table
    ''' reads the same two bytes by literal index as the throttle output voltage.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_SHIFTMOTERAD As Byte = 12 '(12) HISTORY_シフトモータ駆動信号　A/D
    ''' <summary>
    ''' In the same way, bytes 14-15 are the throttle voltage for SysCode 5 and the throttle output
    ''' current in mA for SysCode 6.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_THROTTLEMOTERAD As Byte = 14 '(14) HISTORY_スロットルモータ駆動信号　A/D
    Private Const OFFSET_CU_HISTORY_LEFTLEVERAD As Byte = 16 '(16) HISTORY_左レバー　A/D
    Private Const OFFSET_CU_HISTORY_RIGHTLEVERAD As Byte = 18 '(18) HISTORY_右レバー　A/D
    Private Const OFFSET_CU_HISTORY_LEFTLEVERCOLLECTAD As Byte = 20 '(20) HISTORY_左レバー入力補正値　A/D
    Private Const OFFSET_CU_HISTORY_RIGHTLEVERCOLLECTAD As Byte = 22 '(22) HISTORY_右レバー入力補正値　A/D
    ''' <summary>
    ''' Bytes 24-25 give the shift current for SysCode 5. For SysCode 6 the table reads them as the
    ''' throttle PWM, a signed value in tenths of a percent.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_SHIFTMOTERCURRENTAD As Byte = 24 '(24) HISTORY_シフトモータ駆動　電流　A/D
    ''' <summary>
    ''' Bytes 26-27 give the throttle current for SysCode 5. For SysCode 6, byte 26 is the throttle
    ''' output scaled by 0.4 and byte 27 is the shift output code.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_THROTTLEMOTERCURRENTAD As Byte = 26 '(26) HISTORY_スロットルモータ駆動　電流　A/D
    ''' <summary>
    ''' This is a single byte. Analize_45XG passes it to Errors as ST, where it is compared with
    ''' AppInfo.SA(4) to SA(7). The contents table turns it into a name with AppInfo.SAName.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_CONTROLNODESA As Byte = 28 '(28) HISTORY_制御中SA値
    ''' <summary>
    ''' Errors receives REC_OFFSET + DataSize * k + 29 as Idx. So Idx + 0 to Idx + 6 cover block
    ''' bytes 29-35, the seven main-node error bytes that come before the ACT-CU groups.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_ACTERRDETAIL As Byte = 29 '(29) HISTORY_制御出力エラー内容
    ''' <summary>
    ''' 36 = 29 + 7, which is where the Idx += 7 step in Errors lands. Each CU group is 6 bytes, so
    ''' CU2 starts at 42 and CU3 at 48.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_ACT1STATUS As Byte = 36 '(36) HISTORY_ACT-CU1ステータス
    Private Const OFFSET_CU_HISTORY_ACT2STATUS As Byte = 42 '(42) HISTORY_ACT-CU2ステータス
    Private Const OFFSET_CU_HISTORY_ACT3STATUS As Byte = 48 '(48) HISTORY_ACT-CU3ステータス
    ''' <summary>
    ''' ACTMAIN is the single byte between the last CU group (48-53) and RC1. The sub-unit decoding
    ''' steps over it.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_ACTMAIN As Byte = 54 '(54) HISTORY_ACTメイン
    ''' <summary>
    ''' Each RC takes two bytes (55-56, 57-58, 59-60 and 61-62). In this layout the decoders
    ''' therefore read up to block byte 62.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_RC1STATUS As Byte = 55 '(55) HISTORY_RC1ステータス
    Private Const OFFSET_CU_HISTORY_RC2STATUS As Byte = 57 '(57) HISTORY_RC2ステータス
    Private Const OFFSET_CU_HISTORY_RC3STATUS As Byte = 59 '(59) HISTORY_RC3ステータス
    Private Const OFFSET_CU_HISTORY_RC4STATUS As Byte = 61 '(61) HISTORY_RC4ステータス

    ''' <summary>
    ''' 6-6xG block layout. The error detail starts at 34, so ACT-CU1 is at 41 (34 + 7), ACTMAIN at
    ''' 59 (34 + 25) and RC1 at 60 (34 + 26).
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_CANSTATE_6XG As Byte = 0 '( 0) HISTORY_起動中フラグ
    Private Const OFFSET_CU_HISTORY_VCANAD_6XG As Byte = 2 '( 2) HISTORY_CAN電源電圧A/D
    ''' <summary>
    ''' Bytes 4-5 feed the LeftOpen row of the 6-6xG table. Unlike the SysCode 5/6 table, this table
    ''' has no FSR test that blanks the row.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_HDYAD_6XG As Byte = 4 '( 4) HISTORY_HDY電圧A/D
    ''' <summary>
    ''' MoterAmpereString_KE67XG formats bytes 6-7 for the motor current row of the model tables.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_MOTERCURRENTAD_6XG As Byte = 6 '( 6) HISTORY_油圧モータ駆動　電流　A/D
    ''' <summary>
    ''' The two accelerator sensors take bytes 8-9 and 10-11. ValueString formats them as volts,
    ''' with the odd byte passed first.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_ACTSENSOR1AD_6XG As Byte = 8 '( 8) HISTORY_アクセルセンサ1　A/D
    Private Const OFFSET_CU_HISTORY_ACTSENSOR2AD_6XG As Byte = 10 '(10) HISTORY_アクセルセンサ2　A/D
    ''' <summary>
    ''' In the 6-6xG, 6-7xG and no-model layouts, the supply voltages move to bytes 12-15. They are
    ''' formatted with PowerString_KE67XG instead of PowerString.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_POWERVOLT1AD_6XG As Byte = 12 '(12) HISTORY_電源電圧１　A/D
    Private Const OFFSET_CU_HISTORY_POWERVOLT2AD_6XG As Byte = 14 '(14) HISTORY_電源電圧２　A/D
    Private Const OFFSET_CU_HISTORY_LEFTLEVERAD_6XG As Byte = 16 '(16) HISTORY_左レバー　A/D
    Private Const OFFSET_CU_HISTORY_RIGHTLEVERAD_6XG As Byte = 18 '(18) HISTORY_右レバー　A/D
    Private Const OFFSET_CU_HISTORY_LEFTLEVERCOLLECTAD_6XG As Byte = 20 '(20) HISTORY_左レバー入力補正値　A/D
    Private Const OFFSET_CU_HISTORY_RIGHTLEVERCOLLECTAD_6XG As Byte = 22 '(22) HISTORY_右レバー入力補正値　A/D
    ''' <summary>
    ''' The "(25-24)" notation lists the high byte first: byte 25 is high and byte 24 is low. That
    ''' is why the table passes offset + 1 before offset.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_THROTTLEVOLTAGE_6XG As Byte = 24 '(24) HISTORY_スロットルモータ電圧(25-24)
    Private Const OFFSET_CU_HISTORY_THROTTLECURRENT_6XG As Byte = 26 '(26) HISTORY_スロットルモータ電流(27-26)
    ''' <summary>
    ''' The PWM word at bytes 28-29 is read into a Short and divided by 10 to give a percent.
    ''' Example: &amp;H64, &amp;H00 is 100, which shows as "10%".
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_THROTTLEPWM_6XG As Byte = 28 '(28) HISTORY_スロットルモータPWM(29-28)
    Private Const OFFSET_CU_HISTORY_IOEXPINPUT_6XG As Byte = 30 '(30) HISTORY_IO_EXP_INPUT
    ''' <summary>
    ''' Byte 32 is a single byte, and the table multiplies it by 0.4. So 0 to 250 covers 0 to 100
    ''' percent, and 255 shows as 102.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_THROTTLECAN_6XG As Byte = 32 '(32) HISTORY_スロットルモータ出力
    ''' <summary>
    ''' 33 is the byte just before the error detail. The SysCode 5/6 layout has the same
    ''' arrangement, with the control node SA at 28 right before the error detail at 29.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_CONTROLNODESA_6XG As Byte = 33 '(33) HISTORY_制御中SA値
    ''' <summary>
    ''' Errors_6XG gets REC_OFFSET + DataSize * k + 34 as Idx, so Idx + 0 to Idx + 6 are block bytes
    ''' 34-40.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_ACTERRDETAIL_6XG As Byte = 34 '(34) HISTORY_制御出力エラー内容
    ''' <summary>
    ''' 41 = 34 + 7, the base that ACTECUStatus_Listset reaches after its Idx += 7. CU2 and CU3
    ''' follow at 47 and 53.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_ACT1STATUS_6XG As Byte = 41 '(41) HISTORY_ACT-CU1ステータス
    Private Const OFFSET_CU_HISTORY_ACT2STATUS_6XG As Byte = 47 '(47) HISTORY_ACT-CU2ステータス
    Private Const OFFSET_CU_HISTORY_ACT3STATUS_6XG As Byte = 53 '(53) HISTORY_ACT-CU3ステータス
    ''' <summary>
    ''' 59 = 53 + 6, the byte just after CU3's group. RCStatus_Listset steps over it with its fixed
    ''' step of 26.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_ACTMAIN_6XG As Byte = 59 '(59) HISTORY_ACTメイン
    ''' <summary>
    ''' 60 = 34 + 26, exactly the start that RCStatus_Listset computes from the error detail offset.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_RC1STATUS_6XG As Byte = 60 '(60) HISTORY_RC1ステータス
    Private Const OFFSET_CU_HISTORY_RC2STATUS_6XG As Byte = 62 '(62) HISTORY_RC2ステータス
    Private Const OFFSET_CU_HISTORY_RC3STATUS_6XG As Byte = 64 '(64) HISTORY_RC3ステータス
    ''' <summary>
    ''' RC4 takes bytes 66-67, the last bytes the 6-6xG decoders read from a block.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_RC4STATUS_6XG As Byte = 66 '(66) HISTORY_RC4ステータス

    ''' <summary>
    ''' 6-7xG block layout. It matches the 6-6xG offsets, except that bytes 24-29 and 32 hold shift
    ''' motor values instead of throttle values.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_CANSTATE_7XG As Byte = 0 '( 0) HISTORY_起動中フラグ
    Private Const OFFSET_CU_HISTORY_VCANAD_7XG As Byte = 2 '( 2) HISTORY_CAN電源電圧A/D
    Private Const OFFSET_CU_HISTORY_HDYAD_7XG As Byte = 4 '( 4) HISTORY_HDY電圧A/D
    Private Const OFFSET_CU_HISTORY_MOTERCURRENTAD_7XG As Byte = 6 '( 6) HISTORY_HDY電圧A/D
    Private Const OFFSET_CU_HISTORY_ACTSENSOR1AD_7XG As Byte = 8 '( 8) HISTORY_アクセルセンサ1　A/D
    Private Const OFFSET_CU_HISTORY_ACTSENSOR2AD_7XG As Byte = 10 '(10) HISTORY_アクセルセンサ2　A/D
    Private Const OFFSET_CU_HISTORY_POWERVOLT1AD_7XG As Byte = 12 '(12) HISTORY_電源電圧１　A/D
    Private Const OFFSET_CU_HISTORY_POWERVOLT2AD_7XG As Byte = 14 '(14) HISTORY_電源電圧２　A/D
    Private Const OFFSET_CU_HISTORY_LEFTLEVERAD_7XG As Byte = 16 '(16) HISTORY_左レバー　A/D
    Private Const OFFSET_CU_HISTORY_RIGHTLEVERAD_7XG As Byte = 18 '(18) HISTORY_右レバー　A/D
    Private Const OFFSET_CU_HISTORY_LEFTLEVERCOLLECTAD_7XG As Byte = 20 '(20) HISTORY_左レバー入力補正値　A/D
    Private Const OFFSET_CU_HISTORY_RIGHTLEVERCOLLECTAD_7XG As Byte = 22 '(22) HISTORY_右レバー入力補正値　A/D
    ''' <summary>
    ''' In this layout, bytes 24-29 hold three shift motor words. The high byte is at the odd
    ''' offset, as the "(25-24)" notation shows.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_SHIFTFRCURRENTAD_7XG As Byte = 24 '(24) HISTORY_シフトモータF/R電流(25-24)
    Private Const OFFSET_CU_HISTORY_SHIFTNCURRENTAD_7XG As Byte = 26 '(26) HISTORY_シフトモータN電流(27-26)
    Private Const OFFSET_CU_HISTORY_VSHIFTCURRENTAD_7XG As Byte = 28 '(28) HISTORY_シフトモータ駆動　電流　A/D(29-28)
    Private Const OFFSET_CU_HISTORY_IOEXPINPUT_7XG As Byte = 30 '(30) HISTORY_IO_EXP_INPUT
    ''' <summary>
    ''' Byte 32 is the shift output. ContentsTable_7XG maps it to "N" for 0, "F" for 100 and "R" for
    ''' 156.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_SHIFTCAN_7XG As Byte = 32 '(32) HISTORY_シフトモータ出力
    Private Const OFFSET_CU_HISTORY_CONTROLNODESA_7XG As Byte = 33 '(33) HISTORY_制御中SA値
    ''' <summary>
    ''' The error detail, the CU groups and the RC groups use exactly the 6-6xG offsets. So
    ''' ACTECUStatus_Listset and RCStatus_Listset can apply the same fixed steps to both models.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_ACTERRDETAIL_7XG As Byte = 34 '(34) HISTORY_制御出力エラー内容
    Private Const OFFSET_CU_HISTORY_ACT1STATUS_7XG As Byte = 41 '(41) HISTORY_ACT-CU1ステータス
    Private Const OFFSET_CU_HISTORY_ACT2STATUS_7XG As Byte = 47 '(47) HISTORY_ACT-CU2ステータス
    Private Const OFFSET_CU_HISTORY_ACT3STATUS_7XG As Byte = 53 '(53) HISTORY_ACT-CU3ステータス
    Private Const OFFSET_CU_HISTORY_ACTMAIN_7XG As Byte = 59 '(59) HISTORY_ACTメイン
    Private Const OFFSET_CU_HISTORY_RC1STATUS_7XG As Byte = 60 '(60) HISTORY_RC1ステータス
    Private Const OFFSET_CU_HISTORY_RC2STATUS_7XG As Byte = 62 '(62) HISTORY_RC2ステータス
    Private Const OFFSET_CU_HISTORY_RC3STATUS_7XG As Byte = 64 '(64) HISTORY_RC3ステータス
    Private Const OFFSET_CU_HISTORY_RC4STATUS_7XG As Byte = 66 '(66) HISTORY_RC4ステータス

    ''' <summary>
    ''' Layout used when the model byte is neither 7 nor 8. The reserve slots at 24-29 and 32 are
    ''' not read by this class.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_CANSTATE_NONE As Byte = 0 '( 0) HISTORY_起動中フラグ
    Private Const OFFSET_CU_HISTORY_VCANAD_NONE As Byte = 2 '( 2) HISTORY_CAN電源電圧A/D
    Private Const OFFSET_CU_HISTORY_HDYAD_NONE As Byte = 4 '( 4) HISTORY_HDY電圧A/D
    Private Const OFFSET_CU_HISTORY_MOTERCURRENTAD_NONE As Byte = 6 '( 6) HISTORY_HDY電圧A/D
    Private Const OFFSET_CU_HISTORY_ACTSENSOR1AD_NONE As Byte = 8 '( 8) HISTORY_アクセルセンサ1　A/D
    Private Const OFFSET_CU_HISTORY_ACTSENSOR2AD_NONE As Byte = 10 '(10) HISTORY_アクセルセンサ2　A/D
    Private Const OFFSET_CU_HISTORY_POWERVOLT1AD_NONE As Byte = 12 '(12) HISTORY_電源電圧１　A/D
    Private Const OFFSET_CU_HISTORY_POWERVOLT2AD_NONE As Byte = 14 '(14) HISTORY_電源電圧２　A/D
    Private Const OFFSET_CU_HISTORY_LEFTLEVERAD_NONE As Byte = 16 '(16) HISTORY_左レバー　A/D
    Private Const OFFSET_CU_HISTORY_RIGHTLEVERAD_NONE As Byte = 18 '(18) HISTORY_右レバー　A/D
    Private Const OFFSET_CU_HISTORY_LEFTLEVERCOLLECTAD_NONE As Byte = 20 '(20) HISTORY_左レバー入力補正値　A/D
    Private Const OFFSET_CU_HISTORY_RIGHTLEVERCOLLECTAD_NONE As Byte = 22 '(22) HISTORY_右レバー入力補正値　A/D
    Private Const OFFSET_CU_HISTORY_Reserve1_NONE As Byte = 24 '(24) HISTORY_シフトモータF/R電流(25-24)
    Private Const OFFSET_CU_HISTORY_Reserve2_NONE As Byte = 26 '(26) HISTORY_シフトモータN電流(27-26)
    Private Const OFFSET_CU_HISTORY_Reserve3_NONE As Byte = 28 '(28) HISTORY_シフトモータ駆動　電流　A/D(29-28)
    Private Const OFFSET_CU_HISTORY_IOEXPINPUT_NONE As Byte = 30 '(30) HISTORY_IO_EXP_INPUT
    Private Const OFFSET_CU_HISTORY_Reserve4_NONE As Byte = 32 '(32) HISTORY_シフトモータ出力
    ''' <summary>
    ''' The control node SA and the error detail keep offsets 33 and 34 here too. That is why
    ''' Errors_NoModel is called with the same Idx as the model-specific decoders.
    ''' </summary>
    Private Const OFFSET_CU_HISTORY_CONTROLNODESA_NONE As Byte = 33 '(33) HISTORY_制御中SA値
    Private Const OFFSET_CU_HISTORY_ACTERRDETAIL_NONE As Byte = 34 '(34) HISTORY_制御出力エラー内容
    Private Const OFFSET_CU_HISTORY_ACT1STATUS_NONE As Byte = 41 '(41) HISTORY_ACT-CU1ステータス
    Private Const OFFSET_CU_HISTORY_ACT2STATUS_NONE As Byte = 47 '(47) HISTORY_ACT-CU2ステータス
    Private Const OFFSET_CU_HISTORY_ACT3STATUS_NONE As Byte = 53 '(53) HISTORY_ACT-CU3ステータス
    Private Const OFFSET_CU_HISTORY_ACTMAIN_NONE As Byte = 59 '(59) HISTORY_ACTメイン
    Private Const OFFSET_CU_HISTORY_RC1STATUS_NONE As Byte = 60 '(60) HISTORY_RC1ステータス
    Private Const OFFSET_CU_HISTORY_RC2STATUS_NONE As Byte = 62 '(62) HISTORY_RC2ステータス
    Private Const OFFSET_CU_HISTORY_RC3STATUS_NONE As Byte = 64 '(64) HISTORY_RC3ステータス
    Private Const OFFSET_CU_HISTORY_RC4STATUS_NONE As Byte = 66 '(66) HISTORY_RC4ステータス

    ''' <summary>
    ''' Analize_45XG and Analize_67XG set this from the record header. Errors reads it to decide
    ''' whether code 170 is reported for the node, so it must be set before the error lists are
    ''' built.
    ''' </summary>
    Private _NodeSA As Byte '点検状態にあるノード番号
    ''' <summary>
    ''' Two members read this: the DipSW indexer, which tolerates missing keys, and DipSWTable,
    ''' which indexes keys 1-5 directly. DipSWTable therefore needs all five keys present once
    ''' InitialFlag is set.
    ''' </summary>
    Private _DipSW As Dictionary(Of Integer, Byte) 'DIPスイッチ
    ''' <summary>
    ''' Each entry pairs a display name (Item2 of the AppInfo.NodeTypes value) with either a
    ''' four-hex-digit version or "----".
    ''' </summary>
    Private _CUVersions As List(Of Tuple(Of String, String)) 'CU毎のバージョン
    ''' <summary>
    ''' Same shape as _CUVersions, but built from the RC entries of AppInfo.NodeTypes.
    ''' </summary>
    Private _Versions As List(Of Tuple(Of String, String)) 'RC毎のバージョン
    ''' <summary>
    ''' Each key holds one raw setting byte: keys 0-3 in the SysCode 5/6 layout and keys 0-4 in the
    ''' other layout. SettingTable passes the whole dictionary to LogTools.AnalizeConfig.
    ''' </summary>
    Private _ConfigSetting As Dictionary(Of Integer, Byte) '環境設定


    ''' <summary>
    ''' REC_OFFSET is fixed here from SysCode. Analize makes the same split (5 and 6 against the
    ''' rest), and the offsets in each decoder assume the REC_OFFSET chosen here.
    ''' </summary>
    Public Sub New()
        ' Example: SysCode 6 gives REC_OFFSET 38. Block 1 then starts at 38 + DataSize, and its
        ' error detail starts at 38 + DataSize + 29.
        Select Case SysCode
            Case 5, 6 '4-5, 6-xG
                REC_OFFSET = CU_ERRDETAIL_POINT
            Case Else '6-7xG
                REC_OFFSET = CU_ERRDETAIL_POINT_KE67
        End Select
    End Sub

    ''' <summary>点検状態にあるノード番号</summary>
    Public Property NodeSA As Byte
        Get
            Return _NodeSA
        End Get
        Set(value As Byte)
            _NodeSA = value
        End Set
    End Property

    ''' <summary>
    ''' Returns 0 for a switch number with no entry, or before any switches are stored, instead of
    ''' throwing.
    ''' </summary>
    Default Public ReadOnly Property DipSW(ByVal SW As Integer) As Byte
        Get
            ' Because this is the Default property, callers can write record(3) to read switch 3.
            ' IsNothing covers a dictionary that was never assigned, and ContainsKey covers a
            ' missing switch number.
            If Not IsNothing(_DipSW) AndAlso _DipSW.ContainsKey(SW) Then
                Return _DipSW(SW)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Each Analize call replaces this with a new list, and it stays Nothing until Analize or this
    ''' setter assigns it. A caller holding an earlier list keeps seeing that list unchanged.
    ''' </summary>
    Public Property CUVersions As List(Of Tuple(Of String, String))
        Get
            Return _CUVersions
        End Get
        Set(value As List(Of Tuple(Of String, String)))
            _CUVersions = value
        End Set
    End Property

    ''' <summary>
    ''' Same lifecycle as CUVersions. Entries follow the iteration order of AppInfo.NodeTypes, not
    ''' RC number order.
    ''' </summary>
    Public Property Versions As List(Of Tuple(Of String, String))
        Get
            Return _Versions
        End Get
        Set(value As List(Of Tuple(Of String, String)))
            _Versions = value
        End Set
    End Property

    ''' <summary>DipSWテーブル</summary>
    Public ReadOnly Property DipSWTable As DataTable
        Get
            ' A new table is built on every read, so changes to a returned table never reach later
            ' reads.
            Dim dt As New DataTable
            Dim dr As DataRow

            ' The header column gets only a caption here. No row below writes to it, so its cells
            ' stay empty.
            dt.Columns.Add("header").Caption = My.Resources.LogMessages.T_DIPSW
            dt.Columns.Add("no")
            ' The five switch columns are Boolean-typed, so each cell holds the True or False
            ' result of a mask test.
            dt.Columns.Add("sw1", System.Type.GetType("System.Boolean"))
            dt.Columns.Add("sw2", System.Type.GetType("System.Boolean"))
            dt.Columns.Add("sw3", System.Type.GetType("System.Boolean"))
            dt.Columns.Add("sw4", System.Type.GetType("System.Boolean"))
            dt.Columns.Add("sw5", System.Type.GetType("System.Boolean"))

            ' Before initialisation the caller still gets the column layout, with no rows.
            If Not InitialFlag Then Return dt

            ' Row i shows bit i-1 of each switch byte, so only the low four bits appear. Example:
            ' _DipSW(3) = &H5 sets sw3 in rows 1 and 3.
            For i As Integer = 1 To 4
                ' The shift gives mask values 1, 2, 4 and 8 for rows 1 to 4.
                Dim mask As Integer = 1
                mask <<= (i - 1)

                dr = dt.NewRow
                dr("no") = i.ToString
                ' _DipSW is indexed directly here, not through the tolerant DipSW indexer, so a
                ' missing key from 1 to 5 throws KeyNotFoundException. Example: _DipSW(1) = &H0A
                ' gives sw1 values False, True, False, True in rows 1-4.
                dr("sw1") = ((_DipSW(1) And mask) = mask)
                dr("sw2") = ((_DipSW(2) And mask) = mask)
                dr("sw3") = ((_DipSW(3) And mask) = mask)
                dr("sw4") = ((_DipSW(4) And mask) = mask)
                dr("sw5") = ((_DipSW(5) And mask) = mask)

                dt.Rows.Add(dr)
            Next

            Return dt
        End Get
    End Property

    ''' <summary>環境設定テーブル</summary>
    Public ReadOnly Property SettingTable As DataTable
        Get
            ' Before initialisation this returns a table with no columns.
            If Not InitialFlag Then Return New DataTable

            ' The dictionary holds four keys in one layout and five in the other. The count passes
            ' straight to AnalizeConfig, so the table's shape depends on how AnalizeConfig treats
            ' it.
            Return LogTools.AnalizeConfig(_ConfigSetting)
        End Get
    End Property


    ''' <summary>内容テーブル</summary>
    Public Overrides ReadOnly Property ContentsTable(scode As Integer) As DataTable
        Get
            ' scode 5 and 6 share one layout. 7 and 8 match the model byte values that
            ' Analize_67XG tests at RecData(14). Any other value falls back to the no-model table.
            Select Case scode
                Case 5 '4-5xG
                    Return ContentsTable_45XG(scode)
                Case 6 '6-xxG
                    Return ContentsTable_45XG(scode)
                Case 7 '6-6xG
                    Return ContentsTable_6XG(scode)
                Case 8 '6-7xG
                    Return ContentsTable_7XG(scode)
                Case Else
                    ' Any scode from 0 to 4, 9 or above, or a negative value reaches this branch.
                    Return ContentsTable_NoModel(scode)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Rows for the SysCode 5/6 block layout. There is one column per stored block (current, half,
    ''' one). A column shows "-" when its flag says that block was not recorded.
    ''' </summary>
    Private Function ContentsTable_45XG(ByVal scode As Integer) As DataTable
        Dim dt As DataTable
        Dim dr As DataRow

        ' The rows below write the header, current, harf and one columns, so the table from
        ' MyBase.ContentsTable(scode) must already define them. Anything the base table holds
        ' comes before these rows.
        dt = MyBase.ContentsTable(scode)

        ' The left HDY row is blanked to "-" when the AppInfo entry for scode contains "FSR".
        Dim bSentrySensor As Boolean = (Not ModuleCommon.AppInfo(scode).Contains("FSR"))

        ' VB's If operator evaluates only the branch it returns. So SAName and the formatting
        ' helpers run only for blocks whose flag is True.
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_Operation
        ' The name comes from the control node SA at block byte 28, the same byte Errors receives
        ' as ST.
        dr("current") = If(CurrentFlag, ModuleCommon.AppInfo.SAName(CurrentData(OFFSET_CU_HISTORY_CONTROLNODESA)), "-")
        dr("harf") = If(PreHarfFlag, ModuleCommon.AppInfo.SAName(PrevHarfData(OFFSET_CU_HISTORY_CONTROLNODESA)), "-")
        dr("one") = If(PreOneFlag, ModuleCommon.AppInfo.SAName(PrevOneData(OFFSET_CU_HISTORY_CONTROLNODESA)), "-")
        dt.Rows.Add(dr)

        ' Byte 0 holds four 2-bit fields, one per row. STStatus picks field i.
        For i As Integer = 1 To 4
            ' Only the first of the four rows carries the section label, and the other three leave
            ' it blank. Example: byte 0 = &H0C puts 3 in field 2, so row 2 shows E_NONE and rows
            ' 1, 3 and 4 show E_NORMAL.
            dr = dt.NewRow
            dr("header") = If(i = 1, My.Resources.LogMessages.T_CU_Status, "")
            dr("current") = If(CurrentFlag, STStatus(i, CurrentData(0)), "-")
            dr("harf") = If(PreHarfFlag, STStatus(i, PrevHarfData(0)), "-")
            dr("one") = If(PreOneFlag, STStatus(i, PrevOneData(0)), "-")
            dt.Rows.Add(dr)
        Next

        ' Byte 1 holds the four CU fields in the order PORT, STBD, CP, CS, as CUStatus labels
        ' them.
        For i As Integer = 1 To 4
            ' CUStatus labels these rows by position, not by number. Example: byte 1 = &H01 marks
            ' the first field, PORT, as fail.
            dr = dt.NewRow
            dr("header") = If(i = 1, My.Resources.LogMessages.T_CU_StatusCU, "")
            dr("current") = If(CurrentFlag, CUStatus(i, CurrentData(1)), "-")
            dr("harf") = If(PreHarfFlag, CUStatus(i, PrevHarfData(1)), "-")
            dr("one") = If(PreOneFlag, CUStatus(i, PrevOneData(1)), "-")
            dt.Rows.Add(dr)
        Next

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_UnitVol1
        ' The helpers take the high byte first, because the record stores each two-byte value low
        ' byte first (8, then 9).
        dr("current") = If(CurrentFlag, PowerString(CurrentData(OFFSET_CU_HISTORY_POWERVOLT1AD + 1), CurrentData(OFFSET_CU_HISTORY_POWERVOLT1AD)) & "V", "-")
        dr("harf") = If(PreHarfFlag, PowerString(PrevHarfData(OFFSET_CU_HISTORY_POWERVOLT1AD + 1), PrevHarfData(OFFSET_CU_HISTORY_POWERVOLT1AD)) & "V", "-")
        dr("one") = If(PreOneFlag, PowerString(PrevOneData(OFFSET_CU_HISTORY_POWERVOLT1AD + 1), PrevOneData(OFFSET_CU_HISTORY_POWERVOLT1AD)) & "V", "-")
        dt.Rows.Add(dr)

        ' Supply voltage 2 comes from bytes 10-11, using the same helper and byte order as row 1.
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_UnitVol2
        dr("current") = If(CurrentFlag, PowerString(CurrentData(OFFSET_CU_HISTORY_POWERVOLT2AD + 1), CurrentData(OFFSET_CU_HISTORY_POWERVOLT2AD)) & "V", "-")
        dr("harf") = If(PreHarfFlag, PowerString(PrevHarfData(OFFSET_CU_HISTORY_POWERVOLT2AD + 1), PrevHarfData(OFFSET_CU_HISTORY_POWERVOLT2AD)) & "V", "-")
        dr("one") = If(PreOneFlag, PowerString(PrevOneData(OFFSET_CU_HISTORY_POWERVOLT2AD + 1), PrevOneData(OFFSET_CU_HISTORY_POWERVOLT2AD)) & "V", "-")
        dt.Rows.Add(dr)

        ' Byte 27 is read as the shift output only here. Under the SysCode 5 rows the same byte is
        ' the high half of the throttle motor current.
        If ModuleCommon.SysCode = 6 Or ModuleCommon.AppInfo.DebugFlag Then
            ' This row appears only for SysCode 6 or in debug mode, so the row count of this table
            ' differs between SysCode 5 and 6.
            dr = dt.NewRow
            dr("header") = My.Resources.LogMessages.T_CU_ShiftOutCan
            Dim ShiftType As String = "-"
            ' Only 0, 100 and 156 are named, and any other value shows "-". The Select runs even
            ' when the block is absent, but the flag then replaces the result.
            Select Case CurrentData(27) '非公開項目
                Case 0
                    ShiftType = "N"
                Case 100
                    ShiftType = "F"
                Case 156
                    ShiftType = "R"
            End Select
            dr("current") = If(CurrentFlag, ShiftType, "-")
            ' ShiftType is reset to "-" before each Select. An unmatched byte leaves the variable
            ' unchanged, so without the reset it would carry the previous column's text.
            ShiftType = "-"
            Select Case PrevHarfData(27) '非公開項目
                Case 0
                    ShiftType = "N"
                Case 100
                    ShiftType = "F"
                Case 156
                    ShiftType = "R"
            End Select
            dr("harf") = If(PreHarfFlag, ShiftType, "-")
            ShiftType = "-"
            Select Case PrevOneData(27) '非公開項目
                Case 0
                    ShiftType = "N"
                Case 100
                    ShiftType = "F"
                Case 156
                    ShiftType = "R"
            End Select
            dr("one") = If(PreOneFlag, ShiftType, "-")
            dt.Rows.Add(dr)
        End If

        'シフトモータ出力
        If ModuleCommon.SysCode = 5 Or ModuleCommon.AppInfo.DebugFlag Then
            ' For SysCode 5, ValueString formats the shift voltage from bytes 12-13.
            dr = dt.NewRow
            dr("header") = My.Resources.LogMessages.T_CU_ShiftVol
            dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_SHIFTMOTERAD + 1), CurrentData(OFFSET_CU_HISTORY_SHIFTMOTERAD)) & "V", "-")
            dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_SHIFTMOTERAD + 1), PrevHarfData(OFFSET_CU_HISTORY_SHIFTMOTERAD)) & "V", "-")
            dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_SHIFTMOTERAD + 1), PrevOneData(OFFSET_CU_HISTORY_SHIFTMOTERAD)) & "V", "-")
            dt.Rows.Add(dr)
        ElseIf ModuleCommon.SysCode = 6 Or ModuleCommon.AppInfo.DebugFlag Then
            ' For SysCode 6, literal indexes 13 and 12 read the same two bytes as the throttle
            ' output voltage. The If/ElseIf puts exactly one of the two rows into the table.
            dr = dt.NewRow
            dr("header") = My.Resources.LogMessages.T_CU_ThrottleOutVoltage
            dr("current") = If(CurrentFlag, ValueString(CurrentData(13), CurrentData(12)) & "V", "-")
            dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(13), PrevHarfData(12)) & "V", "-")
            dr("one") = If(PreOneFlag, ValueString(PrevOneData(13), PrevOneData(12)) & "V", "-")
            dt.Rows.Add(dr)
        End If

        'スロットルモータ出力
        If ModuleCommon.SysCode = 5 Or ModuleCommon.AppInfo.DebugFlag Then
            dr = dt.NewRow
            dr("header") = My.Resources.LogMessages.T_CU_ThrottleVol
            dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_THROTTLEMOTERAD + 1), CurrentData(OFFSET_CU_HISTORY_THROTTLEMOTERAD)) & "V", "-")
            dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_THROTTLEMOTERAD + 1), PrevHarfData(OFFSET_CU_HISTORY_THROTTLEMOTERAD)) & "V", "-")
            dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_THROTTLEMOTERAD + 1), PrevOneData(OFFSET_CU_HISTORY_THROTTLEMOTERAD)) & "V", "-")
            dt.Rows.Add(dr)
        ElseIf ModuleCommon.SysCode = 6 Or ModuleCommon.AppInfo.DebugFlag Then
            ' For SysCode 6, bytes 15 and 14, the SysCode 5 throttle voltage position, become the
            ' throttle output current in mA.
            dr = dt.NewRow
            dr("header") = My.Resources.LogMessages.T_CU_ThrottleOutCurrent
            dr("current") = If(CurrentFlag, ValueString(CurrentData(15), CurrentData(14)) & "mA", "-")
            dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(15), PrevHarfData(14)) & "mA", "-")
            dr("one") = If(PreOneFlag, ValueString(PrevOneData(15), PrevOneData(14)) & "mA", "-")
            dt.Rows.Add(dr)
        End If

        'シフトモータ電流
        If ModuleCommon.SysCode = 5 Or ModuleCommon.AppInfo.DebugFlag Then
            ' The shift motor current for SysCode 5 comes from bytes 24-25 through
            ' MoterAmpereString.
            dr = dt.NewRow
            dr("header") = My.Resources.LogMessages.T_CU_ShiftAmp
            dr("current") = If(CurrentFlag, MoterAmpereString(CurrentData(OFFSET_CU_HISTORY_SHIFTMOTERCURRENTAD + 1), CurrentData(OFFSET_CU_HISTORY_SHIFTMOTERCURRENTAD)) & "A", "-")
            dr("harf") = If(PreHarfFlag, MoterAmpereString(PrevHarfData(OFFSET_CU_HISTORY_SHIFTMOTERCURRENTAD + 1), PrevHarfData(OFFSET_CU_HISTORY_SHIFTMOTERCURRENTAD)) & "A", "-")
            dr("one") = If(PreOneFlag, MoterAmpereString(PrevOneData(OFFSET_CU_HISTORY_SHIFTMOTERCURRENTAD + 1), PrevOneData(OFFSET_CU_HISTORY_SHIFTMOTERCURRENTAD)) & "A", "-")
            dt.Rows.Add(dr)
        ElseIf ModuleCommon.SysCode = 6 Or ModuleCommon.AppInfo.DebugFlag Then
            ' For SysCode 6, the same bytes 24-25 become a signed PWM percent.
            dr = dt.NewRow
            dr("header") = My.Resources.LogMessages.T_CU_ThrottleOutPwm
            ' The high byte is shifted inside a Short, so a high byte of &H80 or more gives a
            ' negative value. Dividing by 10 yields a Double, and CType rounds half to even.
            ' Example: 1000 gives "100%", and 1005 gives 100.5, which rounds to "100%".
            Dim Throttle_PWM As Short
            ' Worked negative case: byte 24 = &H9C and byte 25 = &HFF give -256 + 156 = -100,
            ' which shows as "-10%".
            Throttle_PWM = CurrentData(25)
            Throttle_PWM = CType(((Throttle_PWM << 8) + CurrentData(24)) / 10, Short)
            dr("current") = If(CurrentFlag, Throttle_PWM.ToString & "%", "-")
            Throttle_PWM = PrevHarfData(25)
            Throttle_PWM = CType(((Throttle_PWM << 8) + PrevHarfData(24)) / 10, Short)
            dr("harf") = If(PreHarfFlag, Throttle_PWM.ToString & "%", "-")
            Throttle_PWM = PrevOneData(25)
            Throttle_PWM = CType(((Throttle_PWM << 8) + PrevOneData(24)) / 10, Short)
            dr("one") = If(PreOneFlag, Throttle_PWM.ToString & "%", "-")
            dt.Rows.Add(dr)
        End If

        'スロットルモータ電流
        If ModuleCommon.SysCode = 5 Or ModuleCommon.AppInfo.DebugFlag Then
            ' For SysCode 5, MoterAmpereString formats the throttle motor current from bytes
            ' 26-27.
            dr = dt.NewRow
            dr("header") = My.Resources.LogMessages.T_CU_ThrottleAmp
            dr("current") = If(CurrentFlag, MoterAmpereString(CurrentData(OFFSET_CU_HISTORY_THROTTLEMOTERCURRENTAD + 1), CurrentData(OFFSET_CU_HISTORY_THROTTLEMOTERCURRENTAD)) & "A", "-")
            dr("harf") = If(PreHarfFlag, MoterAmpereString(PrevHarfData(OFFSET_CU_HISTORY_THROTTLEMOTERCURRENTAD + 1), PrevHarfData(OFFSET_CU_HISTORY_THROTTLEMOTERCURRENTAD)) & "A", "-")
            dr("one") = If(PreOneFlag, MoterAmpereString(PrevOneData(OFFSET_CU_HISTORY_THROTTLEMOTERCURRENTAD + 1), PrevOneData(OFFSET_CU_HISTORY_THROTTLEMOTERCURRENTAD)) & "A", "-")
            dt.Rows.Add(dr)
        ElseIf ModuleCommon.SysCode = 6 Or ModuleCommon.AppInfo.DebugFlag Then
            ' For SysCode 6, only byte 26 is used here, and byte 27 belongs to the shift output
            ' row.
            dr = dt.NewRow
            dr("header") = My.Resources.LogMessages.T_CU_ThrottleOutCan
            ' Byte 26 is scaled by 0.4, so 250 shows as "100%".
            dr("current") = If(CurrentFlag, (CurrentData(26) * 0.4).ToString & "%", "-")
            dr("harf") = If(PreHarfFlag, (PrevHarfData(26) * 0.4).ToString & "%", "-")
            dr("one") = If(PreOneFlag, (PrevOneData(26) * 0.4).ToString & "%", "-")
            dt.Rows.Add(dr)
        End If

        ' The lever rows read bytes 16-19 under both SysCode values, so they sit at the same
        ' offsets in every layout.
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_RcLeftLever
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_LEFTLEVERAD + 1), CurrentData(OFFSET_CU_HISTORY_LEFTLEVERAD)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_LEFTLEVERAD + 1), PrevHarfData(OFFSET_CU_HISTORY_LEFTLEVERAD)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_LEFTLEVERAD + 1), PrevOneData(OFFSET_CU_HISTORY_LEFTLEVERAD)) & "V", "-")
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_RcRightLever
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_RIGHTLEVERAD + 1), CurrentData(OFFSET_CU_HISTORY_RIGHTLEVERAD)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_RIGHTLEVERAD + 1), PrevHarfData(OFFSET_CU_HISTORY_RIGHTLEVERAD)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_RIGHTLEVERAD + 1), PrevOneData(OFFSET_CU_HISTORY_RIGHTLEVERAD)) & "V", "-")
        dt.Rows.Add(dr)

        ' Both flags must be True. And evaluates both Boolean operands, which gives the same
        ' result as AndAlso here.
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_LeftOpen
        dr("current") = If(CurrentFlag And bSentrySensor, ValueString(CurrentData(OFFSET_CU_HISTORY_HDYLEFTAD + 1), CurrentData(OFFSET_CU_HISTORY_HDYLEFTAD)) & "V", "-")
        dr("harf") = If(PreHarfFlag And bSentrySensor, ValueString(PrevHarfData(OFFSET_CU_HISTORY_HDYLEFTAD + 1), PrevHarfData(OFFSET_CU_HISTORY_HDYLEFTAD)) & "V", "-")
        dr("one") = If(PreOneFlag And bSentrySensor, ValueString(PrevOneData(OFFSET_CU_HISTORY_HDYLEFTAD + 1), PrevOneData(OFFSET_CU_HISTORY_HDYLEFTAD)) & "V", "-")
        dt.Rows.Add(dr)

        Return dt
    End Function

    ''' <summary>
    ''' Rows for the 6-6xG block layout. The control node SA moves to byte 33 and the supply
    ''' voltages to bytes 12-15.
    ''' </summary>
    Private Function ContentsTable_6XG(ByVal scode As Integer) As DataTable
        Dim dt As DataTable
        Dim dr As DataRow

        ' Same base table as the SysCode 5/6 variant, with 6-6xG offsets for every field after
        ' byte 1.
        dt = MyBase.ContentsTable(scode)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_Operation
        dr("current") = If(CurrentFlag, ModuleCommon.AppInfo.SAName(CurrentData(OFFSET_CU_HISTORY_CONTROLNODESA_6XG)), "-")
        dr("harf") = If(PreHarfFlag, ModuleCommon.AppInfo.SAName(PrevHarfData(OFFSET_CU_HISTORY_CONTROLNODESA_6XG)), "-")
        dr("one") = If(PreOneFlag, ModuleCommon.AppInfo.SAName(PrevOneData(OFFSET_CU_HISTORY_CONTROLNODESA_6XG)), "-")
        dt.Rows.Add(dr)

        ' Bytes 0 and 1 mean the same in every layout, so these two loops match those of the
        ' SysCode 5/6 table.
        For i As Integer = 1 To 4
            dr = dt.NewRow
            dr("header") = If(i = 1, My.Resources.LogMessages.T_CU_Status, "")
            dr("current") = If(CurrentFlag, STStatus(i, CurrentData(0)), "-")
            dr("harf") = If(PreHarfFlag, STStatus(i, PrevHarfData(0)), "-")
            dr("one") = If(PreOneFlag, STStatus(i, PrevOneData(0)), "-")
            dt.Rows.Add(dr)
        Next

        For i As Integer = 1 To 4
            dr = dt.NewRow
            dr("header") = If(i = 1, My.Resources.LogMessages.T_CU_StatusCU, "")
            dr("current") = If(CurrentFlag, CUStatus(i, CurrentData(1)), "-")
            dr("harf") = If(PreHarfFlag, CUStatus(i, PrevHarfData(1)), "-")
            dr("one") = If(PreOneFlag, CUStatus(i, PrevOneData(1)), "-")
            dt.Rows.Add(dr)
        Next

        ' Motor current from bytes 6-7. This row has no SysCode condition, unlike the motor rows
        ' of the SysCode 5/6 table.
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_MotorAmp
        dr("current") = If(CurrentFlag, MoterAmpereString_KE67XG(CurrentData(OFFSET_CU_HISTORY_MOTERCURRENTAD_6XG + 1), CurrentData(OFFSET_CU_HISTORY_MOTERCURRENTAD_6XG)) & "A", "-")
        dr("harf") = If(PreHarfFlag, MoterAmpereString_KE67XG(PrevHarfData(OFFSET_CU_HISTORY_MOTERCURRENTAD_6XG + 1), PrevHarfData(OFFSET_CU_HISTORY_MOTERCURRENTAD_6XG)) & "A", "-")
        dr("one") = If(PreOneFlag, MoterAmpereString_KE67XG(PrevOneData(OFFSET_CU_HISTORY_MOTERCURRENTAD_6XG + 1), PrevOneData(OFFSET_CU_HISTORY_MOTERCURRENTAD_6XG)) & "A", "-")
        dt.Rows.Add(dr)

        ' Accelerator sensor 1 comes from bytes 8-9 and sensor 2 from bytes 10-11, both in volts.
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_ActSensor1
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_ACTSENSOR1AD_6XG + 1), CurrentData(OFFSET_CU_HISTORY_ACTSENSOR1AD_6XG)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_ACTSENSOR1AD_6XG + 1), PrevHarfData(OFFSET_CU_HISTORY_ACTSENSOR1AD_6XG)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_ACTSENSOR1AD_6XG + 1), PrevOneData(OFFSET_CU_HISTORY_ACTSENSOR1AD_6XG)) & "V", "-")
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_ActSensor2
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_ACTSENSOR2AD_6XG + 1), CurrentData(OFFSET_CU_HISTORY_ACTSENSOR2AD_6XG)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_ACTSENSOR2AD_6XG + 1), PrevHarfData(OFFSET_CU_HISTORY_ACTSENSOR2AD_6XG)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_ACTSENSOR2AD_6XG + 1), PrevOneData(OFFSET_CU_HISTORY_ACTSENSOR2AD_6XG)) & "V", "-")
        dt.Rows.Add(dr)

        ' Supply voltage 1 comes from bytes 12-13 through PowerString_KE67XG, and voltage 2
        ' follows from bytes 14-15.
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_UnitVol1
        dr("current") = If(CurrentFlag, PowerString_KE67XG(CurrentData(OFFSET_CU_HISTORY_POWERVOLT1AD_6XG + 1), CurrentData(OFFSET_CU_HISTORY_POWERVOLT1AD_6XG)) & "V", "-")
        dr("harf") = If(PreHarfFlag, PowerString_KE67XG(PrevHarfData(OFFSET_CU_HISTORY_POWERVOLT1AD_6XG + 1), PrevHarfData(OFFSET_CU_HISTORY_POWERVOLT1AD_6XG)) & "V", "-")
        dr("one") = If(PreOneFlag, PowerString_KE67XG(PrevOneData(OFFSET_CU_HISTORY_POWERVOLT1AD_6XG + 1), PrevOneData(OFFSET_CU_HISTORY_POWERVOLT1AD_6XG)) & "V", "-")
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_UnitVol2
        dr("current") = If(CurrentFlag, PowerString_KE67XG(CurrentData(OFFSET_CU_HISTORY_POWERVOLT2AD_6XG + 1), CurrentData(OFFSET_CU_HISTORY_POWERVOLT2AD_6XG)) & "V", "-")
        dr("harf") = If(PreHarfFlag, PowerString_KE67XG(PrevHarfData(OFFSET_CU_HISTORY_POWERVOLT2AD_6XG + 1), PrevHarfData(OFFSET_CU_HISTORY_POWERVOLT2AD_6XG)) & "V", "-")
        dr("one") = If(PreOneFlag, PowerString_KE67XG(PrevOneData(OFFSET_CU_HISTORY_POWERVOLT2AD_6XG + 1), PrevOneData(OFFSET_CU_HISTORY_POWERVOLT2AD_6XG)) & "V", "-")
        dt.Rows.Add(dr)

        'スロットルモータ出力
        dr = dt.NewRow
        ' Throttle voltage comes from bytes 24-25 through ThrottleVoltageString_KE67XG. All
        ' throttle rows here are unconditional, unlike the SysCode-gated rows of the SysCode 5/6
        ' table.
        dr("header") = My.Resources.LogMessages.T_CU_ThrottleOutVoltage
        dr("current") = If(CurrentFlag, ThrottleVoltageString_KE67XG(CurrentData(OFFSET_CU_HISTORY_THROTTLEVOLTAGE_6XG + 1), CurrentData(OFFSET_CU_HISTORY_THROTTLEVOLTAGE_6XG)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ThrottleVoltageString_KE67XG(PrevHarfData(OFFSET_CU_HISTORY_THROTTLEVOLTAGE_6XG + 1), PrevHarfData(OFFSET_CU_HISTORY_THROTTLEVOLTAGE_6XG)) & "V", "-")
        dr("one") = If(PreOneFlag, ThrottleVoltageString_KE67XG(PrevOneData(OFFSET_CU_HISTORY_THROTTLEVOLTAGE_6XG + 1), PrevOneData(OFFSET_CU_HISTORY_THROTTLEVOLTAGE_6XG)) & "V", "-")
        dt.Rows.Add(dr)

        'スロットルモータ電流
        dr = dt.NewRow
        ' Throttle current comes from bytes 26-27, shown in mA.
        dr("header") = My.Resources.LogMessages.T_CU_ThrottleOutCurrent
        dr("current") = If(CurrentFlag, ThrottleCurrentString_KE67XG(CurrentData(OFFSET_CU_HISTORY_THROTTLECURRENT_6XG + 1), CurrentData(OFFSET_CU_HISTORY_THROTTLECURRENT_6XG)) & "mA", "-")
        dr("harf") = If(PreHarfFlag, ThrottleCurrentString_KE67XG(PrevHarfData(OFFSET_CU_HISTORY_THROTTLECURRENT_6XG + 1), PrevHarfData(OFFSET_CU_HISTORY_THROTTLECURRENT_6XG)) & "mA", "-")
        dr("one") = If(PreOneFlag, ThrottleCurrentString_KE67XG(PrevOneData(OFFSET_CU_HISTORY_THROTTLECURRENT_6XG + 1), PrevOneData(OFFSET_CU_HISTORY_THROTTLECURRENT_6XG)) & "mA", "-")
        dt.Rows.Add(dr)

        'スロットルモータPWM
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_ThrottleOutPwm
        ' Same PWM scaling from bytes 28 and 29. Example: &HE8, &H03 is 1000, which shows as
        ' "100%".
        Dim Throttle_PWM As Short
        Throttle_PWM = CurrentData(OFFSET_CU_HISTORY_THROTTLEPWM_6XG + 1)
        Throttle_PWM = CType(((Throttle_PWM << 8) + CurrentData(OFFSET_CU_HISTORY_THROTTLEPWM_6XG)) / 10, Short)
        dr("current") = If(CurrentFlag, Throttle_PWM.ToString & "%", "-")
        Throttle_PWM = PrevHarfData(OFFSET_CU_HISTORY_THROTTLEPWM_6XG + 1)
        Throttle_PWM = CType(((Throttle_PWM << 8) + PrevHarfData(OFFSET_CU_HISTORY_THROTTLEPWM_6XG)) / 10, Short)
        dr("harf") = If(PreHarfFlag, Throttle_PWM.ToString & "%", "-")
        Throttle_PWM = PrevOneData(OFFSET_CU_HISTORY_THROTTLEPWM_6XG + 1)
        Throttle_PWM = CType(((Throttle_PWM << 8) + PrevOneData(OFFSET_CU_HISTORY_THROTTLEPWM_6XG)) / 10, Short)
        dr("one") = If(PreOneFlag, Throttle_PWM.ToString & "%", "-")
        dt.Rows.Add(dr)

        ' Throttle CAN output comes from the single byte 32, scaled as in the SysCode 6 row.
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_ThrottleOutCan
        ' Byte 32 is scaled by 0.4, so 250 shows as "100%".
        dr("current") = If(CurrentFlag, (CurrentData(OFFSET_CU_HISTORY_THROTTLECAN_6XG) * 0.4).ToString & "%", "-")
        dr("harf") = If(PreHarfFlag, (PrevHarfData(OFFSET_CU_HISTORY_THROTTLECAN_6XG) * 0.4).ToString & "%", "-")
        dr("one") = If(PreOneFlag, (PrevOneData(OFFSET_CU_HISTORY_THROTTLECAN_6XG) * 0.4).ToString & "%", "-")
        dt.Rows.Add(dr)

        ' Left lever from bytes 16-17 and right lever from bytes 18-19, the same positions as in
        ' the SysCode 5/6 layout.
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_RcLeftLever
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_LEFTLEVERAD_6XG + 1), CurrentData(OFFSET_CU_HISTORY_LEFTLEVERAD_6XG)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_LEFTLEVERAD_6XG + 1), PrevHarfData(OFFSET_CU_HISTORY_LEFTLEVERAD_6XG)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_LEFTLEVERAD_6XG + 1), PrevOneData(OFFSET_CU_HISTORY_LEFTLEVERAD_6XG)) & "V", "-")
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_RcRightLever
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_RIGHTLEVERAD_6XG + 1), CurrentData(OFFSET_CU_HISTORY_RIGHTLEVERAD_6XG)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_RIGHTLEVERAD_6XG + 1), PrevHarfData(OFFSET_CU_HISTORY_RIGHTLEVERAD_6XG)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_RIGHTLEVERAD_6XG + 1), PrevOneData(OFFSET_CU_HISTORY_RIGHTLEVERAD_6XG)) & "V", "-")
        dt.Rows.Add(dr)

        ' The HDY voltage at bytes 4-5 fills the LeftOpen row.
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_LeftOpen
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_HDYAD_6XG + 1), CurrentData(OFFSET_CU_HISTORY_HDYAD_6XG)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_HDYAD_6XG + 1), PrevHarfData(OFFSET_CU_HISTORY_HDYAD_6XG)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_HDYAD_6XG + 1), PrevOneData(OFFSET_CU_HISTORY_HDYAD_6XG)) & "V", "-")
        dt.Rows.Add(dr)

        Return dt
    End Function

    ''' <summary>
    ''' Rows for the 6-7xG layout. They match 6-6xG, except that the throttle rows are replaced by
    ''' the shift output at byte 32.
    ''' </summary>
    Private Function ContentsTable_7XG(ByVal scode As Integer) As DataTable
        Dim dt As DataTable
        Dim dr As DataRow

        ' The rows match ContentsTable_6XG until the supply voltages. After that, one shift output
        ' row replaces the five throttle rows.
        dt = MyBase.ContentsTable(scode)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_Operation
        dr("current") = If(CurrentFlag, ModuleCommon.AppInfo.SAName(CurrentData(OFFSET_CU_HISTORY_CONTROLNODESA_7XG)), "-")
        dr("harf") = If(PreHarfFlag, ModuleCommon.AppInfo.SAName(PrevHarfData(OFFSET_CU_HISTORY_CONTROLNODESA_7XG)), "-")
        dr("one") = If(PreOneFlag, ModuleCommon.AppInfo.SAName(PrevOneData(OFFSET_CU_HISTORY_CONTROLNODESA_7XG)), "-")
        dt.Rows.Add(dr)

        For i As Integer = 1 To 4
            dr = dt.NewRow
            dr("header") = If(i = 1, My.Resources.LogMessages.T_CU_Status, "")
            dr("current") = If(CurrentFlag, STStatus(i, CurrentData(0)), "-")
            dr("harf") = If(PreHarfFlag, STStatus(i, PrevHarfData(0)), "-")
            dr("one") = If(PreOneFlag, STStatus(i, PrevOneData(0)), "-")
            dt.Rows.Add(dr)
        Next

        For i As Integer = 1 To 4
            dr = dt.NewRow
            dr("header") = If(i = 1, My.Resources.LogMessages.T_CU_StatusCU, "")
            dr("current") = If(CurrentFlag, CUStatus(i, CurrentData(1)), "-")
            dr("harf") = If(PreHarfFlag, CUStatus(i, PrevHarfData(1)), "-")
            dr("one") = If(PreOneFlag, CUStatus(i, PrevOneData(1)), "-")
            dt.Rows.Add(dr)
        Next

        ' Motor current from bytes 6-7, formatted the same way as for 6-6xG.
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_MotorAmp
        dr("current") = If(CurrentFlag, MoterAmpereString_KE67XG(CurrentData(OFFSET_CU_HISTORY_MOTERCURRENTAD_7XG + 1), CurrentData(OFFSET_CU_HISTORY_MOTERCURRENTAD_7XG)) & "A", "-")
        dr("harf") = If(PreHarfFlag, MoterAmpereString_KE67XG(PrevHarfData(OFFSET_CU_HISTORY_MOTERCURRENTAD_7XG + 1), PrevHarfData(OFFSET_CU_HISTORY_MOTERCURRENTAD_7XG)) & "A", "-")
        dr("one") = If(PreOneFlag, MoterAmpereString_KE67XG(PrevOneData(OFFSET_CU_HISTORY_MOTERCURRENTAD_7XG + 1), PrevOneData(OFFSET_CU_HISTORY_MOTERCURRENTAD_7XG)) & "A", "-")
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_ActSensor1
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_ACTSENSOR1AD_7XG + 1), CurrentData(OFFSET_CU_HISTORY_ACTSENSOR1AD_7XG)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_ACTSENSOR1AD_7XG + 1), PrevHarfData(OFFSET_CU_HISTORY_ACTSENSOR1AD_7XG)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_ACTSENSOR1AD_7XG + 1), PrevOneData(OFFSET_CU_HISTORY_ACTSENSOR1AD_7XG)) & "V", "-")
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_ActSensor2
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_ACTSENSOR2AD_7XG + 1), CurrentData(OFFSET_CU_HISTORY_ACTSENSOR2AD_7XG)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_ACTSENSOR2AD_7XG + 1), PrevHarfData(OFFSET_CU_HISTORY_ACTSENSOR2AD_7XG)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_ACTSENSOR2AD_7XG + 1), PrevOneData(OFFSET_CU_HISTORY_ACTSENSOR2AD_7XG)) & "V", "-")
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_UnitVol1
        dr("current") = If(CurrentFlag, PowerString_KE67XG(CurrentData(OFFSET_CU_HISTORY_POWERVOLT1AD_7XG + 1), CurrentData(OFFSET_CU_HISTORY_POWERVOLT1AD_7XG)) & "V", "-")
        dr("harf") = If(PreHarfFlag, PowerString_KE67XG(PrevHarfData(OFFSET_CU_HISTORY_POWERVOLT1AD_7XG + 1), PrevHarfData(OFFSET_CU_HISTORY_POWERVOLT1AD_7XG)) & "V", "-")
        dr("one") = If(PreOneFlag, PowerString_KE67XG(PrevOneData(OFFSET_CU_HISTORY_POWERVOLT1AD_7XG + 1), PrevOneData(OFFSET_CU_HISTORY_POWERVOLT1AD_7XG)) & "V", "-")
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_UnitVol2
        dr("current") = If(CurrentFlag, PowerString_KE67XG(CurrentData(OFFSET_CU_HISTORY_POWERVOLT2AD_7XG + 1), CurrentData(OFFSET_CU_HISTORY_POWERVOLT2AD_7XG)) & "V", "-")
        dr("harf") = If(PreHarfFlag, PowerString_KE67XG(PrevHarfData(OFFSET_CU_HISTORY_POWERVOLT2AD_7XG + 1), PrevHarfData(OFFSET_CU_HISTORY_POWERVOLT2AD_7XG)) & "V", "-")
        dr("one") = If(PreOneFlag, PowerString_KE67XG(PrevOneData(OFFSET_CU_HISTORY_POWERVOLT2AD_7XG + 1), PrevOneData(OFFSET_CU_HISTORY_POWERVOLT2AD_7XG)) & "V", "-")
        dt.Rows.Add(dr)

        'シフトモータ出力
        dr = dt.NewRow
        ' The shift output is read from byte 32 here, whereas the SysCode 5/6 table reads byte 27.
        dr("header") = My.Resources.LogMessages.T_CU_ShiftOutCan
        Dim ShiftType As String = "-"
        ' Only 0, 100 and 156 are named, and any other value shows "-".
        Select Case CurrentData(OFFSET_CU_HISTORY_SHIFTCAN_7XG)
            Case 0
                ShiftType = "N"
            Case 100
                ShiftType = "F"
            Case 156
                ShiftType = "R"
        End Select
        dr("current") = If(CurrentFlag, ShiftType, "-")
        ' The same reset keeps an unmatched byte in the half block from inheriting the current
        ' block's text.
        ShiftType = "-"
        Select Case PrevHarfData(OFFSET_CU_HISTORY_SHIFTCAN_7XG)
            Case 0
                ShiftType = "N"
            Case 100
                ShiftType = "F"
            Case 156
                ShiftType = "R"
        End Select
        dr("harf") = If(PreHarfFlag, ShiftType, "-")
        ShiftType = "-"
        Select Case PrevOneData(OFFSET_CU_HISTORY_SHIFTCAN_7XG)
            Case 0
                ShiftType = "N"
            Case 100
                ShiftType = "F"
            Case 156
                ShiftType = "R"
        End Select
        dr("one") = If(PreOneFlag, ShiftType, "-")
        dt.Rows.Add(dr)

        ' Lever rows at bytes 16-19, identical to the other layouts.
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_RcLeftLever
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_LEFTLEVERAD_7XG + 1), CurrentData(OFFSET_CU_HISTORY_LEFTLEVERAD_7XG)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_LEFTLEVERAD_7XG + 1), PrevHarfData(OFFSET_CU_HISTORY_LEFTLEVERAD_7XG)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_LEFTLEVERAD_7XG + 1), PrevOneData(OFFSET_CU_HISTORY_LEFTLEVERAD_7XG)) & "V", "-")
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_RcRightLever
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_RIGHTLEVERAD_7XG + 1), CurrentData(OFFSET_CU_HISTORY_RIGHTLEVERAD_7XG)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_RIGHTLEVERAD_7XG + 1), PrevHarfData(OFFSET_CU_HISTORY_RIGHTLEVERAD_7XG)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_RIGHTLEVERAD_7XG + 1), PrevOneData(OFFSET_CU_HISTORY_RIGHTLEVERAD_7XG)) & "V", "-")
        dt.Rows.Add(dr)

        ' The HDY voltage at bytes 4-5 fills the LeftOpen row without an FSR test.
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_LeftOpen
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_HDYAD_7XG + 1), CurrentData(OFFSET_CU_HISTORY_HDYAD_7XG)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_HDYAD_7XG + 1), PrevHarfData(OFFSET_CU_HISTORY_HDYAD_7XG)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_HDYAD_7XG + 1), PrevOneData(OFFSET_CU_HISTORY_HDYAD_7XG)) & "V", "-")
        dt.Rows.Add(dr)

        Return dt
    End Function

    ''' <summary>
    ''' Used for any scode other than 5 to 8. It shows only the fields common to the 6-6xG and 6-7xG
    ''' layouts.
    ''' </summary>
    Private Function ContentsTable_NoModel(ByVal scode As Integer) As DataTable
        Dim dt As DataTable
        Dim dr As DataRow

        ' This table leaves out every row whose bytes hold throttle values for 6-6xG and shift
        ' values for 6-7xG.
        dt = MyBase.ContentsTable(scode)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_Operation
        dr("current") = If(CurrentFlag, ModuleCommon.AppInfo.SAName(CurrentData(OFFSET_CU_HISTORY_CONTROLNODESA_NONE)), "-")
        dr("harf") = If(PreHarfFlag, ModuleCommon.AppInfo.SAName(PrevHarfData(OFFSET_CU_HISTORY_CONTROLNODESA_NONE)), "-")
        dr("one") = If(PreOneFlag, ModuleCommon.AppInfo.SAName(PrevOneData(OFFSET_CU_HISTORY_CONTROLNODESA_NONE)), "-")
        dt.Rows.Add(dr)

        For i As Integer = 1 To 4
            dr = dt.NewRow
            dr("header") = If(i = 1, My.Resources.LogMessages.T_CU_Status, "")
            dr("current") = If(CurrentFlag, STStatus(i, CurrentData(0)), "-")
            dr("harf") = If(PreHarfFlag, STStatus(i, PrevHarfData(0)), "-")
            dr("one") = If(PreOneFlag, STStatus(i, PrevOneData(0)), "-")
            dt.Rows.Add(dr)
        Next

        For i As Integer = 1 To 4
            dr = dt.NewRow
            dr("header") = If(i = 1, My.Resources.LogMessages.T_CU_StatusCU, "")
            dr("current") = If(CurrentFlag, CUStatus(i, CurrentData(1)), "-")
            dr("harf") = If(PreHarfFlag, CUStatus(i, PrevHarfData(1)), "-")
            dr("one") = If(PreOneFlag, CUStatus(i, PrevOneData(1)), "-")
            dt.Rows.Add(dr)
        Next

        ' Bytes 6-7 use the same KE67XG helper as the model tables, so the same bytes give the
        ' same text as a 6-6xG record would.
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_MotorAmp
        dr("current") = If(CurrentFlag, MoterAmpereString_KE67XG(CurrentData(OFFSET_CU_HISTORY_MOTERCURRENTAD_NONE + 1), CurrentData(OFFSET_CU_HISTORY_MOTERCURRENTAD_NONE)) & "A", "-")
        dr("harf") = If(PreHarfFlag, MoterAmpereString_KE67XG(PrevHarfData(OFFSET_CU_HISTORY_MOTERCURRENTAD_NONE + 1), PrevHarfData(OFFSET_CU_HISTORY_MOTERCURRENTAD_NONE)) & "A", "-")
        dr("one") = If(PreOneFlag, MoterAmpereString_KE67XG(PrevOneData(OFFSET_CU_HISTORY_MOTERCURRENTAD_NONE + 1), PrevOneData(OFFSET_CU_HISTORY_MOTERCURRENTAD_NONE)) & "A", "-")
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_ActSensor1
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_ACTSENSOR1AD_NONE + 1), CurrentData(OFFSET_CU_HISTORY_ACTSENSOR1AD_NONE)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_ACTSENSOR1AD_NONE + 1), PrevHarfData(OFFSET_CU_HISTORY_ACTSENSOR1AD_NONE)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_ACTSENSOR1AD_NONE + 1), PrevOneData(OFFSET_CU_HISTORY_ACTSENSOR1AD_NONE)) & "V", "-")
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_ActSensor2
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_ACTSENSOR2AD_NONE + 1), CurrentData(OFFSET_CU_HISTORY_ACTSENSOR2AD_NONE)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_ACTSENSOR2AD_NONE + 1), PrevHarfData(OFFSET_CU_HISTORY_ACTSENSOR2AD_NONE)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_ACTSENSOR2AD_NONE + 1), PrevOneData(OFFSET_CU_HISTORY_ACTSENSOR2AD_NONE)) & "V", "-")
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_UnitVol1
        dr("current") = If(CurrentFlag, PowerString_KE67XG(CurrentData(OFFSET_CU_HISTORY_POWERVOLT1AD_NONE + 1), CurrentData(OFFSET_CU_HISTORY_POWERVOLT1AD_NONE)) & "V", "-")
        dr("harf") = If(PreHarfFlag, PowerString_KE67XG(PrevHarfData(OFFSET_CU_HISTORY_POWERVOLT1AD_NONE + 1), PrevHarfData(OFFSET_CU_HISTORY_POWERVOLT1AD_NONE)) & "V", "-")
        dr("one") = If(PreOneFlag, PowerString_KE67XG(PrevOneData(OFFSET_CU_HISTORY_POWERVOLT1AD_NONE + 1), PrevOneData(OFFSET_CU_HISTORY_POWERVOLT1AD_NONE)) & "V", "-")
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_UnitVol2
        dr("current") = If(CurrentFlag, PowerString_KE67XG(CurrentData(OFFSET_CU_HISTORY_POWERVOLT2AD_NONE + 1), CurrentData(OFFSET_CU_HISTORY_POWERVOLT2AD_NONE)) & "V", "-")
        dr("harf") = If(PreHarfFlag, PowerString_KE67XG(PrevHarfData(OFFSET_CU_HISTORY_POWERVOLT2AD_NONE + 1), PrevHarfData(OFFSET_CU_HISTORY_POWERVOLT2AD_NONE)) & "V", "-")
        dr("one") = If(PreOneFlag, PowerString_KE67XG(PrevOneData(OFFSET_CU_HISTORY_POWERVOLT2AD_NONE + 1), PrevOneData(OFFSET_CU_HISTORY_POWERVOLT2AD_NONE)) & "V", "-")
        dt.Rows.Add(dr)

        ' The lever rows keep the offsets shared by all layouts.
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_RcLeftLever
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_LEFTLEVERAD_NONE + 1), CurrentData(OFFSET_CU_HISTORY_LEFTLEVERAD_NONE)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_LEFTLEVERAD_NONE + 1), PrevHarfData(OFFSET_CU_HISTORY_LEFTLEVERAD_NONE)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_LEFTLEVERAD_NONE + 1), PrevOneData(OFFSET_CU_HISTORY_LEFTLEVERAD_NONE)) & "V", "-")
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_RcRightLever
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_RIGHTLEVERAD_NONE + 1), CurrentData(OFFSET_CU_HISTORY_RIGHTLEVERAD_NONE)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_RIGHTLEVERAD_NONE + 1), PrevHarfData(OFFSET_CU_HISTORY_RIGHTLEVERAD_NONE)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_RIGHTLEVERAD_NONE + 1), PrevOneData(OFFSET_CU_HISTORY_RIGHTLEVERAD_NONE)) & "V", "-")
        dt.Rows.Add(dr)

        ' The HDY voltage at bytes 4-5 closes the table, as in the model tables.
        dr = dt.NewRow
        dr("header") = My.Resources.LogMessages.T_CU_LeftOpen
        dr("current") = If(CurrentFlag, ValueString(CurrentData(OFFSET_CU_HISTORY_HDYAD_NONE + 1), CurrentData(OFFSET_CU_HISTORY_HDYAD_NONE)) & "V", "-")
        dr("harf") = If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CU_HISTORY_HDYAD_NONE + 1), PrevHarfData(OFFSET_CU_HISTORY_HDYAD_NONE)) & "V", "-")
        dr("one") = If(PreOneFlag, ValueString(PrevOneData(OFFSET_CU_HISTORY_HDYAD_NONE + 1), PrevOneData(OFFSET_CU_HISTORY_HDYAD_NONE)) & "V", "-")
        dt.Rows.Add(dr)

        Return dt
    End Function

    ''' <summary>
    ''' The base parse runs first, and the decoders below read RecData, CurrentData and the block
    ''' flags. The function returns True whatever the base returned.
    ''' </summary>
    Public Overrides Function Analize() As Boolean
        ' Its Boolean result is discarded. The decoding below goes ahead even if the base parse
        ' reported a problem.
        MyBase.Analize()

        ' This uses the same 5/6 split as the constructor, so the header decoder matches the
        ' REC_OFFSET chosen there as long as SysCode is unchanged.
        Select Case SysCode
            Case 5, 6 '4-5xG, 6-xxG
                Analize_45XG()
            Case Else '6-7xG
                Analize_67XG()
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Header of the SysCode 5/6 record: byte 8 is the node SA, 9-12 the settings, 13-20 the ACT-CU
    ''' versions, 21-28 the RC versions, 29-32 the serial number and 33-37 the serial prefix.
    ''' </summary>
    Private Sub Analize_45XG()
        '点検状態
        NodeSA = RecData(OFFSET_CU_HISTORY_NODESA) '点検状態のSA取得

        '環境設定
        _ConfigSetting = New Dictionary(Of Integer, Byte)
        ' Each run creates a new dictionary, so repeated Analize calls do not hit duplicate-key
        ' errors from Add. Keys 0-3 hold the four setting bytes in order.
        _ConfigSetting.Add(0, RecData(OFFSET_CU_HISTORY_SETTING))
        _ConfigSetting.Add(1, RecData(OFFSET_CU_HISTORY_SETTING + 1))
        _ConfigSetting.Add(2, RecData(OFFSET_CU_HISTORY_SETTING + 2))
        _ConfigSetting.Add(3, RecData(OFFSET_CU_HISTORY_SETTING + 3))

        ' Assigned through the property. A list handed out by an earlier call is left as it was.
        CUVersions = New List(Of Tuple(Of String, String))
        ' Only node types listed in AppInfo.NodeTypes get a version entry, in that collection's
        ' order. An ACT key other than 0, 5, 6 or 7 is skipped.
        For Each val As KeyValuePair(Of Integer, Tuple(Of String, String, Integer)) In ModuleCommon.AppInfo.NodeTypes
            ' Entries of other types, such as "RC", are ignored here and picked up by the second
            ' loop.
            If val.Value.Item1 = "ACT" Then
                ' The Select maps NodeTypes keys to version slots: key 0 reads VERCU1, 5 reads
                ' VERCU2, 6 reads VERCU3 and 7 reads VERCU4.
                Select Case val.Key
                    Case 0 'ACT-CU1
                        ' Both bytes &HFF or both &H00 means no version and shows "----".
                        ' Otherwise the two bytes print as hex, e.g. &H01, &H2A gives "012A".
                        If ((RecData(OFFSET_CU_HISTORY_VERCU1) = 255) And (RecData(OFFSET_CU_HISTORY_VERCU1 + 1) = 255)) Or ((RecData(OFFSET_CU_HISTORY_VERCU1) = 0) And (RecData(OFFSET_CU_HISTORY_VERCU1 + 1) = 0)) Then
                            CUVersions.Add(Tuple.Create(val.Value.Item2, "----"))
                        Else
                            CUVersions.Add(Tuple.Create(val.Value.Item2, RecData(OFFSET_CU_HISTORY_VERCU1).ToString("X2") & RecData(OFFSET_CU_HISTORY_VERCU1 + 1).ToString("X2")))
                        End If
                    Case 5 'ACT-CU6
                        ' Same blank-or-hex rule for the second ACT version slot.
                        If ((RecData(OFFSET_CU_HISTORY_VERCU2) = 255) And (RecData(OFFSET_CU_HISTORY_VERCU2 + 1) = 255)) Or ((RecData(OFFSET_CU_HISTORY_VERCU2) = 0) And (RecData(OFFSET_CU_HISTORY_VERCU2 + 1) = 0)) Then
                            CUVersions.Add(Tuple.Create(val.Value.Item2, "----"))
                        Else
                            CUVersions.Add(Tuple.Create(val.Value.Item2, RecData(OFFSET_CU_HISTORY_VERCU2).ToString("X2") & RecData(OFFSET_CU_HISTORY_VERCU2 + 1).ToString("X2")))
                        End If
                    Case 6 'ACT-CU7
                        If ((RecData(OFFSET_CU_HISTORY_VERCU3) = 255) And (RecData(OFFSET_CU_HISTORY_VERCU3 + 1) = 255)) Or ((RecData(OFFSET_CU_HISTORY_VERCU3) = 0) And (RecData(OFFSET_CU_HISTORY_VERCU3 + 1) = 0)) Then
                            CUVersions.Add(Tuple.Create(val.Value.Item2, "----"))
                        Else
                            CUVersions.Add(Tuple.Create(val.Value.Item2, RecData(OFFSET_CU_HISTORY_VERCU3).ToString("X2") & RecData(OFFSET_CU_HISTORY_VERCU3 + 1).ToString("X2")))
                        End If
                    Case 7 'ACT-CU8
                        If ((RecData(OFFSET_CU_HISTORY_VERCU4) = 255) And (RecData(OFFSET_CU_HISTORY_VERCU4 + 1) = 255)) Or ((RecData(OFFSET_CU_HISTORY_VERCU4) = 0) And (RecData(OFFSET_CU_HISTORY_VERCU4 + 1) = 0)) Then
                            CUVersions.Add(Tuple.Create(val.Value.Item2, "----"))
                        Else
                            CUVersions.Add(Tuple.Create(val.Value.Item2, RecData(OFFSET_CU_HISTORY_VERCU4).ToString("X2") & RecData(OFFSET_CU_HISTORY_VERCU4 + 1).ToString("X2")))
                        End If
                End Select
            End If
        Next

        ' Rebuilt from scratch in the same way as CUVersions.
        Versions = New List(Of Tuple(Of String, String))
        ' Only RC keys 1-4 get an entry. Any other RC key is skipped.
        For Each val As KeyValuePair(Of Integer, Tuple(Of String, String, Integer)) In ModuleCommon.AppInfo.NodeTypes
            If val.Value.Item1 = "RC" Then
                ' RC key n reads version slot VERRCn, for n from 1 to 4.
                Select Case val.Key
                    Case 1 'NODE-U1
                        ' The blank test needs both bytes equal to 255 or both equal to 0. So
                        ' &HFF, &H00 is not blank and shows "FF00".
                        If ((RecData(OFFSET_CU_HISTORY_VERRC1) = 255) And (RecData(OFFSET_CU_HISTORY_VERRC1 + 1) = 255)) Or ((RecData(OFFSET_CU_HISTORY_VERRC1) = 0) And (RecData(OFFSET_CU_HISTORY_VERRC1 + 1) = 0)) Then
                            Versions.Add(Tuple.Create(val.Value.Item2, "----"))
                        Else
                            Versions.Add(Tuple.Create(val.Value.Item2, RecData(OFFSET_CU_HISTORY_VERRC1).ToString("X2") & RecData(OFFSET_CU_HISTORY_VERRC1 + 1).ToString("X2")))
                        End If
                    Case 2 'NODE-U2
                        If ((RecData(OFFSET_CU_HISTORY_VERRC2) = 255) And (RecData(OFFSET_CU_HISTORY_VERRC2 + 1) = 255)) Or ((RecData(OFFSET_CU_HISTORY_VERRC2) = 0) And (RecData(OFFSET_CU_HISTORY_VERRC2 + 1) = 0)) Then
                            Versions.Add(Tuple.Create(val.Value.Item2, "----"))
                        Else
                            Versions.Add(Tuple.Create(val.Value.Item2, RecData(OFFSET_CU_HISTORY_VERRC2).ToString("X2") & RecData(OFFSET_CU_HISTORY_VERRC2 + 1).ToString("X2")))
                        End If
                    Case 3 'NODE-U3
                        If ((RecData(OFFSET_CU_HISTORY_VERRC3) = 255) And (RecData(OFFSET_CU_HISTORY_VERRC3 + 1) = 255)) Or ((RecData(OFFSET_CU_HISTORY_VERRC3) = 0) And (RecData(OFFSET_CU_HISTORY_VERRC3 + 1) = 0)) Then
                            Versions.Add(Tuple.Create(val.Value.Item2, "----"))
                        Else
                            Versions.Add(Tuple.Create(val.Value.Item2, RecData(OFFSET_CU_HISTORY_VERRC3).ToString("X2") & RecData(OFFSET_CU_HISTORY_VERRC3 + 1).ToString("X2")))
                        End If
                    Case 4 'NODE-U4
                        If ((RecData(OFFSET_CU_HISTORY_VERRC4) = 255) And (RecData(OFFSET_CU_HISTORY_VERRC4 + 1) = 255)) Or ((RecData(OFFSET_CU_HISTORY_VERRC4) = 0) And (RecData(OFFSET_CU_HISTORY_VERRC4 + 1) = 0)) Then
                            Versions.Add(Tuple.Create(val.Value.Item2, "----"))
                        Else
                            Versions.Add(Tuple.Create(val.Value.Item2, RecData(OFFSET_CU_HISTORY_VERRC4).ToString("X2") & RecData(OFFSET_CU_HISTORY_VERRC4 + 1).ToString("X2")))
                        End If
                End Select
            End If
        Next

        ' The five prefix bytes are decoded only if every one is printable ASCII (&H20 to &H7E). A
        ' single bad byte replaces the whole prefix with "XXXXX".
        Dim bASCII As Boolean = True
        ' Checks the five prefix bytes in order and stops at the first one out of range.
        For idx As Integer = OFFSET_CU_HISTORY_SERIALUPPER To OFFSET_CU_HISTORY_SERIALUPPER + 4
            ' Or evaluates both comparisons. The bounds are inclusive, so a space (&H20) and &H7E
            ' both pass.
            If RecData(idx) < &H20 Or RecData(idx) > &H7E Then
                bASCII = False
                Exit For
            End If
        Next
        If bASCII Then
            ' Every byte here already lies between &H20 and &H7E, so each decodes to one character
            ' and the prefix is five characters long.
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
            Dim strArr(4) As Byte
            strArr(0) = RecData(OFFSET_CU_HISTORY_SERIALUPPER)
            strArr(1) = RecData(OFFSET_CU_HISTORY_SERIALUPPER + 1)
            strArr(2) = RecData(OFFSET_CU_HISTORY_SERIALUPPER + 2)
            strArr(3) = RecData(OFFSET_CU_HISTORY_SERIALUPPER + 3)
            strArr(4) = RecData(OFFSET_CU_HISTORY_SERIALUPPER + 4)
            ' The prefix must be written first, because the lines below append "-" and the number
            ' to Serial.
            Me.Serial = enc.GetString(strArr)
        Else
            Me.Serial = "XXXXX"
        End If
        ' The serial number is four bytes, least significant first (29 low, 32 high). All &HFF
        ' means unset and gives "-XXX". Example: 29-32 = &H39, &H30, 0, 0 gives 12345. "000" pads
        ' short numbers, so 7 prints "007".
        If (RecData(OFFSET_CU_HISTORY_SERIALLOWER) = 255) And (RecData(OFFSET_CU_HISTORY_SERIALLOWER + 1) = 255) And (RecData(OFFSET_CU_HISTORY_SERIALLOWER + 2) = 255) And (RecData(OFFSET_CU_HISTORY_SERIALLOWER + 3) = 255) Then
            ' When both parts are unreadable, Serial ends up as "XXXXX-XXX".
            Me.Serial = Me.Serial & "-" & "XXX"
        Else
            ' A Long holds any 4-byte value, up to 4294967295, without overflow. The shifts build
            ' it from the most significant byte down.
            Dim iSerialNumber As Long = RecData(OFFSET_CU_HISTORY_SERIALLOWER + 3)
            iSerialNumber = (iSerialNumber << 8) + RecData(OFFSET_CU_HISTORY_SERIALLOWER + 2)
            iSerialNumber = (iSerialNumber << 8) + RecData(OFFSET_CU_HISTORY_SERIALLOWER + 1)
            iSerialNumber = (iSerialNumber << 8) + RecData(OFFSET_CU_HISTORY_SERIALLOWER)
            ' "000" sets a minimum of three digits and does not cut longer numbers. Example: 12345
            ' stays "12345".
            Me.Serial = Me.Serial & "-" & iSerialNumber.ToString("000")
        End If

        ' Block k (0 current, 1 half, 2 one) starts at REC_OFFSET + DataSize * k. Its error detail
        ' starts at block byte 29 and its control node SA is byte 28. ERoffset points at the block
        ' start, so bytes 0 and 1 give the unit status fields.
        If CurrentFlag Then
            ' NodeSA was assigned at the top of this method, and Errors reads it for code 170.
            ' That is why the header is parsed before any block is decoded. A block whose flag is
            ' False gets no list assigned here.
            CurrentErrors = Errors(REC_OFFSET + DataSize * 0 + OFFSET_CU_HISTORY_ACTERRDETAIL, CurrentData(OFFSET_CU_HISTORY_CONTROLNODESA), REC_OFFSET + DataSize * 0)
        End If
        If PreHarfFlag Then
            ' For the half block, Idx is REC_OFFSET + DataSize + 29 and ERoffset is REC_OFFSET +
            ' DataSize.
            PreHarfErrors = Errors(REC_OFFSET + DataSize * 1 + OFFSET_CU_HISTORY_ACTERRDETAIL, PrevHarfData(OFFSET_CU_HISTORY_CONTROLNODESA), REC_OFFSET + DataSize * 1)
        End If
        If PreOneFlag Then
            ' The one block is two DataSize steps past REC_OFFSET, with the same inner offsets.
            PreOneErrors = Errors(REC_OFFSET + DataSize * 2 + OFFSET_CU_HISTORY_ACTERRDETAIL, PrevOneData(OFFSET_CU_HISTORY_CONTROLNODESA), REC_OFFSET + DataSize * 2)
        End If
    End Sub

    ''' <summary>
    ''' Header of the other layout. One more setting byte (13) and a model byte (14) push the
    ''' versions to 15-30, the serial number to 31-34 and the prefix to 35-39.
    ''' </summary>
    Private Sub Analize_67XG()
        '点検状態
        NodeSA = RecData(OFFSET_CU_HISTORY_NODESA_67XG) '点検状態のSA取得

        '環境設定
        _ConfigSetting = New Dictionary(Of Integer, Byte)
        ' Keys 0 to 3 come from four consecutive setting bytes, starting at the layout's setting
        ' offset.
        _ConfigSetting.Add(0, RecData(OFFSET_CU_HISTORY_SETTING_67XG))
        _ConfigSetting.Add(1, RecData(OFFSET_CU_HISTORY_SETTING_67XG + 1))
        _ConfigSetting.Add(2, RecData(OFFSET_CU_HISTORY_SETTING_67XG + 2))
        _ConfigSetting.Add(3, RecData(OFFSET_CU_HISTORY_SETTING_67XG + 3))
        ' This layout keeps five setting bytes, one more than the SysCode 5/6 layout.
        _ConfigSetting.Add(4, RecData(OFFSET_CU_HISTORY_SETTING_67XG + 4))

        CUVersions = New List(Of Tuple(Of String, String))
        ' Same key-to-slot mapping and "----" rule as in Analize_45XG, read at the _67XG offsets.
        For Each val As KeyValuePair(Of Integer, Tuple(Of String, String, Integer)) In ModuleCommon.AppInfo.NodeTypes
            If val.Value.Item1 = "ACT" Then
                Select Case val.Key
                    Case 0 'ACT-CU1
                        If ((RecData(OFFSET_CU_HISTORY_VERCU1_67XG) = 255) And (RecData(OFFSET_CU_HISTORY_VERCU1_67XG + 1) = 255)) Or ((RecData(OFFSET_CU_HISTORY_VERCU1_67XG) = 0) And (RecData(OFFSET_CU_HISTORY_VERCU1_67XG + 1) = 0)) Then
                            CUVersions.Add(Tuple.Create(val.Value.Item2, "----"))
                        Else
                            CUVersions.Add(Tuple.Create(val.Value.Item2, RecData(OFFSET_CU_HISTORY_VERCU1_67XG).ToString("X2") & RecData(OFFSET_CU_HISTORY_VERCU1_67XG + 1).ToString("X2")))
                        End If
                    Case 5 'ACT-CU5
                        If ((RecData(OFFSET_CU_HISTORY_VERCU2_67XG) = 255) And (RecData(OFFSET_CU_HISTORY_VERCU2_67XG + 1) = 255)) Or ((RecData(OFFSET_CU_HISTORY_VERCU2_67XG) = 0) And (RecData(OFFSET_CU_HISTORY_VERCU2_67XG + 1) = 0)) Then
                            CUVersions.Add(Tuple.Create(val.Value.Item2, "----"))
                        Else
                            CUVersions.Add(Tuple.Create(val.Value.Item2, RecData(OFFSET_CU_HISTORY_VERCU2_67XG).ToString("X2") & RecData(OFFSET_CU_HISTORY_VERCU2_67XG + 1).ToString("X2")))
                        End If
                    Case 6 'ACT-CU6
                        If ((RecData(OFFSET_CU_HISTORY_VERCU3_67XG) = 255) And (RecData(OFFSET_CU_HISTORY_VERCU3_67XG + 1) = 255)) Or ((RecData(OFFSET_CU_HISTORY_VERCU3_67XG) = 0) And (RecData(OFFSET_CU_HISTORY_VERCU3_67XG + 1) = 0)) Then
                            CUVersions.Add(Tuple.Create(val.Value.Item2, "----"))
                        Else
                            CUVersions.Add(Tuple.Create(val.Value.Item2, RecData(OFFSET_CU_HISTORY_VERCU3_67XG).ToString("X2") & RecData(OFFSET_CU_HISTORY_VERCU3_67XG + 1).ToString("X2")))
                        End If
                    Case 7 'ACT-CU7
                        If ((RecData(OFFSET_CU_HISTORY_VERCU4_67XG) = 255) And (RecData(OFFSET_CU_HISTORY_VERCU4_67XG + 1) = 255)) Or ((RecData(OFFSET_CU_HISTORY_VERCU4_67XG) = 0) And (RecData(OFFSET_CU_HISTORY_VERCU4_67XG + 1) = 0)) Then
                            CUVersions.Add(Tuple.Create(val.Value.Item2, "----"))
                        Else
                            CUVersions.Add(Tuple.Create(val.Value.Item2, RecData(OFFSET_CU_HISTORY_VERCU4_67XG).ToString("X2") & RecData(OFFSET_CU_HISTORY_VERCU4_67XG + 1).ToString("X2")))
                        End If
                End Select
            End If
        Next

        Versions = New List(Of Tuple(Of String, String))
        ' RC keys 1 to 4 map to their version slots at the _67XG offsets, with the same blank
        ' rule.
        For Each val As KeyValuePair(Of Integer, Tuple(Of String, String, Integer)) In ModuleCommon.AppInfo.NodeTypes
            If val.Value.Item1 = "RC" Then
                Select Case val.Key
                    Case 1 'NODE-U1
                        If ((RecData(OFFSET_CU_HISTORY_VERRC1_67XG) = 255) And (RecData(OFFSET_CU_HISTORY_VERRC1_67XG + 1) = 255)) Or ((RecData(OFFSET_CU_HISTORY_VERRC1_67XG) = 0) And (RecData(OFFSET_CU_HISTORY_VERRC1_67XG + 1) = 0)) Then
                            Versions.Add(Tuple.Create(val.Value.Item2, "----"))
                        Else
                            Versions.Add(Tuple.Create(val.Value.Item2, RecData(OFFSET_CU_HISTORY_VERRC1_67XG).ToString("X2") & RecData(OFFSET_CU_HISTORY_VERRC1_67XG + 1).ToString("X2")))
                        End If
                    Case 2 'NODE-U2
                        If ((RecData(OFFSET_CU_HISTORY_VERRC2_67XG) = 255) And (RecData(OFFSET_CU_HISTORY_VERRC2_67XG + 1) = 255)) Or ((RecData(OFFSET_CU_HISTORY_VERRC2_67XG) = 0) And (RecData(OFFSET_CU_HISTORY_VERRC2_67XG + 1) = 0)) Then
                            Versions.Add(Tuple.Create(val.Value.Item2, "----"))
                        Else
                            Versions.Add(Tuple.Create(val.Value.Item2, RecData(OFFSET_CU_HISTORY_VERRC2_67XG).ToString("X2") & RecData(OFFSET_CU_HISTORY_VERRC2_67XG + 1).ToString("X2")))
                        End If
                    Case 3 'NODE-U3
                        If ((RecData(OFFSET_CU_HISTORY_VERRC3_67XG) = 255) And (RecData(OFFSET_CU_HISTORY_VERRC3_67XG + 1) = 255)) Or ((RecData(OFFSET_CU_HISTORY_VERRC3_67XG) = 0) And (RecData(OFFSET_CU_HISTORY_VERRC3_67XG + 1) = 0)) Then
                            Versions.Add(Tuple.Create(val.Value.Item2, "----"))
                        Else
                            Versions.Add(Tuple.Create(val.Value.Item2, RecData(OFFSET_CU_HISTORY_VERRC3_67XG).ToString("X2") & RecData(OFFSET_CU_HISTORY_VERRC3_67XG + 1).ToString("X2")))
                        End If
                    Case 4 'NODE-U4
                        If ((RecData(OFFSET_CU_HISTORY_VERRC4_67XG) = 255) And (RecData(OFFSET_CU_HISTORY_VERRC4_67XG + 1) = 255)) Or ((RecData(OFFSET_CU_HISTORY_VERRC4_67XG) = 0) And (RecData(OFFSET_CU_HISTORY_VERRC4_67XG + 1) = 0)) Then
                            Versions.Add(Tuple.Create(val.Value.Item2, "----"))
                        Else
                            Versions.Add(Tuple.Create(val.Value.Item2, RecData(OFFSET_CU_HISTORY_VERRC4_67XG).ToString("X2") & RecData(OFFSET_CU_HISTORY_VERRC4_67XG + 1).ToString("X2")))
                        End If
                End Select
            End If
        Next

        ' Same printable check and Shift-JIS decoding, applied to prefix bytes 35-39.
        Dim bASCII As Boolean = True
        For idx As Integer = OFFSET_CU_HISTORY_SERIALUPPER_67XG To OFFSET_CU_HISTORY_SERIALUPPER_67XG + 4
            If RecData(idx) < &H20 Or RecData(idx) > &H7E Then
                bASCII = False
                Exit For
            End If
        Next
        If bASCII Then
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
            Dim strArr(4) As Byte
            strArr(0) = RecData(OFFSET_CU_HISTORY_SERIALUPPER_67XG)
            strArr(1) = RecData(OFFSET_CU_HISTORY_SERIALUPPER_67XG + 1)
            strArr(2) = RecData(OFFSET_CU_HISTORY_SERIALUPPER_67XG + 2)
            strArr(3) = RecData(OFFSET_CU_HISTORY_SERIALUPPER_67XG + 3)
            strArr(4) = RecData(OFFSET_CU_HISTORY_SERIALUPPER_67XG + 4)
            Me.Serial = enc.GetString(strArr)
        Else
            Me.Serial = "XXXXX"
        End If
        ' Same rule with bytes 31-34, where 31 is the low byte.
        If (RecData(OFFSET_CU_HISTORY_SERIALLOWER_67XG) = 255) And (RecData(OFFSET_CU_HISTORY_SERIALLOWER_67XG + 1) = 255) And (RecData(OFFSET_CU_HISTORY_SERIALLOWER_67XG + 2) = 255) And (RecData(OFFSET_CU_HISTORY_SERIALLOWER_67XG + 3) = 255) Then
            Me.Serial = Me.Serial & "-" & "XXX"
        Else
            ' The four serial bytes are assembled high byte first, as in Analize_45XG.
            Dim iSerialNumber As Long = RecData(OFFSET_CU_HISTORY_SERIALLOWER_67XG + 3)
            iSerialNumber = (iSerialNumber << 8) + RecData(OFFSET_CU_HISTORY_SERIALLOWER_67XG + 2)
            iSerialNumber = (iSerialNumber << 8) + RecData(OFFSET_CU_HISTORY_SERIALLOWER_67XG + 1)
            iSerialNumber = (iSerialNumber << 8) + RecData(OFFSET_CU_HISTORY_SERIALLOWER_67XG)
            Me.Serial = Me.Serial & "-" & iSerialNumber.ToString("000")
        End If

        ' The model byte picks the error decoder: 7 for 6-6xG, 8 for 6-7xG, anything else the
        ' reduced no-model decoding. In this layout the error detail is at block byte 34 and the
        ' control node SA at byte 33.
        If RecData(OFFSET_CU_HISTORY_MODEL_67XG) = 7 Then
            If CurrentFlag Then
                ' Block 0 example: REC_OFFSET 40 gives Idx 74 and ERoffset 40, with ST taken from
                ' block byte 33.
                CurrentErrors = Errors_6XG(REC_OFFSET + DataSize * 0 + OFFSET_CU_HISTORY_ACTERRDETAIL_6XG, CurrentData(OFFSET_CU_HISTORY_CONTROLNODESA_6XG), REC_OFFSET + DataSize * 0)
            End If
            If PreHarfFlag Then
                PreHarfErrors = Errors_6XG(REC_OFFSET + DataSize * 1 + OFFSET_CU_HISTORY_ACTERRDETAIL_6XG, PrevHarfData(OFFSET_CU_HISTORY_CONTROLNODESA_6XG), REC_OFFSET + DataSize * 1)
            End If
            If PreOneFlag Then
                PreOneErrors = Errors_6XG(REC_OFFSET + DataSize * 2 + OFFSET_CU_HISTORY_ACTERRDETAIL_6XG, PrevOneData(OFFSET_CU_HISTORY_CONTROLNODESA_6XG), REC_OFFSET + DataSize * 2)
            End If
        ElseIf RecData(OFFSET_CU_HISTORY_MODEL_67XG) = 8 Then
            If CurrentFlag Then
                ' Model byte 8 uses the same Idx, ST and ERoffset arithmetic, but the 6-7xG bit
                ' meanings.
                CurrentErrors = Errors_7XG(REC_OFFSET + DataSize * 0 + OFFSET_CU_HISTORY_ACTERRDETAIL_7XG, CurrentData(OFFSET_CU_HISTORY_CONTROLNODESA_7XG), REC_OFFSET + DataSize * 0)
            End If
            If PreHarfFlag Then
                PreHarfErrors = Errors_7XG(REC_OFFSET + DataSize * 1 + OFFSET_CU_HISTORY_ACTERRDETAIL_7XG, PrevHarfData(OFFSET_CU_HISTORY_CONTROLNODESA_7XG), REC_OFFSET + DataSize * 1)
            End If
            If PreOneFlag Then
                PreOneErrors = Errors_7XG(REC_OFFSET + DataSize * 2 + OFFSET_CU_HISTORY_ACTERRDETAIL_7XG, PrevOneData(OFFSET_CU_HISTORY_CONTROLNODESA_7XG), REC_OFFSET + DataSize * 2)
            End If
        Else
            If CurrentFlag Then
                ' Any other model byte, including 0 or &HFF, is decoded with the subset both
                ' models share.
                CurrentErrors = Errors_NoModel(REC_OFFSET + DataSize * 0 + OFFSET_CU_HISTORY_ACTERRDETAIL_NONE, CurrentData(OFFSET_CU_HISTORY_CONTROLNODESA_NONE), REC_OFFSET + DataSize * 0)
            End If
            If PreHarfFlag Then
                PreHarfErrors = Errors_NoModel(REC_OFFSET + DataSize * 1 + OFFSET_CU_HISTORY_ACTERRDETAIL_NONE, PrevHarfData(OFFSET_CU_HISTORY_CONTROLNODESA_NONE), REC_OFFSET + DataSize * 1)
            End If
            If PreOneFlag Then
                PreOneErrors = Errors_NoModel(REC_OFFSET + DataSize * 2 + OFFSET_CU_HISTORY_ACTERRDETAIL_NONE, PrevOneData(OFFSET_CU_HISTORY_CONTROLNODESA_NONE), REC_OFFSET + DataSize * 2)
            End If
        End If
    End Sub

    ''' <summary>エラーコード取得
    ''' Idx(in): 先頭インデックス
    ''' ST(in): ACTメイン時の状態管理種別データ
    ''' ERoffset(in): ERR_STATの格納場所ーオフセット
    ''' List<String>(Return): エラーコード(ACT)
    ''' </summary>
    Private Function Errors(ByVal Idx As Integer, ByVal ST As Byte, ByVal ERoffset As Integer) As List(Of String)
        ' Codes are built as "NNN-n" strings, where NNN is the code and n is a CU or RC number.
        ' The whole list goes through LogTools.Instance.ConvertErrorCode before it is returned.
        Dim lstErr As New List(Of String)
        ' Maps Node to the number printed after the dash: 0 becomes 5, 5 becomes 8, and 6 and 7
        ' stay the same. Any other Node leaves 0.
        Dim nodeno As Integer = 0
        ' Node, the record's own node, decides the suffix for the main-node codes. ConnectNode
        ' matters only for the sub-unit part further down.
        Select Case Node
            Case 0
                nodeno = 5
            Case 5
                nodeno = 8
            Case 6
                nodeno = 6
            Case 7
                nodeno = 7
        End Select

        ' Byte 0 of the block holds four 2-bit fields. Value 1 in field n (0-3) gives 01n when ST
        ' equals AppInfo.SA(4 + n), and 02n otherwise.
        If (RecData(ERoffset + 0) And &H3) = &H1 Then
            ' Example: byte 0 = &H41 has value 1 in fields 0 and 3. It yields 010 or 020, and 013
            ' or 023, depending on ST.
            If ST = ModuleCommon.AppInfo.SA(4) Then
                lstErr.Add($"010-{nodeno}")
            Else
                lstErr.Add($"020-{nodeno}")
            End If
        End If
        ' &HC isolates bits 2-3, and &H4 is value 1 there. Values 2 (&H8) and 3 (&HC) add no code.
        If (RecData(ERoffset + 0) And &HC) = &H4 Then
            If ST = ModuleCommon.AppInfo.SA(5) Then
                lstErr.Add($"011-{nodeno}")
            Else
                lstErr.Add($"021-{nodeno}")
            End If
        End If
        If (RecData(ERoffset + 0) And &H30) = &H10 Then
            If ST = ModuleCommon.AppInfo.SA(6) Then
                lstErr.Add($"012-{nodeno}")
            Else
                lstErr.Add($"022-{nodeno}")
            End If
        End If
        If (RecData(ERoffset + 0) And &HC0) = &H40 Then
            If ST = ModuleCommon.AppInfo.SA(7) Then
                lstErr.Add($"013-{nodeno}")
            Else
                lstErr.Add($"023-{nodeno}")
            End If
        End If

        ' The byte 1 fields, in bit order, give 030 to 033. Value 3 in these same fields marks a
        ' CU as absent in the sub-unit checks.
        If (RecData(ERoffset + 1) And &H3) = &H1 Then
            ' Byte 1 has no ST comparison, so value 1 in a field gives its 03x code directly.
            lstErr.Add($"030-{nodeno}")
        End If
        If (RecData(ERoffset + 1) And &HC) = &H4 Then
            lstErr.Add($"031-{nodeno}")
        End If
        If (RecData(ERoffset + 1) And &H30) = &H10 Then
            lstErr.Add($"032-{nodeno}")
        End If
        If (RecData(ERoffset + 1) And &HC0) = &H40 Then
            lstErr.Add($"033-{nodeno}")
        End If

        ' Bits 6-7 of Idx + 2 form one value: 1 gives 040, 2 gives 041, and 0 or 3 gives nothing.
        If (RecData(Idx + 2) And &HC0) = &H40 Then
            lstErr.Add($"040-{nodeno}")
        End If
        If (RecData(Idx + 2) And &HC0) = &H80 Then
            lstErr.Add($"041-{nodeno}")
        End If
        ' Bit 0 of Idx + 1 gives 050. Other bits of the same byte carry the 060-100 value (bits
        ' 4-6), 270 (bit 7), 440 (bit 1) and 470 (bit 2).
        If (RecData(Idx + 1) And &H1) = &H1 Then
            lstErr.Add($"050-{nodeno}")
        End If

        ' Bits 4-6 form one 3-bit value, so at most one of 060-100 is added.
        If (RecData(Idx + 1) And &H70) = &H40 Then
            ' Example: Idx + 1 = &H31 gives 050 from bit 0 and 080 from value 3 in bits 4-6.
            lstErr.Add($"060-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H70) = &H20 Then
            lstErr.Add($"070-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H70) = &H30 Then
            lstErr.Add($"080-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H70) = &H60 Then
            lstErr.Add($"090-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H70) = &H50 Then
            lstErr.Add($"100-{nodeno}")
        End If

        ' 170 is reported for this node only while the inspected node SA is 180 or 182.
        If (RecData(Idx + 0) And &H1) = &H1 AndAlso (NodeSA = 180 Or NodeSA = 182) Then
            lstErr.Add($"170-{nodeno}")
        End If


        ' Bit 1 of Idx + 0 gives 200, with no NodeSA or SysCode condition.
        If (RecData(Idx + 0) And &H2) = &H2 Then
            lstErr.Add($"200-{nodeno}")
        End If

        ' SysCode gates: 270 is checked for SysCode 6 and 8, 250/260 and 300-355 for 5 and 7, and
        ' 280/290 and 360-420 for 5 and 8. DebugFlag enables them all.
        If ModuleCommon.SysCode = 6 Or ModuleCommon.SysCode = 8 Or ModuleCommon.AppInfo.DebugFlag Then
            ' Bit 7 of Idx + 1 gives 270.
            If (RecData(Idx + 1) And &H80) = &H80 Then
                lstErr.Add($"270-{nodeno}")
            End If
        End If

        If ModuleCommon.SysCode = 5 Or ModuleCommon.SysCode = 7 Or ModuleCommon.AppInfo.DebugFlag Then
            ' Bits 0-2 are a single value: 1 or 3 gives 250, and 2 or 4 gives 260.
            If (RecData(Idx + 2) And &H7) = &H1 Then
                lstErr.Add($"250-{nodeno}")
            End If

            If (RecData(Idx + 2) And &H7) = &H3 Then
                lstErr.Add($"250-{nodeno}")
            End If

            If (RecData(Idx + 2) And &H7) = &H2 Then
                lstErr.Add($"260-{nodeno}")
            End If

            If (RecData(Idx + 2) And &H7) = &H4 Then
                lstErr.Add($"260-{nodeno}")
            End If
        End If

        If ModuleCommon.SysCode = 5 Or ModuleCommon.SysCode = 8 Or ModuleCommon.AppInfo.DebugFlag Then
            ' Bits 3-5 are a single value: 1 or 3 gives 280, and 2 or 4 gives 290.
            If (RecData(Idx + 2) And &H38) = &H8 Then
                lstErr.Add($"280-{nodeno}")
            End If

            If (RecData(Idx + 2) And &H38) = &H18 Then
                lstErr.Add($"280-{nodeno}")
            End If

            If (RecData(Idx + 2) And &H38) = &H10 Then
                lstErr.Add($"290-{nodeno}")
            End If

            If (RecData(Idx + 2) And &H38) = &H20 Then
                lstErr.Add($"290-{nodeno}")
            End If
        End If

        If ModuleCommon.SysCode = 5 Or ModuleCommon.SysCode = 7 Or ModuleCommon.AppInfo.DebugFlag Then
            ' An empty Then branch with the Add under Else adds the code exactly when the tested
            ' bit is set.
            If (RecData(Idx + 3) And &H1) = &H0 Then
            Else
                lstErr.Add($"300-{nodeno}")
            End If

            If (RecData(Idx + 3) And &H2) = &H0 Then
            Else
                lstErr.Add($"320-{nodeno}")
            End If

            ' The six 35x detail bits in Idx+5 count only when the summary bit &H4 of Idx+3 is
            ' set.
            If (RecData(Idx + 3) And &H4) = &H0 Then
            Else
                If (RecData(Idx + 5) And &H20) = &H0 Then
                Else
                    lstErr.Add($"350-{nodeno}")
                End If

                If (RecData(Idx + 5) And &H10) = &H0 Then
                Else
                    lstErr.Add($"351-{nodeno}")
                End If

                If (RecData(Idx + 5) And &H8) = &H0 Then
                Else
                    lstErr.Add($"352-{nodeno}")
                End If

                If (RecData(Idx + 5) And &H4) = &H0 Then
                Else
                    lstErr.Add($"353-{nodeno}")
                End If

                If (RecData(Idx + 5) And &H2) = &H0 Then
                Else
                    lstErr.Add($"354-{nodeno}")
                End If

                If (RecData(Idx + 5) And &H1) = &H0 Then
                Else
                    lstErr.Add($"355-{nodeno}")
                End If
            End If
        End If

        If ModuleCommon.SysCode = 5 Or ModuleCommon.SysCode = 8 Or ModuleCommon.AppInfo.DebugFlag Then
            ' Bit 4 of Idx + 3 gives 360, bit 5 gives 380, and bit 7 of Idx + 4 gives 420. All
            ' three share the SysCode 5/8 gate with 280 and 290.
            If (RecData(Idx + 3) And &H10) = &H0 Then
            Else
                lstErr.Add($"360-{nodeno}")
            End If

            If (RecData(Idx + 4) And &H80) = &H0 Then
            Else
                lstErr.Add($"420-{nodeno}")
            End If

            If (RecData(Idx + 3) And &H20) = &H0 Then
            Else
                lstErr.Add($"380-{nodeno}")
            End If

            ' The six 40x detail bits in Idx+4 count only when the summary bit &H40 of Idx+3 is
            ' set.
            If (RecData(Idx + 3) And &H40) = &H0 Then
            Else
                If (RecData(Idx + 4) And &H20) = &H0 Then
                Else
                    lstErr.Add($"400-{nodeno}")
                End If

                If (RecData(Idx + 4) And &H10) = &H0 Then
                Else
                    lstErr.Add($"401-{nodeno}")
                End If

                If (RecData(Idx + 4) And &H8) = &H0 Then
                Else
                    lstErr.Add($"402-{nodeno}")
                End If

                If (RecData(Idx + 4) And &H4) = &H0 Then
                Else
                    lstErr.Add($"403-{nodeno}")
                End If

                If (RecData(Idx + 4) And &H2) = &H0 Then
                Else
                    lstErr.Add($"404-{nodeno}")
                End If

                If (RecData(Idx + 4) And &H1) = &H0 Then
                Else
                    lstErr.Add($"405-{nodeno}")
                End If
            End If
        End If

        ' The checks from here to the sub-unit part have no gate: 440 from bit 1 of Idx + 1, 450
        ' and 460 from bits 6 and 7 of Idx + 0, and 470 from bit 2 of Idx + 1.
        If (RecData(Idx + 1) And &H2) = &H2 Then
            lstErr.Add($"440-{nodeno}")
        End If

        If (RecData(Idx + 0) And &H40) = &H40 Then
            lstErr.Add($"450-{nodeno}")
        End If

        If (RecData(Idx + 0) And &H80) = &H80 Then
            lstErr.Add($"460-{nodeno}")
        End If

        If (RecData(Idx + 1) And &H4) = &H0 Then
        Else
            lstErr.Add($"470-{nodeno}")
        End If

        ' The low four bits of Idx + 6 give 480, 490, 500 and 510, one bit each. Example: &H0A
        ' gives 490 and 510.
        If (RecData(Idx + 6) And &H1) <> 0 Then
            lstErr.Add($"480-{nodeno}")
        End If

        If (RecData(Idx + 6) And &H2) <> 0 Then
            lstErr.Add($"490-{nodeno}")
        End If

        If (RecData(Idx + 6) And &H4) <> 0 Then
            lstErr.Add($"500-{nodeno}")
        End If

        If (RecData(Idx + 6) And &H8) <> 0 Then
            lstErr.Add($"510-{nodeno}")
        End If

        ' Only the connected node's record has its sub-unit groups read: three 6-byte ACT-CU
        ' groups from Idx+7, then four 2-byte RC groups.
        If Node = ModuleCommon.ConnectNode Then
            ' Idx is passed ByVal, so this step changes only this call's copy.
            Idx += 7
            ' slot runs from 1 to 3 over the three 6-byte groups, and ChangeCUNo decides which CU
            ' number each slot reports under.
            For slot As Integer = 1 To 3
                ' Turns slot 1-3 into the CU number used in the codes and in the absence check
                ' below.
                Dim ActCUNo As Integer = ChangeCUNo(ModuleCommon.ConnectNode, slot)
                ' A CU counts as present until its byte 1 field reads 3.
                Dim ActCUNoCon As Boolean = True
                ' A CU whose 2-bit field in byte 1 of the block is 3 is skipped. CU5 uses bits
                ' 0-1, CU8 bits 2-3, CU6 bits 4-5 and CU7 bits 6-7.
                Select Case ActCUNo
                    Case 5
                        If (RecData(ERoffset + 1) And &H3) = &H3 Then
                            ActCUNoCon = False
                        End If
                    Case 6
                        If (RecData(ERoffset + 1) And &H30) = &H30 Then
                            ActCUNoCon = False
                        End If
                    Case 7
                        If (RecData(ERoffset + 1) And &HC0) = &HC0 Then
                            ActCUNoCon = False
                        End If
                    Case 8
                        If (RecData(ERoffset + 1) And &HC) = &HC Then
                            ActCUNoCon = False
                        End If
                End Select
                If ActCUNoCon Then
                    ' The group base is Idx + (slot - 1) * 6. In the SysCode 5/6 layout, Idx is
                    ' now block byte 36, so slot 3 reads bytes 48-53, the ACT3STATUS group.
                    If (RecData(Idx + ((slot - 1) * 6) + 4) And &HC0) = &H40 Then
                        lstErr.Add($"040-{ActCUNo}")
                    End If

                    If (RecData(Idx + ((slot - 1) * 6) + 4) And &HC0) = &H80 Then
                        lstErr.Add($"041-{ActCUNo}")
                    End If

                    ' In a CU group, 050 comes from bit 6 of byte 5, not from bit 0 of byte 1 as
                    ' for the main node.
                    If (RecData(Idx + ((slot - 1) * 6) + 5) And &H40) = &H40 Then
                        lstErr.Add($"050-{ActCUNo}")
                    End If

                    ' Bits 4-6 of group byte 0 form one value that selects 060, 070, 080 or 100.
                    If (RecData(Idx + ((slot - 1) * 6) + 0) And &H70) = &H40 Then
                        lstErr.Add($"060-{ActCUNo}")
                    End If
                    If (RecData(Idx + ((slot - 1) * 6) + 0) And &H70) = &H20 Then
                        lstErr.Add($"070-{ActCUNo}")
                    End If
                    If (RecData(Idx + ((slot - 1) * 6) + 0) And &H70) = &H30 Then
                        lstErr.Add($"080-{ActCUNo}")
                    End If

                    If (RecData(Idx + ((slot - 1) * 6) + 0) And &H70) = &H50 Then
                        lstErr.Add($"100-{ActCUNo}")
                    End If

                    ' Bit 0 of group byte 3 gives 170 for CU5 and CU6 but 180 for CU7 and CU8.
                    ' Unlike the main node, it does not depend on NodeSA.
                    If (RecData(Idx + ((slot - 1) * 6) + 3) And &H1) = &H1 Then
                        If ActCUNo = 5 Or ActCUNo = 6 Then
                            lstErr.Add($"170-{ActCUNo}")
                        End If
                        If ActCUNo = 7 Or ActCUNo = 8 Then
                            lstErr.Add($"180-{ActCUNo}")
                        End If
                    End If


                    If (RecData(Idx + ((slot - 1) * 6) + 3) And &H2) = &H2 Then
                        lstErr.Add($"200-{ActCUNo}")
                    End If

                    ' The sub-unit checks use the same SysCode gates as the main-node checks
                    ' above.
                    If ModuleCommon.SysCode = 6 Or ModuleCommon.SysCode = 8 Or ModuleCommon.AppInfo.DebugFlag Then
                        If (RecData(Idx + ((slot - 1) * 6) + 2) And &H80) = &H80 Then
                            lstErr.Add($"270-{ActCUNo}")
                        End If
                    End If

                    If ModuleCommon.SysCode = 5 Or ModuleCommon.SysCode = 7 Or ModuleCommon.AppInfo.DebugFlag Then
                        If (RecData(Idx + ((slot - 1) * 6) + 2) And &H7) = &H1 Then
                            lstErr.Add($"250-{ActCUNo}")
                        End If

                        If (RecData(Idx + ((slot - 1) * 6) + 2) And &H7) = &H3 Then
                            lstErr.Add($"250-{ActCUNo}")
                        End If

                        If (RecData(Idx + ((slot - 1) * 6) + 2) And &H7) = &H2 Then
                            lstErr.Add($"260-{ActCUNo}")
                        End If

                        If (RecData(Idx + ((slot - 1) * 6) + 2) And &H7) = &H4 Then
                            lstErr.Add($"260-{ActCUNo}")
                        End If
                    End If

                    'Transmission shift error
                    If ModuleCommon.SysCode = 5 Or ModuleCommon.SysCode = 8 Or ModuleCommon.AppInfo.DebugFlag Then
                        If (RecData(Idx + ((slot - 1) * 6) + 2) And &H38) = &H8 Then
                            lstErr.Add($"280-{ActCUNo}")
                        End If

                        If (RecData(Idx + ((slot - 1) * 6) + 2) And &H38) = &H18 Then
                            lstErr.Add($"280-{ActCUNo}")
                        End If

                        If (RecData(Idx + ((slot - 1) * 6) + 2) And &H38) = &H10 Then
                            lstErr.Add($"290-{ActCUNo}")
                        End If

                        If (RecData(Idx + ((slot - 1) * 6) + 2) And &H38) = &H20 Then
                            lstErr.Add($"290-{ActCUNo}")
                        End If
                    End If

                    If ModuleCommon.SysCode = 5 Or ModuleCommon.SysCode = 7 Or ModuleCommon.AppInfo.DebugFlag Then
                        ' In a group, bits 0 and 1 of byte 1 give 300 and 320, and bit 2 gates the
                        ' 35x bits of byte 5.
                        If (RecData(Idx + ((slot - 1) * 6) + 1) And &H1) = &H0 Then
                        Else
                            lstErr.Add($"300-{ActCUNo}")
                        End If

                        If (RecData(Idx + ((slot - 1) * 6) + 1) And &H2) = &H0 Then
                        Else
                            lstErr.Add($"320-{ActCUNo}")
                        End If

                        If (RecData(Idx + ((slot - 1) * 6) + 1) And &H4) = &H0 Then
                        Else
                            If (RecData(Idx + ((slot - 1) * 6) + 5) And &H20) = &H0 Then
                            Else
                                lstErr.Add($"350-{ActCUNo}")
                            End If

                            If (RecData(Idx + ((slot - 1) * 6) + 5) And &H10) = &H0 Then
                            Else
                                lstErr.Add($"351-{ActCUNo}")
                            End If

                            If (RecData(Idx + ((slot - 1) * 6) + 5) And &H8) = &H0 Then
                            Else
                                lstErr.Add($"352-{ActCUNo}")
                            End If

                            If (RecData(Idx + ((slot - 1) * 6) + 5) And &H4) = &H0 Then
                            Else
                                lstErr.Add($"353-{ActCUNo}")
                            End If

                            If (RecData(Idx + ((slot - 1) * 6) + 5) And &H2) = &H0 Then
                            Else
                                lstErr.Add($"354-{ActCUNo}")
                            End If

                            If (RecData(Idx + ((slot - 1) * 6) + 5) And &H1) = &H0 Then
                            Else
                                lstErr.Add($"355-{ActCUNo}")
                            End If
                        End If
                    End If

                    If ModuleCommon.SysCode = 5 Or ModuleCommon.SysCode = 8 Or ModuleCommon.AppInfo.DebugFlag Then
                        ' Bit 4 of group byte 1 gives 360 and bit 5 gives 380. Bit 6 gates the 40x
                        ' bits of byte 4, and bit 7 of byte 5 gives 420.
                        If (RecData(Idx + ((slot - 1) * 6) + 1) And &H10) = &H0 Then
                        Else
                            lstErr.Add($"360-{ActCUNo}")
                        End If

                        If (RecData(Idx + ((slot - 1) * 6) + 5) And &H80) = &H0 Then
                        Else
                            lstErr.Add($"420-{ActCUNo}")
                        End If

                        If (RecData(Idx + ((slot - 1) * 6) + 1) And &H20) = &H0 Then
                        Else
                            lstErr.Add($"380-{ActCUNo}")
                        End If

                        If (RecData(Idx + ((slot - 1) * 6) + 1) And &H40) = &H0 Then
                        Else
                            If (RecData(Idx + ((slot - 1) * 6) + 4) And &H20) = &H0 Then
                            Else
                                lstErr.Add($"400-{ActCUNo}")
                            End If

                            If (RecData(Idx + ((slot - 1) * 6) + 4) And &H10) = &H0 Then
                            Else
                                lstErr.Add($"401-{ActCUNo}")
                            End If

                            If (RecData(Idx + ((slot - 1) * 6) + 4) And &H8) = &H0 Then
                            Else
                                lstErr.Add($"402-{ActCUNo}")
                            End If

                            If (RecData(Idx + ((slot - 1) * 6) + 4) And &H4) = &H0 Then
                            Else
                                lstErr.Add($"403-{ActCUNo}")
                            End If

                            If (RecData(Idx + ((slot - 1) * 6) + 4) And &H2) = &H0 Then
                            Else
                                lstErr.Add($"404-{ActCUNo}")
                            End If

                            If (RecData(Idx + ((slot - 1) * 6) + 4) And &H1) = &H0 Then
                            Else
                                lstErr.Add($"405-{ActCUNo}")
                            End If
                        End If
                    End If

                    ' In a group, 440 comes from bit 7 of byte 0. 450, 460 and 480-510 come from
                    ' bits 2-7 of byte 3, and 470 comes from bit 6 of byte 2.
                    If (RecData(Idx + ((slot - 1) * 6) + 0) And &H80) = &H0 Then
                    Else
                        lstErr.Add($"440-{ActCUNo}")
                    End If

                    If (RecData(Idx + ((slot - 1) * 6) + 3) And &H4) = &H0 Then
                    Else
                        lstErr.Add($"450-{ActCUNo}")
                    End If

                    If (RecData(Idx + ((slot - 1) * 6) + 3) And &H8) = &H0 Then
                    Else
                        lstErr.Add($"460-{ActCUNo}")
                    End If

                    If (RecData(Idx + ((slot - 1) * 6) + 2) And &H40) = &H0 Then
                    Else
                        lstErr.Add($"470-{ActCUNo}")
                    End If

                    If (RecData(Idx + ((slot - 1) * 6) + 3) And &H10) = &H0 Then
                    Else
                        lstErr.Add($"480-{ActCUNo}")
                    End If

                    If (RecData(Idx + ((slot - 1) * 6) + 3) And &H20) = &H0 Then
                    Else
                        lstErr.Add($"490-{ActCUNo}")
                    End If

                    If (RecData(Idx + ((slot - 1) * 6) + 3) And &H40) = &H0 Then
                    Else
                        lstErr.Add($"500-{ActCUNo}")
                    End If

                    If (RecData(Idx + ((slot - 1) * 6) + 3) And &H80) = &H0 Then
                    Else
                        lstErr.Add($"510-{ActCUNo}")
                    End If
                End If
            Next
            ' 7 + 19 = 26. The RC groups start one byte after the three CU groups end (7 + 18 =
            ' 25), and that byte is ACTMAIN in the offset tables.
            Idx += 19
            ' rcNo, from 1 to 4, is both the code suffix and the selector for the RC's field in
            ' block byte 0.
            For rcNo As Integer = 1 To 4
                ' Each RC is checked only when its 2-bit field in byte 0 of the block is not 3.
                If ((RecData(ERoffset + 0) >> ((rcNo - 1) * 2)) And &H3) <> &H3 Then
                    ' Bits 4-6 of RC byte 0 form one value: 4 gives 060 and 2 gives 070.
                    If (RecData(Idx + 0) And &H70) = &H40 Then
                        lstErr.Add($"060-{rcNo}")
                    End If

                    If (RecData(Idx + 0) And &H70) = &H20 Then
                        lstErr.Add($"070-{rcNo}")
                    End If

                    ' Bits 3-5 of RC byte 1 form one value: 1 or 3 gives 110, 2 or 4 gives 120,
                    ' and 5 gives 130. Example: &H18 holds value 3, so it gives 110.
                    If ((RecData(Idx + 1) And &H38) = &H8 Or (RecData(Idx + 1) And &H38) = &H18) Then
                        lstErr.Add($"110-{rcNo}")
                    End If

                    If ((RecData(Idx + 1) And &H38) = &H10 Or (RecData(Idx + 1) And &H38) = &H20) Then
                        lstErr.Add($"120-{rcNo}")
                    End If

                    If (RecData(Idx + 1) And &H38) = &H28 Then
                        lstErr.Add($"130-{rcNo}")
                    End If

                    ' Bits 0-2 follow the same pattern: 1 or 3 gives 140, 2 or 4 gives 150, 5
                    ' gives 160, and 0, 6 or 7 add nothing.
                    If ((RecData(Idx + 1) And &H7) = &H1 Or (RecData(Idx + 1) And &H7) = &H3) Then
                        lstErr.Add($"140-{rcNo}")
                    End If

                    If ((RecData(Idx + 1) And &H7) = &H2 Or (RecData(Idx + 1) And &H7) = &H4) Then
                        lstErr.Add($"150-{rcNo}")
                    End If

                    If (RecData(Idx + 1) And &H7) = &H5 Then
                        lstErr.Add($"160-{rcNo}")
                    End If

                    ' The remaining single bits: byte 0 bit 7 gives 190, byte 1 bits 6 and 7 give
                    ' 210 and 220, and byte 0 bits 0 and 1 give 230 and 240.
                    If (RecData(Idx + 0) And &H80) = &H0 Then
                    Else
                        lstErr.Add($"190-{rcNo}")
                    End If

                    If (RecData(Idx + 1) And &H40) = &H0 Then
                    Else
                        lstErr.Add($"210-{rcNo}")
                    End If

                    If (RecData(Idx + 1) And &H80) = &H0 Then
                    Else
                        lstErr.Add($"220-{rcNo}")
                    End If

                    If (RecData(Idx + 0) And &H1) = &H0 Then
                    Else
                        lstErr.Add($"230-{rcNo}")
                    End If


                    If (RecData(Idx + 0) And &H2) = &H0 Then
                    Else
                        lstErr.Add($"240-{rcNo}")
                    End If
                End If
                ' Idx advances even for a skipped RC, so later RCs keep their positions.
                Idx += 2
            Next
        End If

        '変換テーブルでエラー内容が空の場合は除外して返す
        Return LogTools.Instance.ConvertErrorCode(lstErr)
    End Function

    ''' <summary>
    ''' Error decoding for model byte 7. The first part matches Errors without the SysCode gates. It
    ''' adds 550-600 and passes the sub-unit groups to ACTECUStatus_Listset and RCStatus_Listset.
    ''' </summary>
    Private Function Errors_6XG(ByVal Idx As Integer, ByVal ST As Byte, ByVal ERoffset As Integer) As List(Of String)
        ' Builds the list and runs the ConvertErrorCode pass the same way as Errors. None of the
        ' checks here depend on SysCode or DebugFlag.
        Dim lstErr As New List(Of String)
        Dim nodeno As Integer = 0
        ' Same Node-to-suffix mapping as Errors: 0 gives 5, 5 gives 8, 6 and 7 stay the same, and
        ' anything else gives 0.
        Select Case Node
            Case 0
                nodeno = 5
            Case 5
                nodeno = 8
            Case 6
                nodeno = 6
            Case 7
                nodeno = 7
        End Select


        ' ST is compared with SA(4) to SA(7) in the same field order as in Errors.
        If (RecData(ERoffset + 0) And &H3) = &H1 Then '010~043
            If ST = ModuleCommon.AppInfo.SA(4) Then
                lstErr.Add($"010-{nodeno}")
            Else
                lstErr.Add($"020-{nodeno}")
            End If
        End If
        If (RecData(ERoffset + 0) And &HC) = &H4 Then
            If ST = ModuleCommon.AppInfo.SA(5) Then
                lstErr.Add($"011-{nodeno}")
            Else
                lstErr.Add($"021-{nodeno}")
            End If
        End If
        If (RecData(ERoffset + 0) And &H30) = &H10 Then
            If ST = ModuleCommon.AppInfo.SA(6) Then
                lstErr.Add($"012-{nodeno}")
            Else
                lstErr.Add($"022-{nodeno}")
            End If
        End If
        If (RecData(ERoffset + 0) And &HC0) = &H40 Then
            If ST = ModuleCommon.AppInfo.SA(7) Then
                lstErr.Add($"013-{nodeno}")
            Else
                lstErr.Add($"023-{nodeno}")
            End If
        End If

        If (RecData(ERoffset + 1) And &H3) = &H1 Then '030~063
            lstErr.Add($"030-{nodeno}")
        End If
        If (RecData(ERoffset + 1) And &HC) = &H4 Then
            lstErr.Add($"031-{nodeno}")
        End If
        If (RecData(ERoffset + 1) And &H30) = &H10 Then
            lstErr.Add($"032-{nodeno}")
        End If
        If (RecData(ERoffset + 1) And &HC0) = &H40 Then
            lstErr.Add($"033-{nodeno}")
        End If

        ' Bits 6-7 of Idx + 2: value 1 gives 040 and value 2 gives 041.
        If (RecData(Idx + 2) And &HC0) = &H40 Then
            lstErr.Add($"040-{nodeno}")
        End If
        If (RecData(Idx + 2) And &HC0) = &H80 Then
            lstErr.Add($"041-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H1) = &H1 Then
            lstErr.Add($"050-{nodeno}")
        End If

        If (RecData(Idx + 1) And &H70) = &H40 Then
            lstErr.Add($"060-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H70) = &H20 Then
            lstErr.Add($"070-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H70) = &H30 Then
            lstErr.Add($"080-{nodeno}")
        End If
        ' In this decoder, 090 is value 1 of bits 4-6 (&H10).
        If (RecData(Idx + 1) And &H70) = &H10 Then
            lstErr.Add($"090-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H70) = &H50 Then
            lstErr.Add($"100-{nodeno}")
        End If

        ' 170 comes from bit 0 alone here, with no NodeSA condition.
        If (RecData(Idx + 0) And &H1) = &H1 Then
            lstErr.Add($"170-{nodeno}")
        End If

        If (RecData(Idx + 0) And &H2) = &H2 Then
            lstErr.Add($"200-{nodeno}")
        End If

        ' Bits 0-2 of Idx + 2 give 250 or 260 with no SysCode gate.
        If (RecData(Idx + 2) And &H7) = &H1 Then
            lstErr.Add($"250-{nodeno}")
        End If

        If (RecData(Idx + 2) And &H7) = &H3 Then
            lstErr.Add($"250-{nodeno}")
        End If

        If (RecData(Idx + 2) And &H7) = &H2 Then
            lstErr.Add($"260-{nodeno}")
        End If

        If (RecData(Idx + 2) And &H7) = &H4 Then
            lstErr.Add($"260-{nodeno}")
        End If

        ' Bits 0 and 1 of Idx + 3 give 300 and 320. Bit 2 gates the 35x detail in Idx + 5.
        If (RecData(Idx + 3) And &H1) = &H0 Then
        Else
            lstErr.Add($"300-{nodeno}")
        End If

        If (RecData(Idx + 3) And &H2) = &H0 Then
        Else
            lstErr.Add($"320-{nodeno}")
        End If

        If (RecData(Idx + 3) And &H4) = &H0 Then
        Else
            If (RecData(Idx + 5) And &H20) = &H0 Then
            Else
                lstErr.Add($"350-{nodeno}")
            End If

            If (RecData(Idx + 5) And &H10) = &H0 Then
            Else
                lstErr.Add($"351-{nodeno}")
            End If

            If (RecData(Idx + 5) And &H8) = &H0 Then
            Else
                lstErr.Add($"352-{nodeno}")
            End If

            If (RecData(Idx + 5) And &H4) = &H0 Then
            Else
                lstErr.Add($"353-{nodeno}")
            End If

            If (RecData(Idx + 5) And &H2) = &H0 Then
            Else
                lstErr.Add($"354-{nodeno}")
            End If

            If (RecData(Idx + 5) And &H1) = &H0 Then
            Else
                lstErr.Add($"355-{nodeno}")
            End If
        End If

        ' Bits 6 and 7 of Idx + 0 give 450 and 460.
        If (RecData(Idx + 0) And &H40) = &H40 Then
            lstErr.Add($"450-{nodeno}")
        End If

        If (RecData(Idx + 0) And &H80) = &H80 Then
            lstErr.Add($"460-{nodeno}")
        End If

        If (RecData(Idx + 6) And &H1) <> 0 Then
            lstErr.Add($"480-{nodeno}")
        End If

        If (RecData(Idx + 6) And &H2) <> 0 Then
            lstErr.Add($"490-{nodeno}")
        End If

        If (RecData(Idx + 6) And &H4) <> 0 Then
            lstErr.Add($"500-{nodeno}")
        End If

        If (RecData(Idx + 6) And &H8) <> 0 Then
            lstErr.Add($"510-{nodeno}")
        End If

        ' The low five bits of Idx+4 give 550-590, one code per bit.
        If (RecData(Idx + 4) And &H10) <> 0 Then
            lstErr.Add($"550-{nodeno}")
        End If

        If (RecData(Idx + 4) And &H8) <> 0 Then
            lstErr.Add($"560-{nodeno}")
        End If

        If (RecData(Idx + 4) And &H4) <> 0 Then
            lstErr.Add($"570-{nodeno}")
        End If

        If (RecData(Idx + 4) And &H2) <> 0 Then
            lstErr.Add($"580-{nodeno}")
        End If

        If (RecData(Idx + 4) And &H1) <> 0 Then
            lstErr.Add($"590-{nodeno}")
        End If

        ' In this decoder, bit 1 of Idx + 1 gives 600.
        If (RecData(Idx + 1) And &H2) <> 0 Then
            lstErr.Add($"600-{nodeno}")
        End If

        If Node = ModuleCommon.ConnectNode Then
            ' lstErr is a List, a reference type, so codes the helpers add go into the same list
            ' that is converted below. Both helpers receive the unchanged Idx and apply their own
            ' steps of 7 and 26.
            ACTECUStatus_Listset(Idx, ERoffset, lstErr)
            RCStatus_Listset(Idx, ERoffset, lstErr)
        End If
        '変換テーブルでエラー内容が空の場合は除外して返す
        Return LogTools.Instance.ConvertErrorCode(lstErr)
    End Function

    ''' <summary>
    ''' Decoding for model byte 8. Idx+2 bits 0-2 give 280/290 here instead of 250/260, and the
    ''' Idx+3 bits give 360/380 instead of 300/320.
    ''' </summary>
    Private Function Errors_7XG(ByVal Idx As Integer, ByVal ST As Byte, ByVal ERoffset As Integer) As List(Of String)
        ' Same list handling and suffix mapping as Errors_6XG, with the 6-7xG bit meanings.
        Dim lstErr As New List(Of String)
        Dim nodeno As Integer = 0
        Select Case Node
            Case 0
                nodeno = 5
            Case 5
                nodeno = 8
            Case 6
                nodeno = 6
            Case 7
                nodeno = 7
        End Select

        If (RecData(ERoffset + 0) And &H3) = &H1 Then '010~043
            If ST = ModuleCommon.AppInfo.SA(4) Then
                lstErr.Add($"010-{nodeno}")
            Else
                lstErr.Add($"020-{nodeno}")
            End If
        End If
        If (RecData(ERoffset + 0) And &HC) = &H4 Then
            If ST = ModuleCommon.AppInfo.SA(5) Then
                lstErr.Add($"011-{nodeno}")
            Else
                lstErr.Add($"021-{nodeno}")
            End If
        End If
        If (RecData(ERoffset + 0) And &H30) = &H10 Then
            If ST = ModuleCommon.AppInfo.SA(6) Then
                lstErr.Add($"012-{nodeno}")
            Else
                lstErr.Add($"022-{nodeno}")
            End If
        End If
        If (RecData(ERoffset + 0) And &HC0) = &H40 Then
            If ST = ModuleCommon.AppInfo.SA(7) Then
                lstErr.Add($"013-{nodeno}")
            Else
                lstErr.Add($"023-{nodeno}")
            End If
        End If

        If (RecData(ERoffset + 1) And &H3) = &H1 Then '030~063
            lstErr.Add($"030-{nodeno}")
        End If
        If (RecData(ERoffset + 1) And &HC) = &H4 Then
            lstErr.Add($"031-{nodeno}")
        End If
        If (RecData(ERoffset + 1) And &H30) = &H10 Then
            lstErr.Add($"032-{nodeno}")
        End If
        If (RecData(ERoffset + 1) And &HC0) = &H40 Then
            lstErr.Add($"033-{nodeno}")
        End If

        If (RecData(Idx + 2) And &HC0) = &H40 Then
            lstErr.Add($"040-{nodeno}")
        End If
        If (RecData(Idx + 2) And &HC0) = &H80 Then
            lstErr.Add($"041-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H1) = &H1 Then
            lstErr.Add($"050-{nodeno}")
        End If

        If (RecData(Idx + 1) And &H70) = &H40 Then
            lstErr.Add($"060-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H70) = &H20 Then
            lstErr.Add($"070-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H70) = &H30 Then
            lstErr.Add($"080-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H70) = &H10 Then
            lstErr.Add($"090-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H70) = &H50 Then
            lstErr.Add($"100-{nodeno}")
        End If

        If (RecData(Idx + 0) And &H1) = &H1 Then
            lstErr.Add($"170-{nodeno}")
        End If

        If (RecData(Idx + 0) And &H2) = &H2 Then
            lstErr.Add($"200-{nodeno}")
        End If

        ' Bit 7 of Idx + 1 gives 270 with no SysCode gate.
        If (RecData(Idx + 1) And &H80) = &H80 Then
            lstErr.Add($"270-{nodeno}")
        End If

        ' Bits 0-2 of Idx + 2: 1 or 3 gives 280, and 2 or 4 gives 290.
        If (RecData(Idx + 2) And &H7) = &H1 Then
            lstErr.Add($"280-{nodeno}")
        End If

        If (RecData(Idx + 2) And &H7) = &H3 Then
            lstErr.Add($"280-{nodeno}")
        End If

        If (RecData(Idx + 2) And &H7) = &H2 Then
            lstErr.Add($"290-{nodeno}")
        End If

        If (RecData(Idx + 2) And &H7) = &H4 Then
            lstErr.Add($"290-{nodeno}")
        End If

        ' Bit 0 of Idx + 3 gives 360 and bit 1 gives 380. Bit 2 gates the 40x detail, which is
        ' read from bits 0-5 of Idx + 5.
        If (RecData(Idx + 3) And &H1) <> 0 Then
            lstErr.Add($"360-{nodeno}")
        End If

        If (RecData(Idx + 3) And &H2) <> 0 Then
            lstErr.Add($"380-{nodeno}")
        End If

        If (RecData(Idx + 3) And &H4) <> 0 Then
            If (RecData(Idx + 5) And &H20) <> 0 Then
                lstErr.Add($"400-{nodeno}")
            End If

            If (RecData(Idx + 5) And &H10) <> 0 Then
                lstErr.Add($"401-{nodeno}")
            End If

            If (RecData(Idx + 5) And &H8) <> 0 Then
                lstErr.Add($"402-{nodeno}")
            End If

            If (RecData(Idx + 5) And &H4) <> 0 Then
                lstErr.Add($"403-{nodeno}")
            End If

            If (RecData(Idx + 5) And &H2) <> 0 Then
                lstErr.Add($"404-{nodeno}")
            End If

            If (RecData(Idx + 5) And &H1) <> 0 Then
                lstErr.Add($"405-{nodeno}")
            End If
        End If

        If (RecData(Idx + 0) And &H40) = &H40 Then
            lstErr.Add($"450-{nodeno}")
        End If

        If (RecData(Idx + 0) And &H80) = &H80 Then
            lstErr.Add($"460-{nodeno}")
        End If

        If (RecData(Idx + 6) And &H1) <> 0 Then
            lstErr.Add($"480-{nodeno}")
        End If

        If (RecData(Idx + 6) And &H2) <> 0 Then
            lstErr.Add($"490-{nodeno}")
        End If

        If (RecData(Idx + 6) And &H4) <> 0 Then
            lstErr.Add($"500-{nodeno}")
        End If

        If (RecData(Idx + 6) And &H8) <> 0 Then
            lstErr.Add($"510-{nodeno}")
        End If

        ' Bit 5 of Idx + 4 gives 520 and bit 4 gives 530. Together with 540/541 and 580/590 below,
        ' this decoder reads bits 0-5 of Idx + 4.
        If (RecData(Idx + 4) And &H20) <> 0 Then
            lstErr.Add($"520-{nodeno}")
        End If

        If (RecData(Idx + 4) And &H10) <> 0 Then
            lstErr.Add($"530-{nodeno}")
        End If

        ' Bits 2-3 form one value: 1 gives 540, 2 gives 541, and 3 gives neither.
        If (RecData(Idx + 4) And &HC) = &H4 Then
            lstErr.Add($"540-{nodeno}")
        End If

        If (RecData(Idx + 4) And &HC) = &H8 Then
            lstErr.Add($"541-{nodeno}")
        End If

        ' Bits 1 and 0 of Idx + 4 give 580 and 590.
        If (RecData(Idx + 4) And &H2) <> 0 Then
            lstErr.Add($"580-{nodeno}")
        End If

        If (RecData(Idx + 4) And &H1) <> 0 Then
            lstErr.Add($"590-{nodeno}")
        End If

        ' Bit 1 of Idx + 1 gives 600, as in Errors_6XG.
        If (RecData(Idx + 1) And &H2) <> 0 Then
            lstErr.Add($"600-{nodeno}")
        End If

        If Node = ModuleCommon.ConnectNode Then
            ACTECUStatus_Listset(Idx, ERoffset, lstErr)
            RCStatus_Listset(Idx, ERoffset, lstErr)
        End If
        '変換テーブルでエラー内容が空の場合は除外して返す
        Return LogTools.Instance.ConvertErrorCode(lstErr)
    End Function

    ''' <summary>
    ''' Decoding when the model byte is neither 7 nor 8. Only the codes common to both models are
    ''' reported.
    ''' </summary>
    Private Function Errors_NoModel(ByVal Idx As Integer, ByVal ST As Byte, ByVal ERoffset As Integer) As List(Of String)
        ' Checks exactly the codes that Errors_6XG and Errors_7XG both read from the same bits:
        ' 010-100, 170, 200, 450, 460, 480-510, 580, 590 and 600.
        Dim lstErr As New List(Of String)
        Dim nodeno As Integer = 0
        Select Case Node
            Case 0
                nodeno = 5
            Case 5
                nodeno = 8
            Case 6
                nodeno = 6
            Case 7
                nodeno = 7
        End Select

        ' Same ST comparison for the byte 0 fields as in the other decoders.
        If (RecData(ERoffset + 0) And &H3) = &H1 Then '010~043
            If ST = ModuleCommon.AppInfo.SA(4) Then
                lstErr.Add($"010-{nodeno}")
            Else
                lstErr.Add($"020-{nodeno}")
            End If
        End If
        If (RecData(ERoffset + 0) And &HC) = &H4 Then
            If ST = ModuleCommon.AppInfo.SA(5) Then
                lstErr.Add($"011-{nodeno}")
            Else
                lstErr.Add($"021-{nodeno}")
            End If
        End If
        If (RecData(ERoffset + 0) And &H30) = &H10 Then
            If ST = ModuleCommon.AppInfo.SA(6) Then
                lstErr.Add($"012-{nodeno}")
            Else
                lstErr.Add($"022-{nodeno}")
            End If
        End If
        If (RecData(ERoffset + 0) And &HC0) = &H40 Then
            If ST = ModuleCommon.AppInfo.SA(7) Then
                lstErr.Add($"013-{nodeno}")
            Else
                lstErr.Add($"023-{nodeno}")
            End If
        End If

        If (RecData(ERoffset + 1) And &H3) = &H1 Then '030~063
            lstErr.Add($"030-{nodeno}")
        End If
        If (RecData(ERoffset + 1) And &HC) = &H4 Then
            lstErr.Add($"031-{nodeno}")
        End If
        If (RecData(ERoffset + 1) And &H30) = &H10 Then
            lstErr.Add($"032-{nodeno}")
        End If
        If (RecData(ERoffset + 1) And &HC0) = &H40 Then
            lstErr.Add($"033-{nodeno}")
        End If

        If (RecData(Idx + 2) And &HC0) = &H40 Then
            lstErr.Add($"040-{nodeno}")
        End If
        If (RecData(Idx + 2) And &HC0) = &H80 Then
            lstErr.Add($"041-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H1) = &H1 Then
            lstErr.Add($"050-{nodeno}")
        End If

        If (RecData(Idx + 1) And &H70) = &H40 Then
            lstErr.Add($"060-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H70) = &H20 Then
            lstErr.Add($"070-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H70) = &H30 Then
            lstErr.Add($"080-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H70) = &H10 Then
            lstErr.Add($"090-{nodeno}")
        End If
        If (RecData(Idx + 1) And &H70) = &H50 Then
            lstErr.Add($"100-{nodeno}")
        End If

        If (RecData(Idx + 0) And &H1) = &H1 Then
            lstErr.Add($"170-{nodeno}")
        End If

        If (RecData(Idx + 0) And &H2) = &H2 Then
            lstErr.Add($"200-{nodeno}")
        End If

        If (RecData(Idx + 0) And &H40) = &H40 Then
            lstErr.Add($"450-{nodeno}")
        End If

        If (RecData(Idx + 0) And &H80) = &H80 Then
            lstErr.Add($"460-{nodeno}")
        End If

        If (RecData(Idx + 6) And &H1) <> 0 Then
            lstErr.Add($"480-{nodeno}")
        End If

        If (RecData(Idx + 6) And &H2) <> 0 Then
            lstErr.Add($"490-{nodeno}")
        End If

        If (RecData(Idx + 6) And &H4) <> 0 Then
            lstErr.Add($"500-{nodeno}")
        End If

        If (RecData(Idx + 6) And &H8) <> 0 Then
            lstErr.Add($"510-{nodeno}")
        End If

        ' Bits 1 and 0 of Idx + 4 give 580 and 590, the same bits both model decoders use for
        ' these codes.
        If (RecData(Idx + 4) And &H2) <> 0 Then
            lstErr.Add($"580-{nodeno}")
        End If

        If (RecData(Idx + 4) And &H1) <> 0 Then
            lstErr.Add($"590-{nodeno}")
        End If

        If (RecData(Idx + 1) And &H2) <> 0 Then
            lstErr.Add($"600-{nodeno}")
        End If

        ' Sub-unit decoding here picks a decoder per CU, as it does after the model-specific
        ' decoders.
        If Node = ModuleCommon.ConnectNode Then
            ACTECUStatus_Listset(Idx, ERoffset, lstErr)
            RCStatus_Listset(Idx, ERoffset, lstErr)
        End If
        '変換テーブルでエラー内容が空の場合は除外して返す
        Return LogTools.Instance.ConvertErrorCode(lstErr)
    End Function

    ''' <summary>
    ''' Idx+7 is the ACT-CU1 group, and each group is 6 bytes.
    ''' </summary>
    Private Sub ACTECUStatus_Listset(ByVal Idx As Integer, ByVal ERoffset As Integer, ByVal Codes As List(Of String))
        ' Idx is ByVal. In the model layouts it goes from 34 to 41, the ACT1STATUS offset.
        Idx += 7
        For j As Integer = 1 To 3
            ' ChangeCUNo takes ConnectNode, not Node. This runs only when the two are equal.
            Dim ActCUNo As Integer = ChangeCUNo(ModuleCommon.ConnectNode, j)
            Dim ActCUNoCon As Boolean = True
            ' Same absence test on block byte 1 as in Errors. A CU number of 0 matches no Case and
            ' is treated as present.
            Select Case ActCUNo
                Case 5
                    If (RecData(ERoffset + 1) And &H3) = &H3 Then
                        ActCUNoCon = False
                    End If
                Case 6
                    If (RecData(ERoffset + 1) And &H30) = &H30 Then
                        ActCUNoCon = False
                    End If
                Case 7
                    If (RecData(ERoffset + 1) And &HC0) = &HC0 Then
                        ActCUNoCon = False
                    End If
                Case 8
                    If (RecData(ERoffset + 1) And &HC) = &HC Then
                        ActCUNoCon = False
                    End If
            End Select
            If ActCUNoCon Then
                ' Each CU's own layout comes from the low two bits of its first status byte: 1
                ' uses 6-6xG decoding, 2 uses 6-7xG, anything else the common subset. So a
                ' sub-unit can be decoded differently from the main node.
                If (RecData(Idx + ((j - 1) * 6) + 0) And &H3) = &H1 Then
                    ' The helpers receive the group-1 base and the slot j, and compute Idx + (j -
                    ' 1) * 6 themselves.
                    ACTECUStatus_Listset_6XG(Idx, ERoffset, Codes, j, ActCUNo)
                ElseIf (RecData(Idx + ((j - 1) * 6) + 0) And &H3) = &H2 Then
                    ACTECUStatus_Listset_7XG(Idx, ERoffset, Codes, j, ActCUNo)
                Else
                    ACTECUStatus_Listset_NoModel(Idx, ERoffset, Codes, j, ActCUNo)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' i is the slot (1-3) that selects the 6-byte group. ActCUNo is the number shown in the code.
    ''' </summary>
    Private Sub ACTECUStatus_Listset_6XG(ByVal Idx As Integer, ByVal ERoffset As Integer, ByVal Codes As List(Of String), ByVal i As Integer, ByVal ActCUNo As Integer)
        ' Example: with Idx at block byte 41, slot 2 reads bytes 47-52, the ACT2STATUS group.
        If (RecData(Idx + ((i - 1) * 6) + 4) And &HC0) = &H40 Then
            Codes.Add($"040-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 4) And &HC0) = &H80 Then
            Codes.Add($"041-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 5) And &H40) = &H40 Then
            Codes.Add($"050-{ActCUNo}")
        End If

        ' Bits 4-6 of group byte 0 select 060-100. Bits 0-1 of the same byte chose this decoder.
        If (RecData(Idx + ((i - 1) * 6) + 0) And &H70) = &H40 Then
            Codes.Add($"060-{ActCUNo}")
        End If
        If (RecData(Idx + ((i - 1) * 6) + 0) And &H70) = &H20 Then
            Codes.Add($"070-{ActCUNo}")
        End If
        If (RecData(Idx + ((i - 1) * 6) + 0) And &H70) = &H30 Then
            Codes.Add($"080-{ActCUNo}")
        End If
        If (RecData(Idx + ((i - 1) * 6) + 0) And &H70) = &H60 Then
            Codes.Add($"090-{ActCUNo}")
        End If
        If (RecData(Idx + ((i - 1) * 6) + 0) And &H70) = &H50 Then
            Codes.Add($"100-{ActCUNo}")
        End If

        ' Bit 0 of group byte 3 gives 170 whatever the CU number.
        If (RecData(Idx + ((i - 1) * 6) + 3) And &H1) = &H1 Then
            Codes.Add($"170-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H2) = &H2 Then
            Codes.Add($"200-{ActCUNo}")
        End If

        ' Bits 0-2 of group byte 2 give 250 or 260.
        If (RecData(Idx + ((i - 1) * 6) + 2) And &H7) = &H1 Then
            Codes.Add($"250-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H7) = &H3 Then
            Codes.Add($"250-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H7) = &H2 Then
            Codes.Add($"260-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H7) = &H4 Then
            Codes.Add($"260-{ActCUNo}")
        End If

        ' Bits 0 and 1 of group byte 1 give 300 and 320. Bit 2 gates the 35x detail in bits 0-5 of
        ' byte 5.
        If (RecData(Idx + ((i - 1) * 6) + 1) And &H1) = &H0 Then
        Else
            Codes.Add($"300-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 1) And &H2) = &H0 Then
        Else
            Codes.Add($"320-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 1) And &H4) = &H0 Then
        Else
            If (RecData(Idx + ((i - 1) * 6) + 5) And &H20) = &H0 Then
            Else
                Codes.Add($"350-{ActCUNo}")
            End If

            If (RecData(Idx + ((i - 1) * 6) + 5) And &H10) = &H0 Then
            Else
                Codes.Add($"351-{ActCUNo}")
            End If

            If (RecData(Idx + ((i - 1) * 6) + 5) And &H8) = &H0 Then
            Else
                Codes.Add($"352-{ActCUNo}")
            End If

            If (RecData(Idx + ((i - 1) * 6) + 5) And &H4) = &H0 Then
            Else
                Codes.Add($"353-{ActCUNo}")
            End If

            If (RecData(Idx + ((i - 1) * 6) + 5) And &H2) = &H0 Then
            Else
                Codes.Add($"354-{ActCUNo}")
            End If

            If (RecData(Idx + ((i - 1) * 6) + 5) And &H1) = &H0 Then
            Else
                Codes.Add($"355-{ActCUNo}")
            End If
        End If

        ' Bits 2-7 of group byte 3 give 450, 460, 480, 490, 500 and 510, one bit each.
        If (RecData(Idx + ((i - 1) * 6) + 3) And &H4) = &H0 Then
        Else
            Codes.Add($"450-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H8) = &H0 Then
        Else
            Codes.Add($"460-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H10) = &H0 Then
        Else
            Codes.Add($"480-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H20) = &H0 Then
        Else
            Codes.Add($"490-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H40) = &H0 Then
        Else
            Codes.Add($"500-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H80) = &H0 Then
        Else
            Codes.Add($"510-{ActCUNo}")
        End If

        ' In this group byte 2 carries 550-590 in bits 3-7, above the low three bits used for
        ' 250/260.
        If (RecData(Idx + ((i - 1) * 6) + 2) And &H80) = &H0 Then
        Else
            Codes.Add($"550-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H40) = &H0 Then
        Else
            Codes.Add($"560-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H20) = &H0 Then
        Else
            Codes.Add($"570-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H10) = &H0 Then
        Else
            Codes.Add($"580-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H8) = &H0 Then
        Else
            Codes.Add($"590-{ActCUNo}")
        End If

        ' Bit 7 of group byte 5 gives 600. Bit 6 of that byte is 050 and bits 0-5 are the 35x
        ' detail.
        If (RecData(Idx + ((i - 1) * 6) + 5) And &H80) = &H0 Then
        Else
            Codes.Add($"600-{ActCUNo}")
        End If
    End Sub

    ''' <summary>
    ''' Decodes a group whose selector bits are 2, with the same group addressing as the 6-6xG
    ''' variant. Byte 2 is fully used: bit 7 gives 270, bits 5-6 give 540/541, bits 3-4 give 580/590
    ''' and bits 0-2 give 280/290.
    ''' </summary>
    Private Sub ACTECUStatus_Listset_7XG(ByVal Idx As Integer, ByVal ERoffset As Integer, ByVal Codes As List(Of String), ByVal i As Integer, ByVal ActCUNo As Integer)
        If (RecData(Idx + ((i - 1) * 6) + 4) And &HC0) = &H40 Then
            Codes.Add($"040-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 4) And &HC0) = &H80 Then
            Codes.Add($"041-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 5) And &H40) = &H40 Then
            Codes.Add($"050-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 0) And &H70) = &H40 Then
            Codes.Add($"060-{ActCUNo}")
        End If
        If (RecData(Idx + ((i - 1) * 6) + 0) And &H70) = &H20 Then
            Codes.Add($"070-{ActCUNo}")
        End If
        If (RecData(Idx + ((i - 1) * 6) + 0) And &H70) = &H30 Then
            Codes.Add($"080-{ActCUNo}")
        End If
        If (RecData(Idx + ((i - 1) * 6) + 0) And &H70) = &H60 Then
            Codes.Add($"090-{ActCUNo}")
        End If
        If (RecData(Idx + ((i - 1) * 6) + 0) And &H70) = &H50 Then
            Codes.Add($"100-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H1) = &H1 Then
            Codes.Add($"170-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H2) = &H2 Then
            Codes.Add($"200-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H80) = &H80 Then
            Codes.Add($"270-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H7) = &H1 Then
            Codes.Add($"280-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H7) = &H3 Then
            Codes.Add($"280-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H7) = &H2 Then
            Codes.Add($"290-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H7) = &H4 Then
            Codes.Add($"290-{ActCUNo}")
        End If

        ' Bits 0 and 1 of group byte 1 give 360 and 380. Bit 2 gates the 40x detail read from bits
        ' 0-5 of byte 5.
        If (RecData(Idx + ((i - 1) * 6) + 1) And &H1) = &H0 Then
        Else
            Codes.Add($"360-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 1) And &H2) = &H0 Then
        Else
            Codes.Add($"380-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 1) And &H4) = &H0 Then
        Else
            If (RecData(Idx + ((i - 1) * 6) + 5) And &H20) = &H0 Then
            Else
                Codes.Add($"400-{ActCUNo}")
            End If

            If (RecData(Idx + ((i - 1) * 6) + 5) And &H10) = &H0 Then
            Else
                Codes.Add($"401-{ActCUNo}")
            End If

            If (RecData(Idx + ((i - 1) * 6) + 5) And &H8) = &H0 Then
            Else
                Codes.Add($"402-{ActCUNo}")
            End If

            If (RecData(Idx + ((i - 1) * 6) + 5) And &H4) = &H0 Then
            Else
                Codes.Add($"403-{ActCUNo}")
            End If

            If (RecData(Idx + ((i - 1) * 6) + 5) And &H2) = &H0 Then
            Else
                Codes.Add($"404-{ActCUNo}")
            End If

            If (RecData(Idx + ((i - 1) * 6) + 5) And &H1) = &H0 Then
            Else
                Codes.Add($"405-{ActCUNo}")
            End If
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H4) = &H0 Then
        Else
            Codes.Add($"450-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H8) = &H0 Then
        Else
            Codes.Add($"460-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H10) = &H0 Then
        Else
            Codes.Add($"480-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H20) = &H0 Then
        Else
            Codes.Add($"490-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H40) = &H0 Then
        Else
            Codes.Add($"500-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H80) = &H0 Then
        Else
            Codes.Add($"510-{ActCUNo}")
        End If

        ' Bits 5 and 4 of group byte 1 give 520 and 530.
        If (RecData(Idx + ((i - 1) * 6) + 1) And &H20) = &H0 Then
        Else
            Codes.Add($"520-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 1) And &H10) = &H0 Then
        Else
            Codes.Add($"530-{ActCUNo}")
        End If

        ' Bits 5-6 of byte 2 form one value: 1 gives 540, 2 gives 541, and 3 gives neither.
        If (RecData(Idx + ((i - 1) * 6) + 2) And &H60) = &H20 Then
            Codes.Add($"540-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H60) = &H40 Then
            Codes.Add($"541-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H10) = &H0 Then
        Else
            Codes.Add($"580-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H8) = &H0 Then
        Else
            Codes.Add($"590-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 5) And &H80) = &H0 Then
        Else
            Codes.Add($"600-{ActCUNo}")
        End If
    End Sub

    ''' <summary>
    ''' Used when a present CU's selector bits are 0 or 3. It reads only the group bits that the
    ''' 6-6xG and 6-7xG variants interpret the same way.
    ''' </summary>
    Private Sub ACTECUStatus_Listset_NoModel(ByVal Idx As Integer, ByVal ERoffset As Integer, ByVal Codes As List(Of String), ByVal i As Integer, ByVal ActCUNo As Integer)
        If (RecData(Idx + ((i - 1) * 6) + 4) And &HC0) = &H40 Then
            Codes.Add($"040-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 4) And &HC0) = &H80 Then
            Codes.Add($"041-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 5) And &H40) = &H40 Then
            Codes.Add($"050-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 0) And &H70) = &H40 Then
            Codes.Add($"060-{ActCUNo}")
        End If
        If (RecData(Idx + ((i - 1) * 6) + 0) And &H70) = &H20 Then
            Codes.Add($"070-{ActCUNo}")
        End If
        If (RecData(Idx + ((i - 1) * 6) + 0) And &H70) = &H30 Then
            Codes.Add($"080-{ActCUNo}")
        End If
        If (RecData(Idx + ((i - 1) * 6) + 0) And &H70) = &H60 Then
            Codes.Add($"090-{ActCUNo}")
        End If
        If (RecData(Idx + ((i - 1) * 6) + 0) And &H70) = &H50 Then
            Codes.Add($"100-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H1) = &H1 Then
            Codes.Add($"170-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H2) = &H2 Then
            Codes.Add($"200-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H4) = &H0 Then
        Else
            Codes.Add($"450-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H8) = &H0 Then
        Else
            Codes.Add($"460-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H10) = &H0 Then
        Else
            Codes.Add($"480-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H20) = &H0 Then
        Else
            Codes.Add($"490-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H40) = &H0 Then
        Else
            Codes.Add($"500-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 3) And &H80) = &H0 Then
        Else
            Codes.Add($"510-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H10) = &H0 Then
        Else
            Codes.Add($"580-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 2) And &H8) = &H0 Then
        Else
            Codes.Add($"590-{ActCUNo}")
        End If

        If (RecData(Idx + ((i - 1) * 6) + 5) And &H80) = &H0 Then
        Else
            Codes.Add($"600-{ActCUNo}")
        End If
    End Sub

    ''' <summary>
    ''' The RC groups start 26 bytes past the error detail start: 7 header bytes, three 6-byte CU
    ''' groups and one ACTMAIN byte. Each RC takes 2 bytes.
    ''' </summary>
    Private Sub RCStatus_Listset(ByVal Idx As Integer, ByVal ERoffset As Integer, ByVal Codes As List(Of String))
        ' Example: in the model layouts, Idx goes from 34 to 60, the RC1STATUS offset. RC2 to RC4
        ' then follow at 62, 64 and 66.
        Idx += 26
        ' j is both the field selector in block byte 0 and the code suffix.
        For j As Integer = 1 To 4
            ' RC j is checked only when its 2-bit field in byte 0 of the block is not 3.
            If ((RecData(ERoffset + 0) >> ((j - 1) * 2)) And &H3) <> &H3 Then
                ' The bit layout matches the RC checks inside Errors, so an RC byte pair gives the
                ' same codes whichever decoder ran.
                If (RecData(Idx + 0) And &H70) = &H40 Then
                    Codes.Add($"060-{j}")
                End If

                If (RecData(Idx + 0) And &H70) = &H20 Then
                    Codes.Add($"070-{j}")
                End If

                ' Example: RC byte 1 = &H2D holds 5 in bits 3-5 and 5 in bits 0-2, so it gives 130
                ' and 160.
                If ((RecData(Idx + 1) And &H38) = &H8 Or (RecData(Idx + 1) And &H38) = &H18) Then
                    Codes.Add($"110-{j}")
                End If

                If ((RecData(Idx + 1) And &H38) = &H10 Or (RecData(Idx + 1) And &H38) = &H20) Then
                    Codes.Add($"120-{j}")
                End If

                If (RecData(Idx + 1) And &H38) = &H28 Then
                    Codes.Add($"130-{j}")
                End If

                If ((RecData(Idx + 1) And &H7) = &H1 Or (RecData(Idx + 1) And &H7) = &H3) Then
                    Codes.Add($"140-{j}")
                End If

                If ((RecData(Idx + 1) And &H7) = &H2 Or (RecData(Idx + 1) And &H7) = &H4) Then
                    Codes.Add($"150-{j}")
                End If

                If (RecData(Idx + 1) And &H7) = &H5 Then
                    Codes.Add($"160-{j}")
                End If

                If (RecData(Idx + 0) And &H80) = &H0 Then
                Else
                    Codes.Add($"190-{j}")
                End If

                If (RecData(Idx + 1) And &H40) = &H0 Then
                Else
                    Codes.Add($"210-{j}")
                End If

                If (RecData(Idx + 1) And &H80) = &H0 Then
                Else
                    Codes.Add($"220-{j}")
                End If

                If (RecData(Idx + 0) And &H1) = &H0 Then
                Else
                    Codes.Add($"230-{j}")
                End If

                If (RecData(Idx + 0) And &H2) = &H0 Then
                Else
                    Codes.Add($"240-{j}")
                End If
            End If

            ' Idx advances even for a skipped RC, so later RCs keep their positions.
            Idx += 2
        Next
    End Sub

    ''' <summary>
    ''' No 1-4 selects bit pair (No - 1) * 2 of Data. Values 1 and 2 both read as fail, and 3 as not
    ''' present. Example: Data = &amp;H34 with No = 2 shifts to &amp;HD, whose low bits are 1, so
    ''' the result is fail. Data And 3 is always 0-3, so the lookup never misses.
    ''' </summary>
    Private Function STStatus(ByVal No As Integer, ByVal Data As Byte) As String
        ' String.Format inserts No into the status label.
        Dim ret As String = String.Format(My.Resources.LogMessages.F_Status, No)
        ' The dictionary is rebuilt on each call. Its keys cover every value a 2-bit field can
        ' hold.
        Dim dic As New Dictionary(Of Integer, String) From {
                {&H0, My.Resources.LogMessages.E_NORMAL},
                {&H1, My.Resources.LogMessages.E_FAIL},
                {&H2, My.Resources.LogMessages.E_FAIL},
                {&H3, My.Resources.LogMessages.E_NONE}
            }

        ' Data is ByVal, so the shift is local. For No above 4 the count reaches 8 or more, and VB
        ' masks a Byte shift count to its low three bits. So No 5 reads the same field as No 1.
        Data >>= (No - 1) * 2
        ' Data And &H3 is a Byte and widens to the Integer key.
        Return ret & dic(Data And &H3)
    End Function

    ''' <summary>
    ''' Same field decoding as STStatus, but with fixed position labels. A No outside 1-4 keeps the
    ''' PORT label.
    ''' </summary>
    Private Function CUStatus(ByVal No As Integer, ByVal Data As Byte) As String
        ' With no arguments, String.Format returns the resource text unchanged. The PORT text
        ' therefore must not contain brace placeholders.
        Dim ret As String = String.Format(My.Resources.LogMessages.F_Status_PORT)
        Dim dic As New Dictionary(Of Integer, String) From {
                {&H0, My.Resources.LogMessages.E_NORMAL},
                {&H1, My.Resources.LogMessages.E_FAIL},
                {&H2, My.Resources.LogMessages.E_FAIL},
                {&H3, My.Resources.LogMessages.E_NONE}
            }

        Select Case No
            Case 1
                ret = String.Format(My.Resources.LogMessages.F_Status_PORT)
            Case 2
                ret = String.Format(My.Resources.LogMessages.F_Status_STBD)
            Case 3
                ret = String.Format(My.Resources.LogMessages.F_Status_CP)
            Case 4
                ret = String.Format(My.Resources.LogMessages.F_Status_CS)
        End Select

        ' Example: byte 1 = &H80 with No 4 shifts to 2, which reads as fail for CS.
        Data >>= (No - 1) * 2
        Return ret & dic(Data And &H3)
    End Function

    ''' <summary>
    ''' (1)コントロールノードが「ACT-CU5~8」の場合には
    ''' [ACT-CUxx](xxは起動中のACTのノード番号)として扱う。
    ''' (2)コントロールノードが「CH-CU」の場合、
    ''' ACT-CU3(右レバー)が起動している場合には[ACT-CU6]として扱う。
    ''' ACT-CU3(右レバー)が起動していない場合には[ACT-CU8]として扱う。
    ''' </summary>
    Private Function ChangeCUNo(ByVal Node As Integer, ByVal Slot As Integer) As Integer
        ' Returns 0 for a Node other than 0, 5, 6 or 7, or for a slot outside 1-3.
        Dim CUNo As Integer = 0
        ' The parameter Node hides the class member of the same name, and callers pass
        ' ConnectNode. Each of the four nodes maps slots 1-3 to three of CU5-CU8 and leaves one
        ' out: 0 leaves out 5, 5 leaves out 8, 6 leaves out 6 and 7 leaves out 7. The one left out
        ' is the suffix Errors gives that node itself, so for these nodes sub-unit codes never
        ' share a suffix with the main-node codes.
        Select Case Node
            Case 0 'CH
                '[87]:ACT-CU1  [5]:ACT-CU6  [6]:ACT-CU7  [7]:ACT-CU8
                If Slot = 1 Then '[ACT-CU1]は[ACT-CU8]を示す
                    ' Example: under node 0, slot 1 reports as CU8, so its codes end in "-8".
                    CUNo = 8
                ElseIf Slot = 2 Then '[ACT-CU2]は[ACT-CU6]を示す
                    CUNo = 6
                ElseIf Slot = 3 Then '[ACT-CU3]は[ACT-CU7]を示す
                    CUNo = 7
                End If
            Case 5 'L-CH
                '[85]:ACT-CU1  [5]:ACT-CU6  [6]:ACT-CU7  [7]:ACT-CU8
                If Slot = 1 Then
                    CUNo = 5
                ElseIf Slot = 2 Then '[ACT-CU2]は[ACT-CU6]を示す('[5]
                    CUNo = 6
                ElseIf Slot = 3 Then '[ACT-CU3]は[ACT-CU7]を示す('[6]
                    CUNo = 7
                End If
            Case 6 'R-CH
                '[85]:ACT-CU1  [88]:ACT-CU5  [6]:ACT-CU7  [7]:ACT-CU8
                If Slot = 1 Then
                    CUNo = 5
                ElseIf Slot = 2 Then '[ACT-CU2]は[ACT-CU8]を示す('[88]
                    CUNo = 8
                ElseIf Slot = 3 Then '[ACT-CU3]は[ACT-CU7]を示す('[6]
                    CUNo = 7
                End If
            Case 7 'DCH
                '[85]:ACT-CU1  [88]:ACT-CU5  [89]:ACT-CU6  [7]:ACT-CU8
                If Slot = 1 Then
                    CUNo = 5
                ElseIf Slot = 2 Then '[ACT-CU2]は[ACT-CU8]を示す('[88]
                    CUNo = 8
                ElseIf Slot = 3 Then '[ACT-CU3]は[ACT-CU6]を示す('[89]
                    CUNo = 6
                End If
        End Select
        ' A result of 0 matches no Case in the absence tests, so that slot is decoded and its
        ' codes end in "-0".
        Return CUNo
    End Function
End Class
