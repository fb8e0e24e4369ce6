''' <summary>
''' Holds one set of integer settings and moves it between this object and ini-style files, with
''' SysCode choosing the section and key set: 5 to 8 map to KE-4XG to KE-7XG. LoadConfigSettings
''' asks the user for a file and fills the properties from it. SaveConfigSettings writes the current
''' values for the same SysCode to a file chosen in a save dialog. LoadConfigSettings_insp reads a
''' fixed _insp file from the ConfigSettings folder without a dialog. Every path goes through the
''' same private fields, and each touches only the keys of the current SysCode. The name
''' SaveConfigSettings proposes when bit 8 of AppInfo.ProcessingFlag is set, inside its default
''' folder, is the exact path LoadConfigSettings_insp reads.
''' </summary>
Public Class ConfigSetting
    Inherits Global.SeldeZa.Config

    ''' <summary>
    ''' Each field backs the property of the same name and is read and written only through that
    ''' property. ShiftPose belongs to every SysCode, as do TReady, BackingT, OngoingT, Engine34 and
    ''' BackingS. The fields below it belong to only some SysCodes, and a load for one SysCode
    ''' leaves the others at whatever value they already had.
    ''' </summary>
    Private _Setting_ShiftPose As Integer
    ''' <summary>
    ''' Read and written only for SysCode 5 and 7.
    ''' </summary>
    Private _Setting_ShiftDirect As Integer
    Private _Setting_TReady As Integer
    Private _Setting_BackingT As Integer
    Private _Setting_OngoingT As Integer
    ''' <summary>
    ''' Read and written only for SysCode 5 and 8.
    ''' </summary>
    Private _Setting_TDirect As Integer
    Private _Setting_Engine34 As Integer
    Private _Setting_BackingS As Integer
    ''' <summary>
    ''' Read and written only for SysCode 5 and 7, as is OngoingSS on the next line.
    ''' </summary>
    Private _Setting_BackingSS As Integer
    Private _Setting_OngoingSS As Integer
    ''' <summary>
    ''' Read and written only for SysCode 5 and 8.
    ''' </summary>
    Private _Setting_OngoingTS As Integer
    ''' <summary>
    ''' Read and written only for SysCode 6.
    ''' </summary>
    Private _Setting_IVS As Integer
    ''' <summary>
    ''' Read and written only for SysCode 6 and 8, as is ShiftFeedback on the next line.
    ''' </summary>
    Private _Setting_NeutralSignal As Integer
    Private _Setting_ShiftFeedback As Integer
    ''' <summary>
    ''' Read and written only for SysCode 6 and 7, as are OngoingPwmOut and OngoingAmpOut below.
    ''' </summary>
    Private _Setting_OngoingVoltOut  As Integer
    Private _Setting_OngoingPwmOut  As Integer
    Private _Setting_OngoingAmpOut  As Integer

    ''' <summary>
    ''' The properties store and return values with no range check. Any number a loader accepts
    ''' lands here unchanged, and any number set here is written out as is by SaveConfigSettings.
    ''' </summary>
    Public Property Setting_ShiftPose() As Integer
        Get
            Return _Setting_ShiftPose
        End Get
        Set(ByVal value As Integer)
            _Setting_ShiftPose = value
        End Set
    End Property

    Public Property Setting_ShiftDirect() As Integer
        Get
            Return _Setting_ShiftDirect
        End Get
        Set(ByVal value As Integer)
            _Setting_ShiftDirect = value
        End Set
    End Property

    Public Property Setting_TReady() As Integer
        Get
            Return _Setting_TReady
        End Get
        Set(ByVal value As Integer)
            _Setting_TReady = value
        End Set
    End Property

    Public Property Setting_BackingT() As Integer
        Get
            Return _Setting_BackingT
        End Get
        Set(ByVal value As Integer)
            _Setting_BackingT = value
        End Set
    End Property

    Public Property Setting_OngoingT() As Integer
        Get
            Return _Setting_OngoingT
        End Get
        Set(ByVal value As Integer)
            _Setting_OngoingT = value
        End Set
    End Property

    Public Property Setting_TDirect() As Integer
        Get
            Return _Setting_TDirect
        End Get
        Set(ByVal value As Integer)
            _Setting_TDirect = value
        End Set
    End Property

    Public Property Setting_Engine34() As Integer
        Get
            Return _Setting_Engine34
        End Get
        Set(ByVal value As Integer)
            _Setting_Engine34 = value
        End Set
    End Property

    Public Property Setting_BackingS() As Integer
        Get
            Return _Setting_BackingS
        End Get
        Set(ByVal value As Integer)
            _Setting_BackingS = value
        End Set
    End Property

    Public Property Setting_BackingSS() As Integer
        Get
            Return _Setting_BackingSS
        End Get
        Set(ByVal value As Integer)
            _Setting_BackingSS = value
        End Set
    End Property

    Public Property Setting_OngoingSS() As Integer
        Get
            Return _Setting_OngoingSS
        End Get
        Set(ByVal value As Integer)
            _Setting_OngoingSS = value
        End Set
    End Property

    Public Property Setting_OngoingTS() As Integer
        Get
            Return _Setting_OngoingTS
        End Get
        Set(ByVal value As Integer)
            _Setting_OngoingTS = value
        End Set
    End Property

    Public Property Setting_IVS() As Integer
        Get
            Return _Setting_IVS
        End Get
        Set(ByVal value As Integer)
            _Setting_IVS = value
        End Set
    End Property
    Public Property Setting_NeutralSignal() As Integer
        Get
            Return _Setting_NeutralSignal
        End Get
        Set(ByVal value As Integer)
            _Setting_NeutralSignal = value
        End Set
    End Property
    Public Property Setting_ShiftFeedback() As Integer
        Get
            Return _Setting_ShiftFeedback
        End Get
        Set(ByVal value As Integer)
            _Setting_ShiftFeedback = value
        End Set
    End Property
    Public Property Setting_OngoingVoltOut() As Integer
        Get
            Return _Setting_OngoingVoltOut
        End Get
        Set(ByVal value As Integer)
            _Setting_OngoingVoltOut = value
        End Set
    End Property
    Public Property Setting_OngoingPwmOut() As Integer
        Get
            Return _Setting_OngoingPwmOut
        End Get
        Set(ByVal value As Integer)
            _Setting_OngoingPwmOut = value
        End Set
    End Property
    Public Property Setting_OngoingAmpOut() As Integer
        Get
            Return _Setting_OngoingAmpOut
        End Get
        Set(ByVal value As Integer)
            _Setting_OngoingAmpOut = value
        End Set
    End Property
    ''' <summary>
    ''' Shows an open dialog and reads the section named after the current SysCode from the chosen
    ''' file into the properties. Each key is checked as soon as it is read, and the first failure
    ''' returns at once.
    ''' </summary>
    Public Overrides Function LoadConfigSettings() As Integer
        ' ファイル名生成
        Dim ofd As New OpenFileDialog()

        ' タイトル
        ofd.Title = My.Resources.LogMessages.T_FileSelect
        ' 初期表示するディレクトリの設定
        ofd.InitialDirectory = My.Application.Info.DirectoryPath & If(Microsoft.VisualBasic.Right(My.Application.Info.DirectoryPath, 1) <> "\", "\", "") & "ConfigSettings"
        ' フィルタ
        ofd.Filter = My.Resources.LogMessages.T_FileFilter

        ' 開くダイアログを表示
        Select Case ofd.ShowDialog()
            ' Only a confirmed choice reads anything; SysCode is first consulted inside this
            ' branch.
            Case DialogResult.OK

                ' Any exception thrown while reading is caught below, logged, and reported as
                ' ErrFileRead, so the caller sees one error code for both a missing key and a
                ' failed call.
                Try
                    '----------------------------------------------
                    'ファイル読み込み
                    '----------------------------------------------
                    If SysCode = 5 Then
                        ' 255 is passed as the default, so a key that is absent reads back as 255
                        ' and is treated as a read failure. A key whose stored value really is 255
                        ' is refused the same way. For example, "ShiftPose=255" in the file
                        ' returns ErrFileRead here.
                        Setting_ShiftPose = GetPrivateProfileInt("KE-4XG", "ShiftPose", 255, ofd.FileName)
                        ' Returning at the first failure leaves earlier properties already
                        ' overwritten and later ones at their old values. If BackingT (fourth key)
                        ' is missing, ShiftPose, ShiftDirect and TReady hold the new file's
                        ' values, while OngoingT onward keep the previous ones.
                        If Setting_ShiftPose = 255 Then Return RetCode.ErrFileRead
                        Setting_ShiftDirect = GetPrivateProfileInt("KE-4XG", "ShiftDirect", 255, ofd.FileName)
                        If Setting_ShiftDirect = 255 Then Return RetCode.ErrFileRead
                        Setting_TReady = GetPrivateProfileInt("KE-4XG", "TReady", 255, ofd.FileName)
                        If Setting_TReady = 255 Then Return RetCode.ErrFileRead
                        Setting_BackingT = GetPrivateProfileInt("KE-4XG", "BackingT", 255, ofd.FileName)
                        If Setting_BackingT = 255 Then Return RetCode.ErrFileRead
                        Setting_OngoingT = GetPrivateProfileInt("KE-4XG", "OngoingT", 255, ofd.FileName)
                        If Setting_OngoingT = 255 Then Return RetCode.ErrFileRead
                        Setting_TDirect = GetPrivateProfileInt("KE-4XG", "TDirect", 255, ofd.FileName)
                        If Setting_TDirect = 255 Then Return RetCode.ErrFileRead
                        Setting_Engine34 = GetPrivateProfileInt("KE-4XG", "Engine34", 255, ofd.FileName)
                        If Setting_Engine34 = 255 Then Return RetCode.ErrFileRead
                        Setting_BackingS = GetPrivateProfileInt("KE-4XG", "BackingS", 255, ofd.FileName)
                        If Setting_BackingS = 255 Then Return RetCode.ErrFileRead
                        Setting_BackingSS = GetPrivateProfileInt("KE-4XG", "BackingSS", 255, ofd.FileName)
                        If Setting_BackingSS = 255 Then Return RetCode.ErrFileRead
                        Setting_OngoingSS = GetPrivateProfileInt("KE-4XG", "OngoingSS", 255, ofd.FileName)
                        If Setting_OngoingSS = 255 Then Return RetCode.ErrFileRead
                        Setting_OngoingTS = GetPrivateProfileInt("KE-4XG", "OngoingTS", 255, ofd.FileName)
                        If Setting_OngoingTS = 255 Then Return RetCode.ErrFileRead
                    ElseIf SysCode = 6 Then
                        ' SysCode 6 reads IVS first and never reads ShiftDirect, TDirect,
                        ' BackingSS, OngoingSS or OngoingTS, so those keep their earlier values.
                        Setting_IVS = GetPrivateProfileInt("KE-5XG", "IVS", 255, ofd.FileName)
                        If Setting_IVS = 255 Then Return RetCode.ErrFileRead
                        Setting_NeutralSignal = GetPrivateProfileInt("KE-5XG", "NeutralSignal", 255, ofd.FileName)
                        If Setting_NeutralSignal = 255 Then Return RetCode.ErrFileRead
                        Setting_ShiftFeedback = GetPrivateProfileInt("KE-5XG", "ShiftFeedback", 255, ofd.FileName)
                        If Setting_ShiftFeedback = 255 Then Return RetCode.ErrFileRead
                        ' ShiftPose is read after three SysCode-6-only keys, so a file missing IVS
                        ' fails before ShiftPose is touched.
                        Setting_ShiftPose = GetPrivateProfileInt("KE-5XG", "ShiftPose", 255, ofd.FileName)
                        If Setting_ShiftPose = 255 Then Return RetCode.ErrFileRead
                        Setting_TReady = GetPrivateProfileInt("KE-5XG", "TReady", 255, ofd.FileName)
                        If Setting_TReady = 255 Then Return RetCode.ErrFileRead
                        Setting_BackingT = GetPrivateProfileInt("KE-5XG", "BackingT", 255, ofd.FileName)
                        If Setting_BackingT = 255 Then Return RetCode.ErrFileRead
                        Setting_OngoingT = GetPrivateProfileInt("KE-5XG", "OngoingT", 255, ofd.FileName)
                        If Setting_OngoingT = 255 Then Return RetCode.ErrFileRead
                        Setting_Engine34 = GetPrivateProfileInt("KE-5XG", "Engine34", 255, ofd.FileName)
                        If Setting_Engine34 = 255 Then Return RetCode.ErrFileRead
                        Setting_BackingS = GetPrivateProfileInt("KE-5XG", "BackingS", 255, ofd.FileName)
                        If Setting_BackingS = 255 Then Return RetCode.ErrFileRead
                        ' The three output keys are read only for SysCode 6 and 7, and they are
                        ' read last in both branches.
                        Setting_OngoingVoltOut = GetPrivateProfileInt("KE-5XG", "OngoingVoltOut", 255, ofd.FileName)
                        If Setting_OngoingVoltOut = 255 Then Return RetCode.ErrFileRead
                        Setting_OngoingPwmOut = GetPrivateProfileInt("KE-5XG", "OngoingPwmOut", 255, ofd.FileName)
                        If Setting_OngoingPwmOut = 255 Then Return RetCode.ErrFileRead
                        Setting_OngoingAmpOut = GetPrivateProfileInt("KE-5XG", "OngoingAmpOut", 255, ofd.FileName)
                        If Setting_OngoingAmpOut = 255 Then Return RetCode.ErrFileRead
                    ElseIf SysCode = 7 Then
                        ' SysCode 7 reads the same twelve keys, in the same order, as
                        ' LoadConfigSettings_insp does for KE-6XG, so a file accepted here is
                        ' accepted there too.
                        Setting_ShiftPose = GetPrivateProfileInt("KE-6XG", "ShiftPose", 255, ofd.FileName)
                        If Setting_ShiftPose = 255 Then Return RetCode.ErrFileRead
                        Setting_ShiftDirect = GetPrivateProfileInt("KE-6XG", "ShiftDirect", 255, ofd.FileName)
                        If Setting_ShiftDirect = 255 Then Return RetCode.ErrFileRead
                        Setting_TReady = GetPrivateProfileInt("KE-6XG", "TReady", 255, ofd.FileName)
                        If Setting_TReady = 255 Then Return RetCode.ErrFileRead
                        Setting_BackingT = GetPrivateProfileInt("KE-6XG", "BackingT", 255, ofd.FileName)
                        If Setting_BackingT = 255 Then Return RetCode.ErrFileRead
                        Setting_OngoingT = GetPrivateProfileInt("KE-6XG", "OngoingT", 255, ofd.FileName)
                        If Setting_OngoingT = 255 Then Return RetCode.ErrFileRead
                        Setting_Engine34 = GetPrivateProfileInt("KE-6XG", "Engine34", 255, ofd.FileName)
                        If Setting_Engine34 = 255 Then Return RetCode.ErrFileRead
                        Setting_BackingS = GetPrivateProfileInt("KE-6XG", "BackingS", 255, ofd.FileName)
                        If Setting_BackingS = 255 Then Return RetCode.ErrFileRead
                        Setting_BackingSS = GetPrivateProfileInt("KE-6XG", "BackingSS", 255, ofd.FileName)
                        If Setting_BackingSS = 255 Then Return RetCode.ErrFileRead
                        Setting_OngoingSS = GetPrivateProfileInt("KE-6XG", "OngoingSS", 255, ofd.FileName)
                        If Setting_OngoingSS = 255 Then Return RetCode.ErrFileRead
                        Setting_OngoingVoltOut = GetPrivateProfileInt("KE-6XG", "OngoingVoltOut", 255, ofd.FileName)
                        If Setting_OngoingVoltOut = 255 Then Return RetCode.ErrFileRead
                        Setting_OngoingPwmOut = GetPrivateProfileInt("KE-6XG", "OngoingPwmOut", 255, ofd.FileName)
                        If Setting_OngoingPwmOut = 255 Then Return RetCode.ErrFileRead
                        Setting_OngoingAmpOut = GetPrivateProfileInt("KE-6XG", "OngoingAmpOut", 255, ofd.FileName)
                        If Setting_OngoingAmpOut = 255 Then Return RetCode.ErrFileRead
                    ElseIf SysCode = 8 Then
                        ' SysCode 8 reads the same ten keys as LoadConfigSettings_insp does for
                        ' KE-7XG, starting with NeutralSignal and ShiftFeedback.
                        Setting_NeutralSignal = GetPrivateProfileInt("KE-7XG", "NeutralSignal", 255, ofd.FileName)
                        If Setting_NeutralSignal = 255 Then Return RetCode.ErrFileRead
                        Setting_ShiftFeedback = GetPrivateProfileInt("KE-7XG", "ShiftFeedback", 255, ofd.FileName)
                        If Setting_ShiftFeedback = 255 Then Return RetCode.ErrFileRead
                        Setting_ShiftPose = GetPrivateProfileInt("KE-7XG", "ShiftPose", 255, ofd.FileName)
                        If Setting_ShiftPose = 255 Then Return RetCode.ErrFileRead
                        Setting_TReady = GetPrivateProfileInt("KE-7XG", "TReady", 255, ofd.FileName)
                        If Setting_TReady = 255 Then Return RetCode.ErrFileRead
                        Setting_BackingT = GetPrivateProfileInt("KE-7XG", "BackingT", 255, ofd.FileName)
                        If Setting_BackingT = 255 Then Return RetCode.ErrFileRead
                        Setting_OngoingT = GetPrivateProfileInt("KE-7XG", "OngoingT", 255, ofd.FileName)
                        If Setting_OngoingT = 255 Then Return RetCode.ErrFileRead
                        Setting_TDirect = GetPrivateProfileInt("KE-7XG", "TDirect", 255, ofd.FileName)
                        If Setting_TDirect = 255 Then Return RetCode.ErrFileRead
                        Setting_Engine34 = GetPrivateProfileInt("KE-7XG", "Engine34", 255, ofd.FileName)
                        If Setting_Engine34 = 255 Then Return RetCode.ErrFileRead
                        Setting_BackingS = GetPrivateProfileInt("KE-7XG", "BackingS", 255, ofd.FileName)
                        If Setting_BackingS = 255 Then Return RetCode.ErrFileRead
                        ' OngoingTS is the last key for SysCode 8; reaching past this check means
                        ' all ten keys were read.
                        Setting_OngoingTS = GetPrivateProfileInt("KE-7XG", "OngoingTS", 255, ofd.FileName)
                        If Setting_OngoingTS = 255 Then Return RetCode.ErrFileRead
                    Else
                        ' ErrSysCode is returned only after the dialog has closed with OK, because
                        ' SysCode is checked after the file is chosen.
                        Return RetCode.ErrSysCode
                    End If
                Catch ex As Exception
                    ' The exception is logged through the application log before being reduced to
                    ' an error code, so the log is the only place its details remain.
                    My.Application.Log.WriteException(ex)
                    Return RetCode.ErrFileRead
                End Try

            ' Cancelling returns before any property is touched.
            Case DialogResult.Cancel
                ' The literal 1 is returned here rather than a named RetCode member.
                Return 1

        End Select

        ' Reached after a full read for SysCode 5 to 8, with every key of that model set from the
        ' file.
        Return RetCode.Normal

    End Function
    ''' <summary>
    ''' Writes the current model's keys to a file chosen in a save dialog. Returns 0 on success, 2
    ''' if the chosen path is the tool's own DALTEVANLogTool.ini, and 1 if SysCode is not 5 to 8 or the
    ''' dialog is not confirmed with OK.
    ''' </summary>
    Public Overrides Function SaveConfigSettings() As Integer
        ' ファイル名生成
        Dim sfd As New SaveFileDialog()

        ' タイトル
        sfd.Title = My.Resources.LogMessages.T_FileSave
        ' 初期表示するディレクトリの設定
        sfd.InitialDirectory = My.Application.Info.DirectoryPath & If(Microsoft.VisualBasic.Right(My.Application.Info.DirectoryPath, 1) <> "\", "\", "") & "ConfigSettings"
        ' フィルタ
        sfd.Filter = My.Resources.LogMessages.T_FileFilter
        ' デフォルトファイル名
        Select Case SysCode
            ' The default name only suggests a file in the dialog. The section actually written is
            ' chosen again from SysCode further down.
            Case 5
                sfd.FileName = "NewConfigData_KE-4XG.ini"
            Case 6
                sfd.FileName = "NewConfigData_KE-5XG.ini"
            Case 7
                ' Bit value 8 of ProcessingFlag picks the _insp name. For example, a flag of 9
                ' (binary 1001) gives 9 And 8 = 8 and the _insp name, while a flag of 7 gives 0
                ' and the NewConfigData name.
                If (AppInfo.ProcessingFlag And 8) = 8 Then
                    ' In the default ConfigSettings folder, this name is the path
                    ' LoadConfigSettings_insp builds for SysCode 7.
                    sfd.FileName = "ConfigData_KE-6XG_insp.ini"
                Else
                    sfd.FileName = "NewConfigData_KE-6XG.ini"
                End If
            Case 8
                If (AppInfo.ProcessingFlag And 8) = 8 Then
                    ' In the default ConfigSettings folder, this name is the path
                    ' LoadConfigSettings_insp builds for SysCode 8.
                    sfd.FileName = "ConfigData_KE-7XG_insp.ini"
                Else
                    sfd.FileName = "NewConfigData_KE-7XG.ini"
                End If
            Case Else
                ' Returns before the dialog is created on screen, so an unsupported SysCode never
                ' shows the save dialog.
                Return 1
        End Select

        ' 保存ダイアログを表示
        Select Case sfd.ShowDialog()

            ' Only a confirmed choice writes anything; any other dialog result falls to Case Else
            ' and returns 1.
            Case DialogResult.OK

                ' Refuses to overwrite the tool's own ini in the application folder. "/" and "\"
                ' count as the same separator; otherwise this is an exact string comparison against
                ' the path built here, so the same file reached through a different spelling of the
                ' path is not caught.
                If sfd.FileName.Replace("/", "\") = (My.Application.Info.DirectoryPath() & If(Microsoft.VisualBasic.Right(My.Application.Info.DirectoryPath, 1) <> "\", "\", "") & "DALTEVANLogTool.ini").Replace("/", "\") Then
                    ' Nothing is written and no existing file is deleted when the chosen path is
                    ' the tool's own ini.
                    Return RetCode.ErrFileWrite
                End If

                ' The old file is removed first so the result holds only the keys written below.
                ' Writing ini keys into an existing file updates matching keys and keeps every
                ' other section and key, so without this step another model's section could
                ' survive. This step has no Try, so an exception from DeleteFile propagates out of
                ' this method instead of becoming a return code.
                If IO.File.Exists(sfd.FileName) = True Then
                    My.Computer.FileSystem.DeleteFile(sfd.FileName)
                End If

                '----------------------------------------------
                'ファイル書き込み
                '----------------------------------------------
                If SysCode = 5 Then
                    ' Each call writes one key of the current model's section, creating the file
                    ' on the first write. The key set per SysCode matches LoadConfigSettings, so a
                    ' saved file reads back in. The exception is any property holding 255, which
                    ' writes a key the loaders reject.
                    WritePrivateProfileString("KE-4XG", "ShiftPose", Setting_ShiftPose, sfd.FileName)
                    WritePrivateProfileString("KE-4XG", "ShiftDirect", Setting_ShiftDirect, sfd.FileName)
                    WritePrivateProfileString("KE-4XG", "TReady", Setting_TReady, sfd.FileName)
                    WritePrivateProfileString("KE-4XG", "BackingT", Setting_BackingT, sfd.FileName)
                    WritePrivateProfileString("KE-4XG", "OngoingT", Setting_OngoingT, sfd.FileName)
                    WritePrivateProfileString("KE-4XG", "TDirect", Setting_TDirect, sfd.FileName)
                    WritePrivateProfileString("KE-4XG", "Engine34", Setting_Engine34, sfd.FileName)
                    WritePrivateProfileString("KE-4XG", "BackingS", Setting_BackingS, sfd.FileName)
                    WritePrivateProfileString("KE-4XG", "BackingSS", Setting_BackingSS, sfd.FileName)
                    WritePrivateProfileString("KE-4XG", "OngoingSS", Setting_OngoingSS, sfd.FileName)
                    WritePrivateProfileString("KE-4XG", "OngoingTS", Setting_OngoingTS, sfd.FileName)
                ElseIf SysCode = 6 Then
                    ' For SysCode 6 the written keys are exactly the twelve that the SysCode 6
                    ' load branch reads.
                    WritePrivateProfileString("KE-5XG", "IVS", Setting_IVS, sfd.FileName)
                    WritePrivateProfileString("KE-5XG", "NeutralSignal", Setting_NeutralSignal, sfd.FileName)
                    WritePrivateProfileString("KE-5XG", "ShiftFeedback", Setting_ShiftFeedback, sfd.FileName)
                    WritePrivateProfileString("KE-5XG", "ShiftPose", Setting_ShiftPose, sfd.FileName)
                    WritePrivateProfileString("KE-5XG", "TReady", Setting_TReady, sfd.FileName)
                    WritePrivateProfileString("KE-5XG", "BackingT", Setting_BackingT, sfd.FileName)
                    WritePrivateProfileString("KE-5XG", "OngoingT", Setting_OngoingT, sfd.FileName)
                    WritePrivateProfileString("KE-5XG", "Engine34", Setting_Engine34, sfd.FileName)
                    WritePrivateProfileString("KE-5XG", "BackingS", Setting_BackingS, sfd.FileName)
                    WritePrivateProfileString("KE-5XG", "OngoingVoltOut", Setting_OngoingVoltOut, sfd.FileName)
                    WritePrivateProfileString("KE-5XG", "OngoingPwmOut", Setting_OngoingPwmOut, sfd.FileName)
                    WritePrivateProfileString("KE-5XG", "OngoingAmpOut", Setting_OngoingAmpOut, sfd.FileName)
                ElseIf SysCode = 7 Then
                    ' For SysCode 7 the written keys are exactly the twelve that
                    ' LoadConfigSettings_insp reads for KE-6XG.
                    WritePrivateProfileString("KE-6XG", "ShiftPose", Setting_ShiftPose, sfd.FileName)
                    WritePrivateProfileString("KE-6XG", "ShiftDirect", Setting_ShiftDirect, sfd.FileName)
                    WritePrivateProfileString("KE-6XG", "TReady", Setting_TReady, sfd.FileName)
                    WritePrivateProfileString("KE-6XG", "BackingT", Setting_BackingT, sfd.FileName)
                    WritePrivateProfileString("KE-6XG", "OngoingT", Setting_OngoingT, sfd.FileName)
                    WritePrivateProfileString("KE-6XG", "Engine34", Setting_Engine34, sfd.FileName)
                    WritePrivateProfileString("KE-6XG", "BackingS", Setting_BackingS, sfd.FileName)
                    WritePrivateProfileString("KE-6XG", "BackingSS", Setting_BackingSS, sfd.FileName)
                    WritePrivateProfileString("KE-6XG", "OngoingSS", Setting_OngoingSS, sfd.FileName)
                    WritePrivateProfileString("KE-6XG", "OngoingVoltOut", Setting_OngoingVoltOut, sfd.FileName)
                    WritePrivateProfileString("KE-6XG", "OngoingPwmOut", Setting_OngoingPwmOut, sfd.FileName)
                    WritePrivateProfileString("KE-6XG", "OngoingAmpOut", Setting_OngoingAmpOut, sfd.FileName)
                ElseIf SysCode = 8 Then
                    ' For SysCode 8 the written keys are exactly the ten that
                    ' LoadConfigSettings_insp reads for KE-7XG.
                    WritePrivateProfileString("KE-7XG", "NeutralSignal", Setting_NeutralSignal, sfd.FileName)
                    WritePrivateProfileString("KE-7XG", "ShiftFeedback", Setting_ShiftFeedback, sfd.FileName)
                    WritePrivateProfileString("KE-7XG", "ShiftPose", Setting_ShiftPose, sfd.FileName)
                    WritePrivateProfileString("KE-7XG", "TReady", Setting_TReady, sfd.FileName)
                    WritePrivateProfileString("KE-7XG", "BackingT", Setting_BackingT, sfd.FileName)
                    WritePrivateProfileString("KE-7XG", "OngoingT", Setting_OngoingT, sfd.FileName)
                    WritePrivateProfileString("KE-7XG", "TDirect", Setting_TDirect, sfd.FileName)
                    WritePrivateProfileString("KE-7XG", "Engine34", Setting_Engine34, sfd.FileName)
                    WritePrivateProfileString("KE-7XG", "BackingS", Setting_BackingS, sfd.FileName)
                    WritePrivateProfileString("KE-7XG", "OngoingTS", Setting_OngoingTS, sfd.FileName)
                Else
                    Return 1
                End If

            ' Cancelling the dialog ends here with nothing written and any existing file left in
            ' place.
            Case Else
                Return 1
        End Select

        ' Reached after all keys of the current SysCode have been written.
        Return RetCode.Normal

    End Function
    ''' <summary>
    ''' Reads the KE-6XG or KE-7XG section from a fixed file in the ConfigSettings folder, with no
    ''' dialog. It uses the same 255 default, key-by-key early return and logging as
    ''' LoadConfigSettings.
    ''' </summary>
    Public Overrides Function LoadConfigSettings_insp() As Integer
        ' The Try covers path building and every read, so any exception ends as a logged
        ' ErrFileRead.
        Try
            ' Assigned in only one branch, and read only inside that branch.
            Dim cffileName As String

            '----------------------------------------------
            'ファイル読み込み
            '----------------------------------------------
            If SysCode = 7 Then
                ' A backslash is added only when DirectoryPath does not already end in one. For
                ' example, "C:\Tool" becomes "C:\Tool\ConfigSettings\ConfigData_KE-6XG_insp.ini",
                ' while "C:\" becomes "C:\ConfigSettings\ConfigData_KE-6XG_insp.ini".
                cffileName = My.Application.Info.DirectoryPath & If(Microsoft.VisualBasic.Right(My.Application.Info.DirectoryPath, 1) <> "\", "\", "") & "ConfigSettings\" & "ConfigData_KE-6XG_insp.ini"
                ' A missing file, section or key yields the 255 default, so the first key decides
                ' whether anything is read at all. An early return further down leaves the earlier
                ' properties already replaced.
                Setting_ShiftPose = GetPrivateProfileInt("KE-6XG", "ShiftPose", 255, cffileName)
                If Setting_ShiftPose = 255 Then Return RetCode.ErrFileRead
                Setting_ShiftDirect = GetPrivateProfileInt("KE-6XG", "ShiftDirect", 255, cffileName)
                If Setting_ShiftDirect = 255 Then Return RetCode.ErrFileRead
                Setting_TReady = GetPrivateProfileInt("KE-6XG", "TReady", 255, cffileName)
                If Setting_TReady = 255 Then Return RetCode.ErrFileRead
                Setting_BackingT = GetPrivateProfileInt("KE-6XG", "BackingT", 255, cffileName)
                If Setting_BackingT = 255 Then Return RetCode.ErrFileRead
                Setting_OngoingT = GetPrivateProfileInt("KE-6XG", "OngoingT", 255, cffileName)
                If Setting_OngoingT = 255 Then Return RetCode.ErrFileRead
                Setting_Engine34 = GetPrivateProfileInt("KE-6XG", "Engine34", 255, cffileName)
                If Setting_Engine34 = 255 Then Return RetCode.ErrFileRead
                Setting_BackingS = GetPrivateProfileInt("KE-6XG", "BackingS", 255, cffileName)
                If Setting_BackingS = 255 Then Return RetCode.ErrFileRead
                Setting_BackingSS = GetPrivateProfileInt("KE-6XG", "BackingSS", 255, cffileName)
                If Setting_BackingSS = 255 Then Return RetCode.ErrFileRead
                Setting_OngoingSS = GetPrivateProfileInt("KE-6XG", "OngoingSS", 255, cffileName)
                If Setting_OngoingSS = 255 Then Return RetCode.ErrFileRead
                Setting_OngoingVoltOut = GetPrivateProfileInt("KE-6XG", "OngoingVoltOut", 255, cffileName)
                If Setting_OngoingVoltOut = 255 Then Return RetCode.ErrFileRead
                Setting_OngoingPwmOut = GetPrivateProfileInt("KE-6XG", "OngoingPwmOut", 255, cffileName)
                If Setting_OngoingPwmOut = 255 Then Return RetCode.ErrFileRead
                Setting_OngoingAmpOut = GetPrivateProfileInt("KE-6XG", "OngoingAmpOut", 255, cffileName)
                If Setting_OngoingAmpOut = 255 Then Return RetCode.ErrFileRead
            ElseIf SysCode = 8 Then
                ' Same path rule as for SysCode 7, with the KE-7XG file name.
                cffileName = My.Application.Info.DirectoryPath & If(Microsoft.VisualBasic.Right(My.Application.Info.DirectoryPath, 1) <> "\", "\", "") & "ConfigSettings\" & "ConfigData_KE-7XG_insp.ini"
                ' NeutralSignal is read first for SysCode 8, so a file missing it changes no
                ' property.
                Setting_NeutralSignal = GetPrivateProfileInt("KE-7XG", "NeutralSignal", 255, cffileName)
                If Setting_NeutralSignal = 255 Then Return RetCode.ErrFileRead
                Setting_ShiftFeedback = GetPrivateProfileInt("KE-7XG", "ShiftFeedback", 255, cffileName)
                If Setting_ShiftFeedback = 255 Then Return RetCode.ErrFileRead
                Setting_ShiftPose = GetPrivateProfileInt("KE-7XG", "ShiftPose", 255, cffileName)
                If Setting_ShiftPose = 255 Then Return RetCode.ErrFileRead
                Setting_TReady = GetPrivateProfileInt("KE-7XG", "TReady", 255, cffileName)
                If Setting_TReady = 255 Then Return RetCode.ErrFileRead
                Setting_BackingT = GetPrivateProfileInt("KE-7XG", "BackingT", 255, cffileName)
                If Setting_BackingT = 255 Then Return RetCode.ErrFileRead
                Setting_OngoingT = GetPrivateProfileInt("KE-7XG", "OngoingT", 255, cffileName)
                If Setting_OngoingT = 255 Then Return RetCode.ErrFileRead
                Setting_TDirect = GetPrivateProfileInt("KE-7XG", "TDirect", 255, cffileName)
                If Setting_TDirect = 255 Then Return RetCode.ErrFileRead
                Setting_Engine34 = GetPrivateProfileInt("KE-7XG", "Engine34", 255, cffileName)
                If Setting_Engine34 = 255 Then Return RetCode.ErrFileRead
                Setting_BackingS = GetPrivateProfileInt("KE-7XG", "BackingS", 255, cffileName)
                If Setting_BackingS = 255 Then Return RetCode.ErrFileRead
                Setting_OngoingTS = GetPrivateProfileInt("KE-7XG", "OngoingTS", 255, cffileName)
                If Setting_OngoingTS = 255 Then Return RetCode.ErrFileRead
            Else
                ' SysCode 5 and 6 have no _insp file, so they return 1 here without reading
                ' anything or touching any property.
                Return 1
            End If
        Catch ex As Exception
            ' The exception details go only to the application log; the caller receives
            ' ErrFileRead.
            My.Application.Log.WriteException(ex)
            Return RetCode.ErrFileRead

        End Try
        ' Reached only after every key of the SysCode 7 or 8 section was read without a 255.
        Return RetCode.Normal

    End Function
End Class
