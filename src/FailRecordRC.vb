''' <summary>
''' Decodes one fixed-layout record held in the inherited RecData buffer into a version string, a
''' serial string, lists of error codes and a table of readings. Analize must run first: it sets
''' Device, Version and Serial, then builds an error list for each sample block whose flag is set,
''' and Errors relies on Device already being assigned. ContentsTable later reads the same three
''' blocks (current, harf, one) and adds six rows of readings to the base table, showing "-"
''' wherever a block's flag is clear. The constructor sets the inherited REC_OFFSET to 0x20.
''' </summary>
Public Class FailRecordRC
    Inherits FailRecord

    ''' <summary>
    ''' REC_OFFSET of a CH record.
    ''' </summary>
    Private Const CH_ERRDETAIL_POINT As Integer = &H20

    ''' <summary>
    ''' These are byte offsets inside one sample block. Each two-byte reading spans its offset and
    ''' the next byte, and ContentsTable passes the byte at offset + 1 first.
    ''' </summary>
    Private Const OFFSET_CH_HISTORY_ERRDETAIL As Byte = &H0
    Private Const OFFSET_CH_HISTORY_LEFTLEVER0CHAD As Byte = &H4
    Private Const OFFSET_CH_HISTORY_LEFTLEVER1CHAD As Byte = &H6
    Private Const OFFSET_CH_HISTORY_RIGHTLEVER0CHAD As Byte = &H8
    Private Const OFFSET_CH_HISTORY_RIGHTLEVER1CHAD As Byte = &HA
    Private Const OFFSET_CH_HISTORY_POWERVOLTAD As Byte = &HC
    Private Const OFFSET_CH_HISTORY_RESERVE4 As Byte = &HE
    Private Const OFFSET_CH_HISTORY_IDLE As Byte = &HF
    Private Const OFFSET_CH_HISTORY_FREETHROTTLE As Byte = &H10
    Private Const OFFSET_CH_HISTORY_SYNCHRO As Byte = &H11
    Private Const OFFSET_CH_HISTORY_MULTIPLE As Byte = &H12
    Private Const OFFSET_CH_HISTORY_RESERVE5 As Byte = &H13
    Private Const OFFSET_CH_HISTORY_LED1 As Byte = &H18
    Private Const OFFSET_CH_HISTORY_LED2 As Byte = &H19
    Private Const OFFSET_CH_HISTORY_LED3 As Byte = &H1A
    Private Const OFFSET_CH_HISTORY_LED4 As Byte = &H1B
    Private Const OFFSET_CH_HISTORY_LED5 As Byte = &H1C
    Private Const OFFSET_CH_HISTORY_LED6 As Byte = &H1D
    Private Const OFFSET_CH_HISTORY_CONTROL As Byte = &H1E
    Private Const OFFSET_CH_HISTORY_RESERVE6 As Byte = &H1F

    ''' <summary>
    ''' This runs before Analize or ContentsTable can use the inherited offset, so every instance
    ''' starts with REC_OFFSET at 0x20.
    ''' </summary>
    Public Sub New()
        REC_OFFSET = CH_ERRDETAIL_POINT
    End Sub

    ''' <summary>
    ''' Analize sets this from the record. Errors passes it to AppInfo.SANo for the suffix of every
    ''' code, so it must be assigned before Errors runs.
    ''' </summary>
    Private _Device As Byte
    Public Property Device As Byte
        Get
            Return Me._Device
        End Get
        Set(value As Byte)
            Me._Device = value
        End Set
    End Property

    ''' <summary>
    ''' Takes the base table for scode and adds six rows, each with a header column and one column
    ''' per sample block. A block whose flag is clear shows "-" in its column.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property ContentsTable(scode As Integer) As DataTable
        Get
            Dim RetVal As DataTable = MyBase.ContentsTable(scode)
            ' RC is False when the AppInfo text for scode contains "FSR". Both right-lever rows
            ' then show "-" in every column, even for blocks whose flag is set.
            Dim RC As Boolean = (Not ModuleCommon.AppInfo(scode).Contains("FSR"))
            Dim Row As DataRow

            Row = RetVal.NewRow
            Row("header") = My.Resources.LogMessages.T_CH_Operation
            ' OperationStatus turns the control byte into text: 1 gives E_With, and any other
            ' value gives E_Without.
            Row("current") =
                If(CurrentFlag, OperationStatus(CurrentData(OFFSET_CH_HISTORY_CONTROL)),
                                "-")
            Row("harf") =
                If(PreHarfFlag, OperationStatus(PrevHarfData(OFFSET_CH_HISTORY_CONTROL)),
                                "-")
            Row("one") =
                If(PreOneFlag, OperationStatus(PrevOneData(OFFSET_CH_HISTORY_CONTROL)),
                               "-")
            RetVal.Rows.Add(Row)

            Row = RetVal.NewRow
            Row("header") = My.Resources.LogMessages.T_CH_Left0
            ' For left lever 0 the block's bytes at 0x05 and then 0x04 go to ValueString, and "V"
            ' is appended to the result.
            Row("current") =
                If(CurrentFlag, ValueString(CurrentData(OFFSET_CH_HISTORY_LEFTLEVER0CHAD + 1),
                                            CurrentData(OFFSET_CH_HISTORY_LEFTLEVER0CHAD)) & "V",
                                "-")
            Row("harf") =
                If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CH_HISTORY_LEFTLEVER0CHAD + 1),
                                            PrevHarfData(OFFSET_CH_HISTORY_LEFTLEVER0CHAD)) & "V",
                                "-")
            Row("one") =
                If(PreOneFlag, ValueString(PrevOneData(OFFSET_CH_HISTORY_LEFTLEVER0CHAD + 1),
                                           PrevOneData(OFFSET_CH_HISTORY_LEFTLEVER0CHAD)) & "V",
                               "-")
            RetVal.Rows.Add(Row)

            Row = RetVal.NewRow
            Row("header") = My.Resources.LogMessages.T_CH_Left1
            Row("current") =
                If(CurrentFlag, ValueString(CurrentData(OFFSET_CH_HISTORY_LEFTLEVER1CHAD + 1),
                                            CurrentData(OFFSET_CH_HISTORY_LEFTLEVER1CHAD)) & "V",
                                "-")
            Row("harf") =
                If(PreHarfFlag, ValueString(PrevHarfData(OFFSET_CH_HISTORY_LEFTLEVER1CHAD + 1),
                                            PrevHarfData(OFFSET_CH_HISTORY_LEFTLEVER1CHAD)) & "V",
                                "-")
            Row("one") =
                If(PreOneFlag, ValueString(PrevOneData(OFFSET_CH_HISTORY_LEFTLEVER1CHAD + 1),
                                           PrevOneData(OFFSET_CH_HISTORY_LEFTLEVER1CHAD)) & "V",
                               "-")
            RetVal.Rows.Add(Row)

            Row = RetVal.NewRow
            Row("header") = My.Resources.LogMessages.T_CH_Right0
            Row("current") =
                If(CurrentFlag And RC, ValueString(CurrentData(OFFSET_CH_HISTORY_RIGHTLEVER0CHAD + 1),
                                                   CurrentData(OFFSET_CH_HISTORY_RIGHTLEVER0CHAD)) & "V",
                                "-")
            Row("harf") =
                If(PreHarfFlag And RC, ValueString(PrevHarfData(OFFSET_CH_HISTORY_RIGHTLEVER0CHAD + 1),
                                                   PrevHarfData(OFFSET_CH_HISTORY_RIGHTLEVER0CHAD)) & "V",
                                "-")
            Row("one") =
                If(PreOneFlag And RC, ValueString(PrevOneData(OFFSET_CH_HISTORY_RIGHTLEVER0CHAD + 1),
                                                  PrevOneData(OFFSET_CH_HISTORY_RIGHTLEVER0CHAD)) & "V",
                            "-")
            RetVal.Rows.Add(Row)

            Row = RetVal.NewRow
            Row("header") = My.Resources.LogMessages.T_CH_Right1
            Row("current") =
                If(CurrentFlag And RC, ValueString(CurrentData(OFFSET_CH_HISTORY_RIGHTLEVER1CHAD + 1),
                                                   CurrentData(OFFSET_CH_HISTORY_RIGHTLEVER1CHAD)) & "V",
                                "-")
            Row("harf") =
                If(PreHarfFlag And RC, ValueString(PrevHarfData(OFFSET_CH_HISTORY_RIGHTLEVER1CHAD + 1),
                                                   PrevHarfData(OFFSET_CH_HISTORY_RIGHTLEVER1CHAD)) & "V",
                                "-")
            Row("one") =
                If(PreOneFlag And RC, ValueString(PrevOneData(OFFSET_CH_HISTORY_RIGHTLEVER1CHAD + 1),
                                                  PrevOneData(OFFSET_CH_HISTORY_RIGHTLEVER1CHAD)) & "V",
                            "-")
            RetVal.Rows.Add(Row)

            Row = RetVal.NewRow
            Row("header") = My.Resources.LogMessages.T_CH_Vol
            ' The supply reading is formatted by PowerString rather than ValueString, from the
            ' block's bytes at 0x0D and then 0x0C.
            Row("current") =
                If(CurrentFlag, PowerString(CurrentData(OFFSET_CH_HISTORY_POWERVOLTAD + 1),
                                            CurrentData(OFFSET_CH_HISTORY_POWERVOLTAD)) & "V",
                                "-")
            Row("harf") =
                If(PreHarfFlag, PowerString(PrevHarfData(OFFSET_CH_HISTORY_POWERVOLTAD + 1),
                                            PrevHarfData(OFFSET_CH_HISTORY_POWERVOLTAD)) & "V",
                                "-")
            Row("one") =
                If(PreOneFlag, PowerString(PrevOneData(OFFSET_CH_HISTORY_POWERVOLTAD + 1),
                                           PrevOneData(OFFSET_CH_HISTORY_POWERVOLTAD)) & "V",
                            "-")
            RetVal.Rows.Add(Row)

            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' The base Analize runs first, and its return value does not affect this result. Returns False
    ''' before Version, Serial or any error list is set when the version and serial bytes are all
    ''' 0xFF; otherwise it fills them and returns True.
    ''' </summary>
    Public Overrides Function Analize() As Boolean
        MyBase.Analize()

        ' Device is assigned before the early return below, so a rejected record still has its
        ' Device set.
        Me.Device = Me.RecData(OFFSET_CH_HISTORY_NODESA)

        ' All six bytes at 0xFF (two version bytes and four serial bytes) mark a record with no
        ' content.
        If (Me.RecData(OFFSET_CH_HISTORY_VERSION) = &HFF And
            Me.RecData(OFFSET_CH_HISTORY_VERSION + 1) = &HFF And
            Me.RecData(OFFSET_CH_HISTORY_SERIAL) = &HFF And
            Me.RecData(OFFSET_CH_HISTORY_SERIAL + 1) = &HFF And
            Me.RecData(OFFSET_CH_HISTORY_SERIAL + 2) = &HFF And
            Me.RecData(OFFSET_CH_HISTORY_SERIAL + 3) = &HFF) Then
            Return False
        End If

        ' Both version bytes at 0xFF, or both at 0x00, give "----". If the first byte's upper
        ' nibble is zero, that byte is ORed with 0x50: bytes 0x03, 0x12 give "5312". Otherwise
        ' both bytes are printed as hex, so 0xA1, 0x07 give "A107".
        If ((Me.RecData(OFFSET_CH_HISTORY_VERSION) = &HFF And
             Me.RecData(OFFSET_CH_HISTORY_VERSION + 1) = &HFF) Or
            (Me.RecData(OFFSET_CH_HISTORY_VERSION) = 0 And
             Me.RecData(OFFSET_CH_HISTORY_VERSION + 1) = 0)) Then
            Me.Version = "----"
        ElseIf (Me.RecData(OFFSET_CH_HISTORY_VERSION) And &HF0) = 0 Then
            Me.Version =
                (CInt(Me.RecData(OFFSET_CH_HISTORY_VERSION)) Or &H50).ToString("X2") &
                Me.RecData(OFFSET_CH_HISTORY_VERSION + 1).ToString("X2")
        Else
            Me.Version =
                Me.RecData(OFFSET_CH_HISTORY_VERSION).ToString("X2") &
                Me.RecData(OFFSET_CH_HISTORY_VERSION + 1).ToString("X2")
        End If

        Dim IsString As Boolean = True
        ' Every byte of the five-character serial prefix must be in 0x20-0x7E, or the prefix
        ' becomes "XXXXX".
        For i As Integer = OFFSET_CH_HISTORY_SERIALUPPER To OFFSET_CH_HISTORY_SERIALUPPER + 4
            If Me.RecData(i) < &H20 Or Me.RecData(i) > &H7E Then
                IsString = False
                Exit For
            End If
        Next

        If IsString Then
            ' The five checked bytes are decoded with the shift_jis code page to form the serial
            ' prefix.
            Me.Serial =
                System.Text.Encoding.GetEncoding("shift_jis").GetString(
                    New Byte() {Me.RecData(OFFSET_CH_HISTORY_SERIALUPPER),
                                Me.RecData(OFFSET_CH_HISTORY_SERIALUPPER + 1),
                                Me.RecData(OFFSET_CH_HISTORY_SERIALUPPER + 2),
                                Me.RecData(OFFSET_CH_HISTORY_SERIALUPPER + 3),
                                Me.RecData(OFFSET_CH_HISTORY_SERIALUPPER + 4)})
        Else
            Me.Serial = "XXXXX"
        End If

        ' All four number bytes at 0xFF give the suffix "-XXX". This is reached only when a
        ' version byte differs from 0xFF, because the all-0xFF case already returned.
        If Me.RecData(OFFSET_CH_HISTORY_SERIAL) = &HFF And
           Me.RecData(OFFSET_CH_HISTORY_SERIAL + 1) = &HFF And
           Me.RecData(OFFSET_CH_HISTORY_SERIAL + 2) = &HFF And
           Me.RecData(OFFSET_CH_HISTORY_SERIAL + 3) = &HFF Then
            Me.Serial += "-XXX"
        Else
            ' The four bytes are joined lowest-offset-first into a Long: 0x39, 0x30, 0x00, 0x00
            ' give 0x3039 = 12345, so the suffix is "-12345". The "000" format pads to at least
            ' three digits, so 7 becomes "-007".
            Dim Number As Long = Me.RecData(OFFSET_CH_HISTORY_SERIAL + 3)
            Number = (Number << 8) + Me.RecData(OFFSET_CH_HISTORY_SERIAL + 2)
            Number = (Number << 8) + Me.RecData(OFFSET_CH_HISTORY_SERIAL + 1)
            Number = (Number << 8) + Me.RecData(OFFSET_CH_HISTORY_SERIAL)
            Me.Serial = Me.Serial & "-" & Number.ToString("000")
        End If

        ' Block start offsets are DataSize, 2 × DataSize and 3 × DataSize into RecData. With a
        ' DataSize of 0x20, for example, the blocks are read at 0x20, 0x40 and 0x60.
        If Me.CurrentFlag Then
            Me.CurrentErrors = Errors(Me.DataSize)
        End If
        If Me.PreHarfFlag Then
            Me.PreHarfErrors = Errors(Me.DataSize * 2)
        End If
        If Me.PreOneFlag Then
            Me.PreOneErrors = Errors(Me.DataSize * 3)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Checks the bytes of one block starting at Idx and returns the code list after passing it
    ''' through LogTools.ConvertErrorCode. Each code is a three-digit prefix, a hyphen and SN, the
    ''' SANo value for Device minus 3, so SANo 5 gives "110-2". Checks run in a fixed order, and
    ''' several can match.
    ''' </summary>
    Private Function Errors(ByVal Idx As Integer) As List(Of String)
        Dim RetVal As New List(Of String)
        Dim SN As Integer = ModuleCommon.AppInfo.SANo(Me.Device) - 3

        ' A code is added only when bits 5–6 of byte 2 are 01 or 10, not 00 or 11. The control
        ' byte then picks 010 when it equals 1 and 020 for any other value.
        If (Me.RecData(Idx + 2) And &H60) = &H20 Or
                (Me.RecData(Idx + 2) And &H60) = &H40 Then
            If Me.RecData(Idx + OFFSET_CH_HISTORY_CONTROL) = 1 Then
                RetVal.Add("010-" & SN)
            Else
                RetVal.Add("020-" & SN)
            End If
        End If

        ' Only the low six bits of the detail byte are compared, so the top two bits never matter:
        ' 0x82 masks to 0x02 and gives 110. The three values differ, so at most one of 110, 120
        ' and 130 is added.
        If (Me.RecData(Idx + OFFSET_CH_HISTORY_ERRDETAIL) And &H3F) = &H10 Or
                (Me.RecData(Idx + OFFSET_CH_HISTORY_ERRDETAIL) And &H3F) = &H2 Then
            RetVal.Add("110-" & SN)
        End If

        If (Me.RecData(Idx + OFFSET_CH_HISTORY_ERRDETAIL) And &H3F) = &H12 Then
            RetVal.Add("120-" & SN)
        End If

        If (Me.RecData(Idx + OFFSET_CH_HISTORY_ERRDETAIL) And &H3F) = &H1B Then
            RetVal.Add("130-" & SN)
        End If

        ' Byte 1 uses the same mask and values as byte 0 but gives 140, 150 or 160.
        If (Me.RecData(Idx + 1) And &H3F) = &H10 Or
                (Me.RecData(Idx + 1) And &H3F) = &H2 Then
            RetVal.Add("140-" & SN)
        End If

        If (Me.RecData(Idx + 1) And &H3F) = &H12 Then
            RetVal.Add("150-" & SN)
        End If

        If (Me.RecData(Idx + 1) And &H3F) = &H1B Then
            RetVal.Add("160-" & SN)
        End If

        ' The low three bits must equal exactly 4 or 2. A value of 6, with both bits set, gives
        ' neither 060 nor 070.
        If (Me.RecData(Idx + 2) And &H7) = &H4 Then
            RetVal.Add("060-" & SN)
        End If

        If (Me.RecData(Idx + 2) And &H7) = &H2 Then
            RetVal.Add("070-" & SN)
        End If

        ' Byte 3 is a set of bits: bits 3, 4, 0, 1, 2 and 7 each add their own code independently,
        ' so 0x09 gives 190 and then 220.
        If (Me.RecData(Idx + 3) And &H8) = &H8 Then
            RetVal.Add("190-" & SN)
        End If

        If (Me.RecData(Idx + 3) And &H10) = &H10 Then
            RetVal.Add("210-" & SN)
        End If

        If (Me.RecData(Idx + 3) And &H1) = &H1 Then
            RetVal.Add("220-" & SN)
        End If

        If (Me.RecData(Idx + 3) And &H2) = &H2 Then
            RetVal.Add("230-" & SN)
        End If

        If (Me.RecData(Idx + 3) And &H4) = &H4 Then
            RetVal.Add("240-" & SN)
        End If

        If (Me.RecData(Idx + 3) And &H80) = &H80 Then
            RetVal.Add("450-" & SN)
        End If

        Return LogTools.Instance.ConvertErrorCode(RetVal)
    End Function

    ''' <summary>
    ''' Only the value 1 counts as E_With, which is the same test Errors uses to choose 010 over
    ''' 020.
    ''' </summary>
    Private Function OperationStatus(ByVal Data As Byte) As String
        If Data = 1 Then
            Return My.Resources.LogMessages.E_With
        Else
            Return My.Resources.LogMessages.E_Without
        End If
    End Function

End Class
