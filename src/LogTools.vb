' Decodes and edits a small configuration block held as a dictionary from byte index to byte, for
' four layouts picked by SysCode, and translates error codes through a text file. The table form
' of AnalizeConfig walks every member of the enum for the current layout. For each member it takes
' the raw field from the per-layout AnalizeConfig variant, a caption from ConfigTitle, and a
' display label found by matching the raw number against the ConfigDataList table. The SetConfig
' variants are the write side: each one copies the block and overwrites one field, using the same
' byte and mask as the matching reader, so an in-range value written and then read back comes out
' unchanged. The error-code table is loaded once into the single instance reached through Instance
' and is applied by ConvertErrorCode.
Imports System.Windows.Forms
Imports System.IO
Imports System.Text
Imports SeldeZa.My.Resources
''' <summary>
''' Every member except ConvertErrorCode is Shared and works only on its arguments, so decoding,
''' labelling and editing need no instance. Only the error-code table lives on the single private
''' instance.
''' </summary>
Public Class LogTools
    ''' <summary>
    ''' The one instance, built by the field initializer; because the constructor is private, no
    ''' other code can make a second one.
    ''' </summary>
    Private Shared _Instance As New LogTools()

    ''' <summary>
    ''' Maps an error code key to its replacement text, as read from ErrorCode.txt. It is filled
    ''' once in the constructor and only read afterwards.
    ''' </summary>
    Private _ErrorCodes As Dictionary(Of String, String)

    ''' <summary>
    ''' Loads the error-code table when the instance is built, so the file is read once and later
    ''' changes to it are not picked up.
    ''' </summary>
    Private Sub New()
        _ErrorCodes = ReadErrorCodes()
    End Sub

    Public Shared ReadOnly Property Instance As LogTools
        Get
            ' The field is already set by its initializer, so this branch only builds an instance
            ' if the shared field is Nothing at the time of the call.
            If (_Instance Is Nothing) Then
                _Instance = New LogTools()
            End If
            Return _Instance
        End Get
    End Property

    ''' <summary>
    ''' Builds a display table with one row per field of the layout chosen by SysCode. Each row
    ''' carries the caption, the raw number pulled from Config, and the label that number maps to.
    ''' The returned table has the three columns in every case, but it has no rows when SysCode is
    ''' anything other than 5, 6, 7 or 8.
    ''' </summary>
    Public Shared Function AnalizeConfig(ByVal Config As Dictionary(Of Integer, Byte)) As DataTable
        ' Columns added by name alone are String-typed, so "raw" holds the text of the decoded
        ' integer rather than the integer itself.
        Dim res As New DataTable
        res.Columns.Add("item")
        res.Columns.Add("raw")
        res.Columns.Add("value")

        ' Each SysCode value selects its own enum, decoder, caption and value-table set. The four
        ' branches differ only in which of those they call, so a new layout needs a branch of the
        ' same shape.
        If SysCode = 5 Then
            ' [Enum].GetValues returns the members sorted by value, so the rows appear in the
            ' order of the numbers in the enum declaration, not the order of the Select Case arms.
            For Each Item As ConfigType_4XG In [Enum].GetValues(GetType(ConfigType_4XG))
                Dim row As DataRow = res.NewRow
                row("item") = ConfigTitle(Item)
                ' This decodes just one field per call, so the whole block is indexed again for
                ' every row. Config must hold every byte index the layout reads, or the lookup
                ' throws KeyNotFoundException.
                row("raw") = AnalizeConfig(Config, Item)
                Dim vList As List(Of KeyValuePair(Of Integer, String)) = ConfigDataList(Item)
                ' row("raw") comes back as text because of the String column, so this equality
                ' relies on VB converting it back to a number. For example, raw 3 is stored as "3"
                ' and matches the entry with key 3. FindIndex returns the first matching entry, so
                ' the list order decides which label wins if a key ever appeared twice.
                Dim vIndex As Integer = vList.FindIndex(Function(kvp As KeyValuePair(Of Integer, String)) kvp.Key = row("raw"))
                ' A raw value with no entry in the list shows as "-". For example, a two-bit field
                ' holding 3 whose list only has keys 0 to 2 gets "-" instead of a label.
                row("value") = If(vIndex = -1, "-", vList(vIndex).Value)
                res.Rows.Add(row)
            Next
        ElseIf SysCode = 6 Then
            ' This is the same row-building loop for the SysCode 6 layout, which uses the _5XG
            ' enum and its helper functions.
            For Each Item As ConfigType_5XG In [Enum].GetValues(GetType(ConfigType_5XG))
                Dim row As DataRow = res.NewRow
                row("item") = ConfigTitle_5XG(Item)
                row("raw") = AnalizeConfig_5XG(Config, Item)
                Dim vList As List(Of KeyValuePair(Of Integer, String)) = ConfigDataList_5XG(Item)
                Dim vIndex As Integer = vList.FindIndex(Function(kvp As KeyValuePair(Of Integer, String)) kvp.Key = row("raw"))
                row("value") = If(vIndex = -1, "-", vList(vIndex).Value)
                res.Rows.Add(row)
            Next
        ElseIf SysCode = 7 Then
            ' This is the same row-building loop for the SysCode 7 layout, which uses the _6XG
            ' enum and its helper functions.
            For Each Item As ConfigType_6XG In [Enum].GetValues(GetType(ConfigType_6XG))
                Dim row As DataRow = res.NewRow
                row("item") = ConfigTitle_6XG(Item)
                row("raw") = AnalizeConfig_6XG(Config, Item)
                Dim vList As List(Of KeyValuePair(Of Integer, String)) = ConfigDataList_6XG(Item)
                Dim vIndex As Integer = vList.FindIndex(Function(kvp As KeyValuePair(Of Integer, String)) kvp.Key = row("raw"))
                row("value") = If(vIndex = -1, "-", vList(vIndex).Value)
                res.Rows.Add(row)
            Next
        ElseIf SysCode = 8 Then
            ' This is the same row-building loop for the SysCode 8 layout, which uses the _7XG
            ' enum and its helper functions.
            For Each Item As ConfigType_7XG In [Enum].GetValues(GetType(ConfigType_7XG))
                Dim row As DataRow = res.NewRow
                row("item") = ConfigTitle_7XG(Item)
                row("raw") = AnalizeConfig_7XG(Config, Item)
                Dim vList As List(Of KeyValuePair(Of Integer, String)) = ConfigDataList_7XG(Item)
                Dim vIndex As Integer = vList.FindIndex(Function(kvp As KeyValuePair(Of Integer, String)) kvp.Key = row("raw"))
                row("value") = If(vIndex = -1, "-", vList(vIndex).Value)
                res.Rows.Add(row)
            Next
        End If
        Return res
    End Function

    ''' <summary>
    ''' Pulls one field out of the block for the _4XG layout by masking a byte and shifting the
    ''' field down to bit 0. Byte 0 holds ShiftPose in bits 2-1 and ShiftDirect in bit 0. Byte 1
    ''' holds single flag bits 7 to 3 and BackingStroke in bits 1-0. Byte 2 holds two four-bit shift
    ''' fields, and byte 3 is OngoingThrottleStroke. A Type that matches no arm returns 0.
    ''' </summary>
    Public Shared Function AnalizeConfig(ByVal Config As Dictionary(Of Integer, Byte), ByVal Type As ConfigType_4XG) As Integer
        Dim value As Integer = 0
        Select Case Type
            Case ConfigType_4XG.ShiftPose
                ' Mask, then shift down. For example, Config(0) = &H6B (0110 1011) And &H6 gives
                ' 2, and shifting right by 1 gives 1, the second ShiftPose entry.
                value = (Config(0) And &H6) >> 1
            Case ConfigType_4XG.ShiftDirect
                value = Config(0) And &H1
            Case ConfigType_4XG.ThrottleReady
                value = (Config(1) And &H80) >> 7
            Case ConfigType_4XG.BackingThrottle
                value = (Config(1) And &H40) >> 6
            Case ConfigType_4XG.OngoingThrottle
                value = (Config(1) And &H20) >> 5
            Case ConfigType_4XG.ThrottleDirect
                value = (Config(1) And &H10) >> 4
            Case ConfigType_4XG.Engine34
                value = (Config(1) And &H8) >> 3
            Case ConfigType_4XG.BackingStroke
                ' This is a two-bit field with no shift, so the result is 0 to 3.
                value = Config(1) And &H3
            Case ConfigType_4XG.BackingShift
                ' Shifting a Byte right by 4 drops the low nibble, so no mask is needed. For
                ' example, &H5A gives 5, the same result the _6XG reader gets with its explicit
                ' &HF0 mask.
                value = Config(2) >> 4
            Case ConfigType_4XG.OngoingShift
                value = Config(2) And &HF
            Case ConfigType_4XG.OngoingThrottleStroke
                ' The whole byte is the value, from 0 to 255. Only some of those numbers have
                ' labels in ConfigDataList.
                value = Config(3)
        End Select
        Return value
    End Function

    ''' <summary>
    ''' Decodes one field of the _5XG layout. Byte 0 carries three flag bits (7, 6, 5) and ShiftPose
    ''' in bits 2-1. Byte 1 has the same flag and BackingStroke positions as _4XG except bit 4,
    ''' which this layout does not read. Byte 2 bits 5-0 hold OngoingVoltOut, and byte 3 splits into
    ''' OngoingPwmOut in bits 7-5 and OngoingAmpOut in bits 4-0. An unmatched Type returns 0.
    ''' </summary>
    Public Shared Function AnalizeConfig_5XG(ByVal Config As Dictionary(Of Integer, Byte), ByVal Type As ConfigType_5XG) As Integer
        Dim value As Integer = 0
        Select Case Type
            Case ConfigType_5XG.Ivs
                value = (Config(0) And &H80) >> 7
            Case ConfigType_5XG.NeutralSignal
                value = (Config(0) And &H40) >> 6
            Case ConfigType_5XG.ShiftFeedback
                value = (Config(0) And &H20) >> 5
            Case ConfigType_5XG.ShiftPose
                value = (Config(0) And &H6) >> 1
            Case ConfigType_5XG.ThrottleReady
                value = (Config(1) And &H80) >> 7
            Case ConfigType_5XG.BackingThrottle
                value = (Config(1) And &H40) >> 6
            Case ConfigType_5XG.OngoingThrottle
                value = (Config(1) And &H20) >> 5
            Case ConfigType_5XG.Engine34
                value = (Config(1) And &H8) >> 3
            Case ConfigType_5XG.BackingStroke
                value = Config(1) And &H3
            Case ConfigType_5XG.OngoingVoltOut
                ' This is a six-bit field (0 to 63), but the label table covers only 0 to 31, so
                ' higher values show as "-".
                value = Config(2) And &H3F
            Case ConfigType_5XG.OngoingPwmOut
                ' The top three bits give 0 to 7. For example, &HA7 (1010 0111) And &HE0 is &HA0,
                ' and shifting right by 5 gives 5, which has no entry in the four-item PWM table.
                value = (Config(3) And &HE0) >> 5
            Case ConfigType_5XG.OngoingAmpOut
                ' The low five bits give 0 to 31. For example, &HA7 gives 7, labelled "Lo:3.5mA /
                ' Hi:20.0mA".
                value = Config(3) And &H1F
        End Select
        Return value
    End Function

    ''' <summary>
    ''' Decodes one field of the _6XG layout, which reads five bytes (indexes 0 to 4). Bytes 0 and 1
    ''' match _4XG except that bit 4 of byte 1 is not read. Byte 2 holds the two four-bit shift
    ''' fields, byte 3 bits 5-0 hold OngoingVoltOut, and byte 4 holds the PWM and current fields. An
    ''' unmatched Type returns 0.
    ''' </summary>
    Public Shared Function AnalizeConfig_6XG(ByVal Config As Dictionary(Of Integer, Byte), ByVal Type As ConfigType_6XG) As Integer
        Dim value As Integer = 0
        Select Case Type
            Case ConfigType_6XG.ShiftPose
                value = (Config(0) And &H6) >> 1
            Case ConfigType_6XG.ShiftDirect
                value = Config(0) And &H1
            Case ConfigType_6XG.ThrottleReady
                value = (Config(1) And &H80) >> 7
            Case ConfigType_6XG.BackingThrottle
                value = (Config(1) And &H40) >> 6
            Case ConfigType_6XG.OngoingThrottle
                value = (Config(1) And &H20) >> 5
            Case ConfigType_6XG.Engine34
                value = (Config(1) And &H8) >> 3
            Case ConfigType_6XG.BackingStroke
                value = Config(1) And &H3
            Case ConfigType_6XG.BackingShift
                ' This gives the upper nibble, 0 to 15. The table labels 0 to 7 always and 8 only
                ' when bit 3 of AppInfo.ProcessingFlag is set.
                value = (Config(2) And &HF0) >> 4
            Case ConfigType_6XG.OngoingShift
                value = Config(2) And &HF
            Case ConfigType_6XG.OngoingVoltOut
                ' This is the same six-bit field as in _5XG, moved to byte 3 because byte 2 holds
                ' the shift nibbles here.
                value = Config(3) And &H3F
            Case ConfigType_6XG.OngoingPwmOut
                ' The PWM and current fields sit in byte 4 for this layout instead of byte 3.
                value = (Config(4) And &HE0) >> 5
            Case ConfigType_6XG.OngoingAmpOut
                value = Config(4) And &H1F
        End Select
        Return value
    End Function

    ''' <summary>
    ''' Decodes one field of the _7XG layout, which reads three bytes. Byte 0 carries NeutralSignal,
    ''' ShiftFeedback and ShiftPose at the _5XG positions, byte 1 matches _4XG, and byte 2 is the
    ''' whole OngoingThrottleStroke value. An unmatched Type returns 0.
    ''' </summary>
    Public Shared Function AnalizeConfig_7XG(ByVal Config As Dictionary(Of Integer, Byte), ByVal Type As ConfigType_7XG) As Integer
        Dim value As Integer = 0
        Select Case Type
            Case ConfigType_7XG.NeutralSignal
                value = (Config(0) And &H40) >> 6
            Case ConfigType_7XG.ShiftFeedback
                value = (Config(0) And &H20) >> 5
            Case ConfigType_7XG.ShiftPose
                value = (Config(0) And &H6) >> 1
            Case ConfigType_7XG.ThrottleReady
                value = (Config(1) And &H80) >> 7
            Case ConfigType_7XG.BackingThrottle
                value = (Config(1) And &H40) >> 6
            Case ConfigType_7XG.OngoingThrottle
                value = (Config(1) And &H20) >> 5
            Case ConfigType_7XG.ThrottleDirect
                value = (Config(1) And &H10) >> 4
            Case ConfigType_7XG.Engine34
                value = (Config(1) And &H8) >> 3
            Case ConfigType_7XG.BackingStroke
                value = Config(1) And &H3
            Case ConfigType_7XG.OngoingThrottleStroke
                ' This uses the whole of byte 2, where _4XG uses byte 3 for the same field.
                value = Config(2)
        End Select
        Return value
    End Function

    ''' <summary>
    ''' Returns the caption for a _4XG field from the LogMessages resources, so the text follows the
    ''' resource culture. A Type without an arm gives an empty string.
    ''' </summary>
    Public Shared Function ConfigTitle(ByVal Type As ConfigType_4XG) As String
        Dim value As String = ""
        Select Case Type
            Case ConfigType_4XG.ShiftPose
                value = LogMessages.C_ShiftPose
            Case ConfigType_4XG.ShiftDirect
                value = LogMessages.C_ShiftDirect
            Case ConfigType_4XG.ThrottleReady
                value = LogMessages.C_TReady
            Case ConfigType_4XG.BackingThrottle
                value = LogMessages.C_BackingT
            Case ConfigType_4XG.OngoingThrottle
                value = LogMessages.C_OngoingT
            Case ConfigType_4XG.ThrottleDirect
                value = LogMessages.C_TDirect
            Case ConfigType_4XG.Engine34
                value = LogMessages.C_Engine34
            Case ConfigType_4XG.BackingStroke
                value = LogMessages.C_BackingS
            Case ConfigType_4XG.BackingShift
                value = LogMessages.C_BackingSS
            Case ConfigType_4XG.OngoingShift
                value = LogMessages.C_OngoingSS
            Case ConfigType_4XG.OngoingThrottleStroke
                value = LogMessages.C_OngoingTS
        End Select
        Return value
    End Function

    ''' <summary>
    ''' This is the caption lookup for the _5XG fields. Captions with the same name use the same
    ''' resource string as in the other layouts.
    ''' </summary>
    Public Shared Function ConfigTitle_5XG(ByVal Type As ConfigType_5XG) As String
        Dim value As String = ""
        Select Case Type
            Case ConfigType_5XG.Ivs
                value = LogMessages.C_IVS
            Case ConfigType_5XG.NeutralSignal
                value = LogMessages.C_NeutralSignal
            Case ConfigType_5XG.ShiftFeedback
                value = LogMessages.C_ShiftFeedback
            Case ConfigType_5XG.ShiftPose
                value = LogMessages.C_ShiftPose
            Case ConfigType_5XG.ThrottleReady
                value = LogMessages.C_TReady
            Case ConfigType_5XG.BackingThrottle
                value = LogMessages.C_BackingT
            Case ConfigType_5XG.OngoingThrottle
                value = LogMessages.C_OngoingT
            Case ConfigType_5XG.Engine34
                value = LogMessages.C_Engine34
            Case ConfigType_5XG.BackingStroke
                value = LogMessages.C_BackingS
            Case ConfigType_5XG.OngoingVoltOut
                value = LogMessages.C_OngoingVoltOut
            Case ConfigType_5XG.OngoingPwmOut
                value = LogMessages.C_OngoingPwmOut
            Case ConfigType_5XG.OngoingAmpOut
                value = LogMessages.C_OngoingAmpOut
        End Select
        Return value
    End Function

    ''' <summary>
    ''' This is the caption lookup for the _6XG fields.
    ''' </summary>
    Public Shared Function ConfigTitle_6XG(ByVal Type As ConfigType_6XG) As String
        Dim value As String = ""
        Select Case Type
            Case ConfigType_6XG.ShiftPose
                value = LogMessages.C_ShiftPose
            Case ConfigType_6XG.ShiftDirect
                value = LogMessages.C_ShiftDirect
            Case ConfigType_6XG.ThrottleReady
                value = LogMessages.C_TReady
            Case ConfigType_6XG.BackingThrottle
                value = LogMessages.C_BackingT
            Case ConfigType_6XG.OngoingThrottle
                value = LogMessages.C_OngoingT
            Case ConfigType_6XG.Engine34
                value = LogMessages.C_Engine34
            Case ConfigType_6XG.BackingStroke
                value = LogMessages.C_BackingS
            Case ConfigType_6XG.BackingShift
                value = LogMessages.C_BackingSS
            Case ConfigType_6XG.OngoingShift
                value = LogMessages.C_OngoingSS
            Case ConfigType_6XG.OngoingVoltOut
                value = LogMessages.C_OngoingVoltOut
            Case ConfigType_6XG.OngoingPwmOut
                value = LogMessages.C_OngoingPwmOut
            Case ConfigType_6XG.OngoingAmpOut
                value = LogMessages.C_OngoingAmpOut
        End Select
        Return value
    End Function

    ''' <summary>
    ''' This is the caption lookup for the _7XG fields.
    ''' </summary>
    Public Shared Function ConfigTitle_7XG(ByVal Type As ConfigType_7XG) As String
        Dim value As String = ""
        Select Case Type
            Case ConfigType_7XG.NeutralSignal
                value = LogMessages.C_NeutralSignal
            Case ConfigType_7XG.ShiftFeedback
                value = LogMessages.C_ShiftFeedback
            Case ConfigType_7XG.ShiftPose
                value = LogMessages.C_ShiftPose
            Case ConfigType_7XG.ThrottleReady
                value = LogMessages.C_TReady
            Case ConfigType_7XG.BackingThrottle
                value = LogMessages.C_BackingT
            Case ConfigType_7XG.OngoingThrottle
                value = LogMessages.C_OngoingT
            Case ConfigType_7XG.ThrottleDirect
                value = LogMessages.C_TDirect
            Case ConfigType_7XG.Engine34
                value = LogMessages.C_Engine34
            Case ConfigType_7XG.BackingStroke
                value = LogMessages.C_BackingS
            Case ConfigType_7XG.OngoingThrottleStroke
                value = LogMessages.C_OngoingTS
        End Select
        Return value
    End Function

    ''' <summary>
    ''' Builds a new list on every call that pairs each raw field value with its display label for
    ''' one _4XG field. The list order is the display order and need not follow key order. Keys
    ''' missing from a list make AnalizeConfig show "-". A Type without an arm returns an empty
    ''' list, which also leads to "-".
    ''' </summary>
    Public Shared Function ConfigDataList(ByVal Type As ConfigType_4XG) As List(Of KeyValuePair(Of Integer, String))
        Dim value As New List(Of KeyValuePair(Of Integer, String))
        Select Case Type
            Case ConfigType_4XG.ShiftPose
                ' CV_Sec is a format string that receives the number. Raw values 0 to 3 map to 0,
                ' 2, 4 and 6 in steps of two.
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_Sec, "0")))
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_Sec, "2")))
                value.Add(New KeyValuePair(Of Integer, String)(2, String.Format(LogMessages.CV_Sec, "4")))
                value.Add(New KeyValuePair(Of Integer, String)(3, String.Format(LogMessages.CV_Sec, "6")))
            Case ConfigType_4XG.ShiftDirect
                ' These labels are fixed text and do not come from the resources, so they are not
                ' localized.
                value.Add(New KeyValuePair(Of Integer, String)(0, "PULL"))
                value.Add(New KeyValuePair(Of Integer, String)(1, "PUSH"))
            Case ConfigType_4XG.ThrottleReady
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_Sec, "0")))
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_Sec, "1")))
            Case ConfigType_4XG.BackingThrottle
                ' In this layout BackingThrottle uses the Nonlinear1/Nonlinear2 pair. The _5XG and
                ' _6XG tables use Linear/Nonlinear for the same field instead.
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_Nonlinear1))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Nonlinear2))
            Case ConfigType_4XG.OngoingThrottle
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_Linear))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Nonlinear))
            Case ConfigType_4XG.ThrottleDirect
                value.Add(New KeyValuePair(Of Integer, String)(0, "PULL"))
                value.Add(New KeyValuePair(Of Integer, String)(1, "PUSH"))
            Case ConfigType_4XG.Engine34
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_LeftRightShift))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Lever))
            ' The two-bit field can hold 3, but only 0 to 2 have labels here. In this layout the
            ' step rises with the raw value, while the other layouts map 1 to 60 and 0 to 100.
            Case ConfigType_4XG.BackingStroke
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_Percent, "60")))
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_Percent, "80")))
                value.Add(New KeyValuePair(Of Integer, String)(2, String.Format(LogMessages.CV_Percent, "100")))

            ' Key 0 is placed between 5 and 6, so the labels run 24 to 38 mm in display order
            ' while raw 0 means 34. For example, Config(2) = &H05 decodes BackingShift 0, which
            ' shows 34, and OngoingShift 5, which shows 32.
            Case ConfigType_4XG.BackingShift
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_mm, "24")))
                value.Add(New KeyValuePair(Of Integer, String)(2, String.Format(LogMessages.CV_mm, "26")))
                value.Add(New KeyValuePair(Of Integer, String)(3, String.Format(LogMessages.CV_mm, "28")))
                value.Add(New KeyValuePair(Of Integer, String)(4, String.Format(LogMessages.CV_mm, "30")))
                value.Add(New KeyValuePair(Of Integer, String)(5, String.Format(LogMessages.CV_mm, "32")))
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_mm, "34")))
                value.Add(New KeyValuePair(Of Integer, String)(6, String.Format(LogMessages.CV_mm, "36")))
                value.Add(New KeyValuePair(Of Integer, String)(7, String.Format(LogMessages.CV_mm, "38")))
            ' This uses the same key-to-label order as BackingShift, applied to the low nibble of
            ' byte 2.
            Case ConfigType_4XG.OngoingShift
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_mm, "24")))
                value.Add(New KeyValuePair(Of Integer, String)(2, String.Format(LogMessages.CV_mm, "26")))
                value.Add(New KeyValuePair(Of Integer, String)(3, String.Format(LogMessages.CV_mm, "28")))
                value.Add(New KeyValuePair(Of Integer, String)(4, String.Format(LogMessages.CV_mm, "30")))
                value.Add(New KeyValuePair(Of Integer, String)(5, String.Format(LogMessages.CV_mm, "32")))
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_mm, "34")))
                value.Add(New KeyValuePair(Of Integer, String)(6, String.Format(LogMessages.CV_mm, "36")))
                value.Add(New KeyValuePair(Of Integer, String)(7, String.Format(LogMessages.CV_mm, "38")))
            ' For raw 0 to 23 the label is 64.0 minus 1.5 per step; for example, raw 10 gives 64.0
            ' - 15.0 = 49.0. Raw 26 to 32 count up from 65.5 at 32 in steps of 1.5, and raw 25 is
            ' 78.5. Raw 24 and anything above 32 have no entry here.
            Case ConfigType_4XG.OngoingThrottleStroke
                value.Add(New KeyValuePair(Of Integer, String)(23, String.Format(LogMessages.CV_mm, "29.5")))
                value.Add(New KeyValuePair(Of Integer, String)(22, String.Format(LogMessages.CV_mm, "31.0")))
                value.Add(New KeyValuePair(Of Integer, String)(21, String.Format(LogMessages.CV_mm, "32.5")))
                value.Add(New KeyValuePair(Of Integer, String)(20, String.Format(LogMessages.CV_mm, "34.0")))
                value.Add(New KeyValuePair(Of Integer, String)(19, String.Format(LogMessages.CV_mm, "35.5")))
                value.Add(New KeyValuePair(Of Integer, String)(18, String.Format(LogMessages.CV_mm, "37.0")))
                value.Add(New KeyValuePair(Of Integer, String)(17, String.Format(LogMessages.CV_mm, "38.5")))
                value.Add(New KeyValuePair(Of Integer, String)(16, String.Format(LogMessages.CV_mm, "40.0")))
                value.Add(New KeyValuePair(Of Integer, String)(15, String.Format(LogMessages.CV_mm, "41.5")))
                value.Add(New KeyValuePair(Of Integer, String)(14, String.Format(LogMessages.CV_mm, "43.0")))
                value.Add(New KeyValuePair(Of Integer, String)(13, String.Format(LogMessages.CV_mm, "44.5")))
                value.Add(New KeyValuePair(Of Integer, String)(12, String.Format(LogMessages.CV_mm, "46.0")))
                value.Add(New KeyValuePair(Of Integer, String)(11, String.Format(LogMessages.CV_mm, "47.5")))
                value.Add(New KeyValuePair(Of Integer, String)(10, String.Format(LogMessages.CV_mm, "49.0")))
                value.Add(New KeyValuePair(Of Integer, String)(9, String.Format(LogMessages.CV_mm, "50.5")))
                value.Add(New KeyValuePair(Of Integer, String)(8, String.Format(LogMessages.CV_mm, "52.0")))
                value.Add(New KeyValuePair(Of Integer, String)(7, String.Format(LogMessages.CV_mm, "53.5")))
                value.Add(New KeyValuePair(Of Integer, String)(6, String.Format(LogMessages.CV_mm, "55.0")))
                value.Add(New KeyValuePair(Of Integer, String)(5, String.Format(LogMessages.CV_mm, "56.5")))
                value.Add(New KeyValuePair(Of Integer, String)(4, String.Format(LogMessages.CV_mm, "58.0")))
                value.Add(New KeyValuePair(Of Integer, String)(3, String.Format(LogMessages.CV_mm, "59.5")))
                value.Add(New KeyValuePair(Of Integer, String)(2, String.Format(LogMessages.CV_mm, "61.0")))
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_mm, "62.5")))
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_mm, "64.0")))
                value.Add(New KeyValuePair(Of Integer, String)(32, String.Format(LogMessages.CV_mm, "65.5")))
                value.Add(New KeyValuePair(Of Integer, String)(31, String.Format(LogMessages.CV_mm, "67.0")))
                value.Add(New KeyValuePair(Of Integer, String)(30, String.Format(LogMessages.CV_mm, "68.5")))
                value.Add(New KeyValuePair(Of Integer, String)(29, String.Format(LogMessages.CV_mm, "70.0")))
                value.Add(New KeyValuePair(Of Integer, String)(28, String.Format(LogMessages.CV_mm, "71.5")))
                value.Add(New KeyValuePair(Of Integer, String)(27, String.Format(LogMessages.CV_mm, "73.0")))
                value.Add(New KeyValuePair(Of Integer, String)(26, String.Format(LogMessages.CV_mm, "74.5")))
                value.Add(New KeyValuePair(Of Integer, String)(25, String.Format(LogMessages.CV_mm, "78.5")))
        End Select
        Return value
    End Function

    ''' <summary>
    ''' This is the label table for the _5XG fields. It is built the same way as ConfigDataList, but
    ''' some polarities and steps differ from _4XG.
    ''' </summary>
    Public Shared Function ConfigDataList_5XG(ByVal Type As ConfigType_5XG) As List(Of KeyValuePair(Of Integer, String))
        Dim value As New List(Of KeyValuePair(Of Integer, String))
        Select Case Type
            ' For Ivs the polarity is inverted: raw 0 means valid and 1 means invalid.
            ' NeutralSignal and ShiftFeedback below use 1 for valid.
            Case ConfigType_5XG.Ivs
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_Valid))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Invalid))
            Case ConfigType_5XG.NeutralSignal
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_Invalid))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Valid))
            Case ConfigType_5XG.ShiftFeedback
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_Invalid))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Valid))
            Case ConfigType_5XG.ShiftPose
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_Sec, "0")))
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_Sec, "2")))
                value.Add(New KeyValuePair(Of Integer, String)(2, String.Format(LogMessages.CV_Sec, "4")))
                value.Add(New KeyValuePair(Of Integer, String)(3, String.Format(LogMessages.CV_Sec, "6")))
            Case ConfigType_5XG.ThrottleReady
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_Sec, "0")))
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_Sec, "1")))
            Case ConfigType_5XG.BackingThrottle
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_Linear))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Nonlinear))
            Case ConfigType_5XG.OngoingThrottle
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_Linear))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Nonlinear))
            Case ConfigType_5XG.Engine34
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_LeftRightShift))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Lever))
            ' Only two steps exist here: raw 1 is 60 and raw 0 is 100. A stored 2 or 3 shows as
            ' "-".
            Case ConfigType_5XG.BackingStroke
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_Percent, "60")))
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_Percent, "100")))
            ' Keys 0 to 31 map to fixed low/high voltage pairs. The entries run mostly by rising
            ' low voltage, with the last four giving a low range.
            Case ConfigType_5XG.OngoingVoltOut
                value.Add(New KeyValuePair(Of Integer, String)(0, "Lo:0.20V / Hi:4.35V"))
                value.Add(New KeyValuePair(Of Integer, String)(1, "Lo:0.20V / Hi:4.53V"))
                value.Add(New KeyValuePair(Of Integer, String)(2, "Lo:0.30V / Hi:3.90V"))
                value.Add(New KeyValuePair(Of Integer, String)(3, "Lo:0.30V / Hi:4.50V"))
                value.Add(New KeyValuePair(Of Integer, String)(4, "Lo:0.40V / Hi:2.90V"))
                value.Add(New KeyValuePair(Of Integer, String)(5, "Lo:0.40V / Hi:3.00V"))
                value.Add(New KeyValuePair(Of Integer, String)(6, "Lo:0.40V / Hi:4.35V"))
                value.Add(New KeyValuePair(Of Integer, String)(7, "Lo:0.40V / Hi:4.53V"))
                value.Add(New KeyValuePair(Of Integer, String)(8, "Lo:0.50V / Hi:2.90V"))
                value.Add(New KeyValuePair(Of Integer, String)(9, "Lo:0.50V / Hi:3.00V"))
                value.Add(New KeyValuePair(Of Integer, String)(10, "Lo:0.50V / Hi:4.35V"))
                value.Add(New KeyValuePair(Of Integer, String)(11, "Lo:0.50V / Hi:4.50V"))
                value.Add(New KeyValuePair(Of Integer, String)(12, "Lo:0.60V / Hi:4.10V"))
                value.Add(New KeyValuePair(Of Integer, String)(13, "Lo:0.60V / Hi:4.40V"))
                value.Add(New KeyValuePair(Of Integer, String)(14, "Lo:0.65V / Hi:4.35V"))
                value.Add(New KeyValuePair(Of Integer, String)(15, "Lo:0.65V / Hi:4.50V"))
                value.Add(New KeyValuePair(Of Integer, String)(16, "Lo:0.75V / Hi:3.90V"))
                value.Add(New KeyValuePair(Of Integer, String)(17, "Lo:0.75V / Hi:4.50V"))
                value.Add(New KeyValuePair(Of Integer, String)(18, "Lo:0.80V / Hi:4.20V"))
                value.Add(New KeyValuePair(Of Integer, String)(19, "Lo:0.80V / Hi:4.40V"))
                value.Add(New KeyValuePair(Of Integer, String)(20, "Lo:0.90V / Hi:4.35V"))
                value.Add(New KeyValuePair(Of Integer, String)(21, "Lo:0.90V / Hi:4.50V"))
                value.Add(New KeyValuePair(Of Integer, String)(22, "Lo:1.05V / Hi:4.35V"))
                value.Add(New KeyValuePair(Of Integer, String)(23, "Lo:1.05V / Hi:4.50V"))
                value.Add(New KeyValuePair(Of Integer, String)(24, "Lo:1.07V / Hi:2.90V"))
                value.Add(New KeyValuePair(Of Integer, String)(25, "Lo:1.07V / Hi:2.93V"))
                value.Add(New KeyValuePair(Of Integer, String)(26, "Lo:1.10V / Hi:2.90V"))
                value.Add(New KeyValuePair(Of Integer, String)(27, "Lo:1.10V / Hi:2.93V"))
                value.Add(New KeyValuePair(Of Integer, String)(28, "Lo: 0.90V to 1.20V / Hi:3.88V"))
                value.Add(New KeyValuePair(Of Integer, String)(29, "Lo: 0.90V to 1.20V / Hi:4.00V"))
                value.Add(New KeyValuePair(Of Integer, String)(30, "Lo: 1.02V to 1.32V / Hi:3.88V"))
                value.Add(New KeyValuePair(Of Integer, String)(31, "Lo: 1.02V to 1.32V / Hi:4.00V"))
            ' Only raw 0 to 3 are listed, although the three-bit field can hold up to 7.
            Case ConfigType_5XG.OngoingPwmOut
                value.Add(New KeyValuePair(Of Integer, String)(0, "Lo:6.0% / Hi:92.0%"))
                value.Add(New KeyValuePair(Of Integer, String)(1, "Lo:6.0% / Hi:94.0%"))
                value.Add(New KeyValuePair(Of Integer, String)(2, "Lo:8.0% / Hi:92.0%"))
                value.Add(New KeyValuePair(Of Integer, String)(3, "Lo:8.0% / Hi:94.0%"))
            ' Keys 0 to 25 run in groups of five: the low current steps by 0.5 mA every five keys,
            ' and the high current cycles through 19.0 to 21.0. Key 20 breaks the pattern and keys
            ' 26 to 31 are unlisted.
            Case ConfigType_5XG.OngoingAmpOut
                value.Add(New KeyValuePair(Of Integer, String)(0, "Lo:3.0mA / Hi:19.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(1, "Lo:3.0mA / Hi:19.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(2, "Lo:3.0mA / Hi:20.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(3, "Lo:3.0mA / Hi:20.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(4, "Lo:3.0mA / Hi:21.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(5, "Lo:3.5mA / Hi:19.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(6, "Lo:3.5mA / Hi:19.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(7, "Lo:3.5mA / Hi:20.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(8, "Lo:3.5mA / Hi:20.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(9, "Lo:3.5mA / Hi:21.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(10, "Lo:4.0mA / Hi:19.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(11, "Lo:4.0mA / Hi:19.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(12, "Lo:4.0mA / Hi:20.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(13, "Lo:4.0mA / Hi:20.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(14, "Lo:4.0mA / Hi:21.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(15, "Lo:4.5mA / Hi:19.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(16, "Lo:4.5mA / Hi:19.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(17, "Lo:4.5mA / Hi:20.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(18, "Lo:4.5mA / Hi:20.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(19, "Lo:4.5mA / Hi:21.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(20, "Lo:5.0mA / Hi:5.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(21, "Lo:5.0mA / Hi:19.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(22, "Lo:5.0mA / Hi:19.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(23, "Lo:5.0mA / Hi:20.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(24, "Lo:5.0mA / Hi:20.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(25, "Lo:5.0mA / Hi:21.0mA"))
        End Select
        Return value
    End Function

    ''' <summary>
    ''' This is the label table for the _6XG fields. Its voltage, PWM and current entries match the
    ''' _5XG lists, so a change to one set of labels must be copied to the other.
    ''' </summary>
    Public Shared Function ConfigDataList_6XG(ByVal Type As ConfigType_6XG) As List(Of KeyValuePair(Of Integer, String))
        Dim value As New List(Of KeyValuePair(Of Integer, String))
        Select Case Type
            Case ConfigType_6XG.ShiftPose
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_Sec, "0")))
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_Sec, "2")))
                value.Add(New KeyValuePair(Of Integer, String)(2, String.Format(LogMessages.CV_Sec, "4")))
                value.Add(New KeyValuePair(Of Integer, String)(3, String.Format(LogMessages.CV_Sec, "6")))
            Case ConfigType_6XG.ShiftDirect
                value.Add(New KeyValuePair(Of Integer, String)(0, "PULL"))
                value.Add(New KeyValuePair(Of Integer, String)(1, "PUSH"))
            Case ConfigType_6XG.ThrottleReady
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_Sec, "0")))
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_Sec, "1")))
            Case ConfigType_6XG.BackingThrottle
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_Linear))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Nonlinear))
            Case ConfigType_6XG.OngoingThrottle
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_Linear))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Nonlinear))
            Case ConfigType_6XG.Engine34
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_LeftRightShift))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Lever))
            Case ConfigType_6XG.BackingStroke
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_Percent, "60")))
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_Percent, "100")))
            Case ConfigType_6XG.BackingShift
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_mm, "24")))
                value.Add(New KeyValuePair(Of Integer, String)(2, String.Format(LogMessages.CV_mm, "26")))
                value.Add(New KeyValuePair(Of Integer, String)(3, String.Format(LogMessages.CV_mm, "28")))
                value.Add(New KeyValuePair(Of Integer, String)(4, String.Format(LogMessages.CV_mm, "30")))
                value.Add(New KeyValuePair(Of Integer, String)(5, String.Format(LogMessages.CV_mm, "32")))
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_mm, "34")))
                value.Add(New KeyValuePair(Of Integer, String)(6, String.Format(LogMessages.CV_mm, "36")))
                value.Add(New KeyValuePair(Of Integer, String)(7, String.Format(LogMessages.CV_mm, "38")))
                ' Bit 3 of AppInfo.ProcessingFlag adds a ninth step, raw 8 for 40 mm, which still
                ' fits in the four-bit field. Without that bit, a stored 8 shows as "-".
                If CBool(AppInfo.ProcessingFlag And 8) Then
                    value.Add(New KeyValuePair(Of Integer, String)(8, String.Format(LogMessages.CV_mm, "40")))
                End If
            Case ConfigType_6XG.OngoingShift
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_mm, "24")))
                value.Add(New KeyValuePair(Of Integer, String)(2, String.Format(LogMessages.CV_mm, "26")))
                value.Add(New KeyValuePair(Of Integer, String)(3, String.Format(LogMessages.CV_mm, "28")))
                value.Add(New KeyValuePair(Of Integer, String)(4, String.Format(LogMessages.CV_mm, "30")))
                value.Add(New KeyValuePair(Of Integer, String)(5, String.Format(LogMessages.CV_mm, "32")))
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_mm, "34")))
                value.Add(New KeyValuePair(Of Integer, String)(6, String.Format(LogMessages.CV_mm, "36")))
                value.Add(New KeyValuePair(Of Integer, String)(7, String.Format(LogMessages.CV_mm, "38")))
                ' The same ProcessingFlag bit adds raw 8 for the low-nibble field as well.
                If CBool(AppInfo.ProcessingFlag And 8) Then
                    value.Add(New KeyValuePair(Of Integer, String)(8, String.Format(LogMessages.CV_mm, "40")))
                End If
            ' These entries are the same as the _5XG voltage table; only the byte they are read
            ' from differs.
            Case ConfigType_6XG.OngoingVoltOut
                value.Add(New KeyValuePair(Of Integer, String)(0, "Lo:0.20V / Hi:4.35V"))
                value.Add(New KeyValuePair(Of Integer, String)(1, "Lo:0.20V / Hi:4.53V"))
                value.Add(New KeyValuePair(Of Integer, String)(2, "Lo:0.30V / Hi:3.90V"))
                value.Add(New KeyValuePair(Of Integer, String)(3, "Lo:0.30V / Hi:4.50V"))
                value.Add(New KeyValuePair(Of Integer, String)(4, "Lo:0.40V / Hi:2.90V"))
                value.Add(New KeyValuePair(Of Integer, String)(5, "Lo:0.40V / Hi:3.00V"))
                value.Add(New KeyValuePair(Of Integer, String)(6, "Lo:0.40V / Hi:4.35V"))
                value.Add(New KeyValuePair(Of Integer, String)(7, "Lo:0.40V / Hi:4.53V"))
                value.Add(New KeyValuePair(Of Integer, String)(8, "Lo:0.50V / Hi:2.90V"))
                value.Add(New KeyValuePair(Of Integer, String)(9, "Lo:0.50V / Hi:3.00V"))
                value.Add(New KeyValuePair(Of Integer, String)(10, "Lo:0.50V / Hi:4.35V"))
                value.Add(New KeyValuePair(Of Integer, String)(11, "Lo:0.50V / Hi:4.50V"))
                value.Add(New KeyValuePair(Of Integer, String)(12, "Lo:0.60V / Hi:4.10V"))
                value.Add(New KeyValuePair(Of Integer, String)(13, "Lo:0.60V / Hi:4.40V"))
                value.Add(New KeyValuePair(Of Integer, String)(14, "Lo:0.65V / Hi:4.35V"))
                value.Add(New KeyValuePair(Of Integer, String)(15, "Lo:0.65V / Hi:4.50V"))
                value.Add(New KeyValuePair(Of Integer, String)(16, "Lo:0.75V / Hi:3.90V"))
                value.Add(New KeyValuePair(Of Integer, String)(17, "Lo:0.75V / Hi:4.50V"))
                value.Add(New KeyValuePair(Of Integer, String)(18, "Lo:0.80V / Hi:4.20V"))
                value.Add(New KeyValuePair(Of Integer, String)(19, "Lo:0.80V / Hi:4.40V"))
                value.Add(New KeyValuePair(Of Integer, String)(20, "Lo:0.90V / Hi:4.35V"))
                value.Add(New KeyValuePair(Of Integer, String)(21, "Lo:0.90V / Hi:4.50V"))
                value.Add(New KeyValuePair(Of Integer, String)(22, "Lo:1.05V / Hi:4.35V"))
                value.Add(New KeyValuePair(Of Integer, String)(23, "Lo:1.05V / Hi:4.50V"))
                value.Add(New KeyValuePair(Of Integer, String)(24, "Lo:1.07V / Hi:2.90V"))
                value.Add(New KeyValuePair(Of Integer, String)(25, "Lo:1.07V / Hi:2.93V"))
                value.Add(New KeyValuePair(Of Integer, String)(26, "Lo:1.10V / Hi:2.90V"))
                value.Add(New KeyValuePair(Of Integer, String)(27, "Lo:1.10V / Hi:2.93V"))
                value.Add(New KeyValuePair(Of Integer, String)(28, "Lo: 0.90V to 1.20V / Hi:3.88V"))
                value.Add(New KeyValuePair(Of Integer, String)(29, "Lo: 0.90V to 1.20V / Hi:4.00V"))
                value.Add(New KeyValuePair(Of Integer, String)(30, "Lo: 1.02V to 1.32V / Hi:3.88V"))
                value.Add(New KeyValuePair(Of Integer, String)(31, "Lo: 1.02V to 1.32V / Hi:4.00V"))
            Case ConfigType_6XG.OngoingPwmOut
                value.Add(New KeyValuePair(Of Integer, String)(0, "Lo:6.0% / Hi:92.0%"))
                value.Add(New KeyValuePair(Of Integer, String)(1, "Lo:6.0% / Hi:94.0%"))
                value.Add(New KeyValuePair(Of Integer, String)(2, "Lo:8.0% / Hi:92.0%"))
                value.Add(New KeyValuePair(Of Integer, String)(3, "Lo:8.0% / Hi:94.0%"))
            Case ConfigType_6XG.OngoingAmpOut
                value.Add(New KeyValuePair(Of Integer, String)(0, "Lo:3.0mA / Hi:19.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(1, "Lo:3.0mA / Hi:19.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(2, "Lo:3.0mA / Hi:20.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(3, "Lo:3.0mA / Hi:20.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(4, "Lo:3.0mA / Hi:21.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(5, "Lo:3.5mA / Hi:19.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(6, "Lo:3.5mA / Hi:19.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(7, "Lo:3.5mA / Hi:20.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(8, "Lo:3.5mA / Hi:20.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(9, "Lo:3.5mA / Hi:21.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(10, "Lo:4.0mA / Hi:19.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(11, "Lo:4.0mA / Hi:19.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(12, "Lo:4.0mA / Hi:20.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(13, "Lo:4.0mA / Hi:20.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(14, "Lo:4.0mA / Hi:21.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(15, "Lo:4.5mA / Hi:19.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(16, "Lo:4.5mA / Hi:19.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(17, "Lo:4.5mA / Hi:20.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(18, "Lo:4.5mA / Hi:20.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(19, "Lo:4.5mA / Hi:21.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(20, "Lo:5.0mA / Hi:5.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(21, "Lo:5.0mA / Hi:19.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(22, "Lo:5.0mA / Hi:19.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(23, "Lo:5.0mA / Hi:20.0mA"))
                value.Add(New KeyValuePair(Of Integer, String)(24, "Lo:5.0mA / Hi:20.5mA"))
                value.Add(New KeyValuePair(Of Integer, String)(25, "Lo:5.0mA / Hi:21.0mA"))
        End Select
        Return value
    End Function

    ''' <summary>
    ''' This is the label table for the _7XG fields. BackingThrottle follows _4XG
    ''' (Nonlinear1/Nonlinear2), and BackingStroke follows _5XG (raw 1 = 60, raw 0 = 100).
    ''' </summary>
    Public Shared Function ConfigDataList_7XG(ByVal Type As ConfigType_7XG) As List(Of KeyValuePair(Of Integer, String))
        Dim value As New List(Of KeyValuePair(Of Integer, String))
        Select Case Type
            Case ConfigType_7XG.NeutralSignal
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_Invalid))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Valid))
            Case ConfigType_7XG.ShiftFeedback
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_Invalid))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Valid))
            Case ConfigType_7XG.ShiftPose
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_Sec, "0")))
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_Sec, "2")))
                value.Add(New KeyValuePair(Of Integer, String)(2, String.Format(LogMessages.CV_Sec, "4")))
                value.Add(New KeyValuePair(Of Integer, String)(3, String.Format(LogMessages.CV_Sec, "6")))
            Case ConfigType_7XG.ThrottleReady
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_Sec, "0")))
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_Sec, "1")))
            Case ConfigType_7XG.BackingThrottle
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_Nonlinear1))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Nonlinear2))
            Case ConfigType_7XG.OngoingThrottle
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_Linear))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Nonlinear))
            Case ConfigType_7XG.ThrottleDirect
                value.Add(New KeyValuePair(Of Integer, String)(0, "PULL"))
                value.Add(New KeyValuePair(Of Integer, String)(1, "PUSH"))
            Case ConfigType_7XG.Engine34
                value.Add(New KeyValuePair(Of Integer, String)(0, LogMessages.CV_LeftRightShift))
                value.Add(New KeyValuePair(Of Integer, String)(1, LogMessages.CV_Lever))
            Case ConfigType_7XG.BackingStroke
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_Percent, "60")))
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_Percent, "100")))
            ' This uses the same key-to-millimetre mapping as the _4XG OngoingThrottleStroke
            ' table, applied to byte 2.
            Case ConfigType_7XG.OngoingThrottleStroke
                value.Add(New KeyValuePair(Of Integer, String)(23, String.Format(LogMessages.CV_mm, "29.5")))
                value.Add(New KeyValuePair(Of Integer, String)(22, String.Format(LogMessages.CV_mm, "31.0")))
                value.Add(New KeyValuePair(Of Integer, String)(21, String.Format(LogMessages.CV_mm, "32.5")))
                value.Add(New KeyValuePair(Of Integer, String)(20, String.Format(LogMessages.CV_mm, "34.0")))
                value.Add(New KeyValuePair(Of Integer, String)(19, String.Format(LogMessages.CV_mm, "35.5")))
                value.Add(New KeyValuePair(Of Integer, String)(18, String.Format(LogMessages.CV_mm, "37.0")))
                value.Add(New KeyValuePair(Of Integer, String)(17, String.Format(LogMessages.CV_mm, "38.5")))
                value.Add(New KeyValuePair(Of Integer, String)(16, String.Format(LogMessages.CV_mm, "40.0")))
                value.Add(New KeyValuePair(Of Integer, String)(15, String.Format(LogMessages.CV_mm, "41.5")))
                value.Add(New KeyValuePair(Of Integer, String)(14, String.Format(LogMessages.CV_mm, "43.0")))
                value.Add(New KeyValuePair(Of Integer, String)(13, String.Format(LogMessages.CV_mm, "44.5")))
                value.Add(New KeyValuePair(Of Integer, String)(12, String.Format(LogMessages.CV_mm, "46.0")))
                value.Add(New KeyValuePair(Of Integer, String)(11, String.Format(LogMessages.CV_mm, "47.5")))
                value.Add(New KeyValuePair(Of Integer, String)(10, String.Format(LogMessages.CV_mm, "49.0")))
                value.Add(New KeyValuePair(Of Integer, String)(9, String.Format(LogMessages.CV_mm, "50.5")))
                value.Add(New KeyValuePair(Of Integer, String)(8, String.Format(LogMessages.CV_mm, "52.0")))
                value.Add(New KeyValuePair(Of Integer, String)(7, String.Format(LogMessages.CV_mm, "53.5")))
                value.Add(New KeyValuePair(Of Integer, String)(6, String.Format(LogMessages.CV_mm, "55.0")))
                value.Add(New KeyValuePair(Of Integer, String)(5, String.Format(LogMessages.CV_mm, "56.5")))
                value.Add(New KeyValuePair(Of Integer, String)(4, String.Format(LogMessages.CV_mm, "58.0")))
                value.Add(New KeyValuePair(Of Integer, String)(3, String.Format(LogMessages.CV_mm, "59.5")))
                value.Add(New KeyValuePair(Of Integer, String)(2, String.Format(LogMessages.CV_mm, "61.0")))
                value.Add(New KeyValuePair(Of Integer, String)(1, String.Format(LogMessages.CV_mm, "62.5")))
                value.Add(New KeyValuePair(Of Integer, String)(0, String.Format(LogMessages.CV_mm, "64.0")))
                value.Add(New KeyValuePair(Of Integer, String)(32, String.Format(LogMessages.CV_mm, "65.5")))
                value.Add(New KeyValuePair(Of Integer, String)(31, String.Format(LogMessages.CV_mm, "67.0")))
                value.Add(New KeyValuePair(Of Integer, String)(30, String.Format(LogMessages.CV_mm, "68.5")))
                value.Add(New KeyValuePair(Of Integer, String)(29, String.Format(LogMessages.CV_mm, "70.0")))
                value.Add(New KeyValuePair(Of Integer, String)(28, String.Format(LogMessages.CV_mm, "71.5")))
                value.Add(New KeyValuePair(Of Integer, String)(27, String.Format(LogMessages.CV_mm, "73.0")))
                value.Add(New KeyValuePair(Of Integer, String)(26, String.Format(LogMessages.CV_mm, "74.5")))
                value.Add(New KeyValuePair(Of Integer, String)(25, String.Format(LogMessages.CV_mm, "78.5")))
                ' Raw 24 gets the 80.0 label only when bit 3 of AppInfo.ProcessingFlag is set;
                ' otherwise it shows as "-". In the _4XG table, 24 never has an entry.
                If CBool(AppInfo.ProcessingFlag And 8) Then
                    value.Add(New KeyValuePair(Of Integer, String)(24, String.Format(LogMessages.CV_mm, "80.0")))
                End If
        End Select
        Return value
    End Function

    ''' <summary>
    ''' Returns a copy of the block with one _4XG field replaced, leaving the caller's dictionary
    ''' untouched. Config must have keys 0 to Count-1 with none missing. Value must fit the field's
    ''' width: CByte throws OverflowException outside 0 to 255, and bits above the field width are
    ''' not masked off, so they land in the neighbouring fields.
    ''' </summary>
    Public Shared Function SetConfig(ByVal Config As Dictionary(Of Integer, Byte), ByVal Type As ConfigType_4XG, ByVal Value As Integer) As Dictionary(Of Integer, Byte)
        Dim result As New Dictionary(Of Integer, Byte)
        ' The copy walks indexes 0 to Count-1 rather than the actual keys, so it also reorders
        ' nothing and drops nothing as long as the keys are contiguous from 0.
        For ii As Integer = 0 To Config.Count - 1
            result.Add(ii, Config(ii))
        Next
        Select Case Type
            Case ConfigType_4XG.ShiftPose
                ' This clears the field bits and then ORs in the shifted value. For example, byte
                ' 0 = &H6B with Value 3 gives &H6B And Not &H6 = &H69, Or &H6 = &H6F, and the
                ' reader then returns 3.
                result(0) = (result(0) And Not &H6) Or (CByte(Value) << 1)
            Case ConfigType_4XG.ShiftDirect
                ' This is a one-bit field, so only 0 or 1 keep bits 7 to 1 intact.
                result(0) = (result(0) And Not &H1) Or CByte(Value)
            Case ConfigType_4XG.ThrottleReady
                result(1) = (result(1) And Not &H80) Or (CByte(Value) << 7)
            Case ConfigType_4XG.BackingThrottle
                result(1) = (result(1) And Not &H40) Or (CByte(Value) << 6)
            Case ConfigType_4XG.OngoingThrottle
                result(1) = (result(1) And Not &H20) Or (CByte(Value) << 5)
            Case ConfigType_4XG.ThrottleDirect
                result(1) = (result(1) And Not &H10) Or (CByte(Value) << 4)
            Case ConfigType_4XG.Engine34
                result(1) = (result(1) And Not &H8) Or (CByte(Value) << 3)
            Case ConfigType_4XG.BackingStroke
                ' This is a two-bit field, so Value must be 0 to 3.
                result(1) = (result(1) And Not &H3) Or CByte(Value)
            Case ConfigType_4XG.BackingShift
                ' Here the shift happens on the Integer before CByte, so Value 0 to 15 works; 16
                ' becomes 256 and CByte throws. For example, byte 2 = &H35 with Value 6 gives &H05
                ' Or &H60 = &H65.
                result(2) = (result(2) And Not &HF0) Or CByte(Value << 4)
            Case ConfigType_4XG.OngoingShift
                ' This writes the low nibble. A Value above 15 would change the upper nibble that
                ' BackingShift owns.
                result(2) = (result(2) And Not &HF) Or CByte(Value)
            Case ConfigType_4XG.OngoingThrottleStroke
                ' The whole byte is overwritten, so any 0 to 255 value is accepted and no other
                ' field shares this byte.
                result(3) = CByte(Value)
        End Select
        Return result
    End Function

    ''' <summary>
    ''' This is the _5XG writer. It has the same copy-and-mask steps and preconditions as SetConfig,
    ''' with the bit positions read by AnalizeConfig_5XG.
    ''' </summary>
    Public Shared Function SetConfig_5XG(ByVal Config As Dictionary(Of Integer, Byte), ByVal Type As ConfigType_5XG, ByVal Value As Integer) As Dictionary(Of Integer, Byte)
        Dim result As New Dictionary(Of Integer, Byte)
        For ii As Integer = 0 To Config.Count - 1
            result.Add(ii, Config(ii))
        Next
        Select Case Type
            Case ConfigType_5XG.Ivs
                result(0) = (result(0) And Not &H80) Or (CByte(Value) << 7)
            Case ConfigType_5XG.NeutralSignal
                result(0) = (result(0) And Not &H40) Or (CByte(Value) << 6)
            Case ConfigType_5XG.ShiftFeedback
                result(0) = (result(0) And Not &H20) Or (CByte(Value) << 5)
            Case ConfigType_5XG.ShiftPose
                result(0) = (result(0) And Not &H6) Or (CByte(Value) << 1)
            Case ConfigType_5XG.ThrottleReady
                result(1) = (result(1) And Not &H80) Or (CByte(Value) << 7)
            Case ConfigType_5XG.BackingThrottle
                result(1) = (result(1) And Not &H40) Or (CByte(Value) << 6)
            Case ConfigType_5XG.OngoingThrottle
                result(1) = (result(1) And Not &H20) Or (CByte(Value) << 5)
            Case ConfigType_5XG.Engine34
                result(1) = (result(1) And Not &H8) Or (CByte(Value) << 3)
            Case ConfigType_5XG.BackingStroke
                result(1) = (result(1) And Not &H3) Or CByte(Value)
            Case ConfigType_5XG.OngoingVoltOut
                ' This is a six-bit field, so Value 0 to 63. For example, byte 2 = &HC0 with Value
                ' 12 gives &HCC, and the top two bits are kept.
                result(2) = (result(2) And Not &H3F) Or CByte(Value)
            Case ConfigType_5XG.OngoingPwmOut
                ' The field takes bits 7-5. CByte(Value) << 5 shifts a Byte, so bits pushed past
                ' bit 7 are dropped and Value is effectively taken modulo 8.
                result(3) = (result(3) And Not &HE0) Or (CByte(Value) << 5)
            Case ConfigType_5XG.OngoingAmpOut
                ' This is a five-bit field. A Value of 32 or more would spill into the PWM bits
                ' above it.
                result(3) = (result(3) And Not &H1F) Or CByte(Value)
        End Select
        Return result
    End Function

    ''' <summary>
    ''' This is the _6XG writer. It has the same rules as SetConfig but reads five bytes, with the
    ''' voltage field in byte 3 and the PWM and current fields in byte 4.
    ''' </summary>
    Public Shared Function SetConfig_6XG(ByVal Config As Dictionary(Of Integer, Byte), ByVal Type As ConfigType_6XG, ByVal Value As Integer) As Dictionary(Of Integer, Byte)
        Dim result As New Dictionary(Of Integer, Byte)
        For ii As Integer = 0 To Config.Count - 1
            result.Add(ii, Config(ii))
        Next
        Select Case Type
            Case ConfigType_6XG.ShiftPose
                result(0) = (result(0) And Not &H6) Or (CByte(Value) << 1)
            Case ConfigType_6XG.ShiftDirect
                result(0) = (result(0) And Not &H1) Or CByte(Value)
            Case ConfigType_6XG.ThrottleReady
                result(1) = (result(1) And Not &H80) Or (CByte(Value) << 7)
            Case ConfigType_6XG.BackingThrottle
                result(1) = (result(1) And Not &H40) Or (CByte(Value) << 6)
            Case ConfigType_6XG.OngoingThrottle
                result(1) = (result(1) And Not &H20) Or (CByte(Value) << 5)
            Case ConfigType_6XG.Engine34
                result(1) = (result(1) And Not &H8) Or (CByte(Value) << 3)
            Case ConfigType_6XG.BackingStroke
                result(1) = (result(1) And Not &H3) Or CByte(Value)
            Case ConfigType_6XG.BackingShift
                ' For example, Value 8, which is allowed only when the ProcessingFlag bit enables
                ' its label, becomes &H80 in the upper nibble.
                result(2) = (result(2) And Not &HF0) Or CByte(Value << 4)
            Case ConfigType_6XG.OngoingShift
                result(2) = (result(2) And Not &HF) Or CByte(Value)
            Case ConfigType_6XG.OngoingVoltOut
                result(3) = (result(3) And Not &H3F) Or CByte(Value)
            Case ConfigType_6XG.OngoingPwmOut
                ' For example, byte 4 = &H07 with Value 2 gives &H07 Or &H40 = &H47, and
                ' AnalizeConfig_6XG reads 2 back.
                result(4) = (result(4) And Not &HE0) Or (CByte(Value) << 5)
            Case ConfigType_6XG.OngoingAmpOut
                result(4) = (result(4) And Not &H1F) Or CByte(Value)
        End Select
        Return result
    End Function

    ''' <summary>
    ''' This is the _7XG writer. It follows the _7XG layout, with the throttle stroke as the whole
    ''' of byte 2.
    ''' </summary>
    Public Shared Function SetConfig_7XG(ByVal Config As Dictionary(Of Integer, Byte), ByVal Type As ConfigType_7XG, ByVal Value As Integer) As Dictionary(Of Integer, Byte)
        Dim result As New Dictionary(Of Integer, Byte)
        For ii As Integer = 0 To Config.Count - 1
            result.Add(ii, Config(ii))
        Next
        Select Case Type
            Case ConfigType_7XG.NeutralSignal
                result(0) = (result(0) And Not &H40) Or (CByte(Value) << 6)
            Case ConfigType_7XG.ShiftFeedback
                result(0) = (result(0) And Not &H20) Or (CByte(Value) << 5)
            Case ConfigType_7XG.ShiftPose
                result(0) = (result(0) And Not &H6) Or (CByte(Value) << 1)
            Case ConfigType_7XG.ThrottleReady
                result(1) = (result(1) And Not &H80) Or (CByte(Value) << 7)
            Case ConfigType_7XG.BackingThrottle
                result(1) = (result(1) And Not &H40) Or (CByte(Value) << 6)
            Case ConfigType_7XG.OngoingThrottle
                result(1) = (result(1) And Not &H20) Or (CByte(Value) << 5)
            Case ConfigType_7XG.ThrottleDirect
                result(1) = (result(1) And Not &H10) Or (CByte(Value) << 4)
            Case ConfigType_7XG.Engine34
                result(1) = (result(1) And Not &H8) Or (CByte(Value) << 3)
            Case ConfigType_7XG.BackingStroke
                result(1) = (result(1) And Not &H3) Or CByte(Value)
            Case ConfigType_7XG.OngoingThrottleStroke
                ' The whole byte is replaced, so Value must be 0 to 255.
                result(2) = CByte(Value)
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Maps each key through the error-code table, keeping the input order and one output entry per
    ''' input key, duplicates included. Keys not in the table pass through unchanged. When the table
    ''' is empty the caller's own list is returned rather than a copy.
    ''' </summary>
    Public Function ConvertErrorCode(KeyCodes As List(Of String)) As List(Of String)
        ' ReadErrorCodes always returns a dictionary, so in practice only the Count test decides
        ' this branch. An absent or unreadable file leaves the table empty.
        If IsNothing(_ErrorCodes) Or _ErrorCodes.Count = 0 Then
            Return KeyCodes
        Else
            Dim Result As New List(Of String)
            ' An empty KeyCodes yields an empty new list whenever the table has entries.
            For Each Key As String In KeyCodes
                If _ErrorCodes.ContainsKey(Key) Then
                    Result.Add(_ErrorCodes(Key))
                Else
                    Result.Add(Key)
                End If
            Next
            Return Result
        End If
    End Function

    ''' <summary>
    ''' Reads ErrorCode.txt from the application folder, one entry per line. It returns an empty
    ''' dictionary when the file is missing or its first read fails.
    ''' </summary>
    Private Shared Function ReadErrorCodes() As Dictionary(Of String, String)
        Dim ListCodes As New Dictionary(Of String, String)
        If IO.File.Exists(My.Application.Info.DirectoryPath & "\ErrorCode.txt") Then
            Dim TextLine = String.Empty
            Try
                ' The file is read as UTF-8. The Using block closes it even if a read fails.
                Using Reader = New StreamReader(My.Application.Info.DirectoryPath & "\ErrorCode.txt", System.Text.Encoding.UTF8)
                    TextLine = Reader.ReadLine()
                    Do While (TextLine IsNot Nothing)
                        ' Splitting on the tab character separates the code from its text.
                        Dim data() As String = TextLine.Split(vbTab)
                        ' Only lines with exactly one tab are kept. Blank lines, lines without a
                        ' tab and lines with more than one tab are skipped without notice.
                        If data.Count = 2 Then
                            ' The indexer overwrites rather than adds, so a repeated code takes
                            ' the text from its last line.
                            ListCodes(data(0)) = data(1)
                        End If
                        TextLine = Reader.ReadLine()
                    Loop
                End Using
            Catch ex As Exception
                ' A read error is logged under the ErrorCodeRead tag and is not rethrown. Entries
                ' read before the failure stay in the table.
                LogEntry(Level.ERR, ex.Message, "ErrorCodeRead")
            End Try
        End If
        Return ListCodes
    End Function

    ''' <summary>
    ''' These values identify the fields of the _4XG layout and also set the row order in
    ''' AnalizeConfig. They are not bit positions: the masks live in the Select Case arms. The same
    ''' name has different numbers in the other enums (ShiftPose is 0 here and 3 in _5XG), so
    ''' converting between the enums by number picks the wrong field.
    ''' </summary>
    Public Enum ConfigType_4XG As Integer
        ShiftPose = 0
        ShiftDirect = 1
        ThrottleReady = 2
        BackingThrottle = 3
        OngoingThrottle = 4
        ThrottleDirect = 5
        Engine34 = 6
        BackingStroke = 7
        BackingShift = 8
        OngoingShift = 9
        OngoingThrottleStroke = 10
    End Enum

    ''' <summary>
    ''' These identify the _5XG fields. This enum has no ShiftDirect, ThrottleDirect or shift-nibble
    ''' members.
    ''' </summary>
    Public Enum ConfigType_5XG As Integer
        Ivs = 0
        NeutralSignal = 1
        ShiftFeedback = 2
        ShiftPose = 3
        ThrottleReady = 4
        BackingThrottle = 5
        OngoingThrottle = 6
        Engine34 = 7
        BackingStroke = 8
        OngoingVoltOut = 9
        OngoingPwmOut = 10
        OngoingAmpOut = 11
    End Enum

    ''' <summary>
    ''' These identify the _6XG fields. Its numbers from Engine34 onward differ from _4XG because
    ''' ThrottleDirect is absent.
    ''' </summary>
    Public Enum ConfigType_6XG As Integer
        ShiftPose = 0
        ShiftDirect = 1
        ThrottleReady = 2
        BackingThrottle = 3
        OngoingThrottle = 4
        Engine34 = 5
        BackingStroke = 6
        BackingShift = 7
        OngoingShift = 8
        OngoingVoltOut = 9
        OngoingPwmOut = 10
        OngoingAmpOut = 11
    End Enum

    ''' <summary>
    ''' These identify the _7XG fields, which cover three bytes and include the whole-byte
    ''' OngoingThrottleStroke.
    ''' </summary>
    Public Enum ConfigType_7XG As Integer
        NeutralSignal = 0
        ShiftFeedback = 1
        ShiftPose = 2
        ThrottleReady = 3
        BackingThrottle = 4
        OngoingThrottle = 5
        ThrottleDirect = 6
        Engine34 = 7
        BackingStroke = 8
        OngoingThrottleStroke = 9
    End Enum

End Class
