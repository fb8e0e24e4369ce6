Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  强类型资源类，用于查找本地化的字符串等。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class LogMessages
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  返回此类使用的缓存的 ResourceManager 实例。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SeldeZa.LogMessages", GetType(LogMessages).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  使用此强类型资源类，重写当前线程的 CurrentUICulture 属性，
        '''  方法是通过所有资源查找。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  查找类似 BackingS 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_BackingS() As String
            Get
                Return ResourceManager.GetString("C_BackingS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 BackingSS 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_BackingSS() As String
            Get
                Return ResourceManager.GetString("C_BackingSS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 BackingT 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_BackingT() As String
            Get
                Return ResourceManager.GetString("C_BackingT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Engine3_4 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_Engine34() As String
            Get
                Return ResourceManager.GetString("C_Engine34", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 HandyTS 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_HandyTS() As String
            Get
                Return ResourceManager.GetString("C_HandyTS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 IVS_K2008 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_IVS() As String
            Get
                Return ResourceManager.GetString("C_IVS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 NeutralSignal 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_NeutralSignal() As String
            Get
                Return ResourceManager.GetString("C_NeutralSignal", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 OngoingAmpOut 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_OngoingAmpOut() As String
            Get
                Return ResourceManager.GetString("C_OngoingAmpOut", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 OngoingPwmOut 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_OngoingPwmOut() As String
            Get
                Return ResourceManager.GetString("C_OngoingPwmOut", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 OngoingSS 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_OngoingSS() As String
            Get
                Return ResourceManager.GetString("C_OngoingSS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 OngoingT 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_OngoingT() As String
            Get
                Return ResourceManager.GetString("C_OngoingT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 OngoingTS 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_OngoingTS() As String
            Get
                Return ResourceManager.GetString("C_OngoingTS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 OngoingVoltOut 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_OngoingVoltOut() As String
            Get
                Return ResourceManager.GetString("C_OngoingVoltOut", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 ShiftDirect 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_ShiftDirect() As String
            Get
                Return ResourceManager.GetString("C_ShiftDirect", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 ShiftFeedback 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_ShiftFeedback() As String
            Get
                Return ResourceManager.GetString("C_ShiftFeedback", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 ShiftPose 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_ShiftPose() As String
            Get
                Return ResourceManager.GetString("C_ShiftPose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 TDirect 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_TDirect() As String
            Get
                Return ResourceManager.GetString("C_TDirect", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 TReady 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property C_TReady() As String
            Get
                Return ResourceManager.GetString("C_TReady", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 ClearCheck 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property ClearCheck() As String
            Get
                Return ResourceManager.GetString("ClearCheck", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 {0} A 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property CV_Ampere() As String
            Get
                Return ResourceManager.GetString("CV_Ampere", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Invalid Value 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property CV_Invalid() As String
            Get
                Return ResourceManager.GetString("CV_Invalid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Left-Right 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property CV_LeftRightShift() As String
            Get
                Return ResourceManager.GetString("CV_LeftRightShift", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Lever 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property CV_Lever() As String
            Get
                Return ResourceManager.GetString("CV_Lever", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Linear 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property CV_Linear() As String
            Get
                Return ResourceManager.GetString("CV_Linear", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 {0} mm 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property CV_mm() As String
            Get
                Return ResourceManager.GetString("CV_mm", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Nonlinear 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property CV_Nonlinear() As String
            Get
                Return ResourceManager.GetString("CV_Nonlinear", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Nonlinear1 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property CV_Nonlinear1() As String
            Get
                Return ResourceManager.GetString("CV_Nonlinear1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Nonlinear2 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property CV_Nonlinear2() As String
            Get
                Return ResourceManager.GetString("CV_Nonlinear2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 OngoingTS 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property CV_OngoingTS() As String
            Get
                Return ResourceManager.GetString("CV_OngoingTS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 {0} % 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property CV_Percent() As String
            Get
                Return ResourceManager.GetString("CV_Percent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 {0} Sec 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property CV_Sec() As String
            Get
                Return ResourceManager.GetString("CV_Sec", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Valid Value 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property CV_Valid() As String
            Get
                Return ResourceManager.GetString("CV_Valid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 {0} V 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property CV_Voltage() As String
            Get
                Return ResourceManager.GetString("CV_Voltage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Change Parameter 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property E_1() As String
            Get
                Return ResourceManager.GetString("E_1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Zero Reset {0} 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property E_2() As String
            Get
                Return ResourceManager.GetString("E_2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Establish FAIL 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property E_FAIL() As String
            Get
                Return ResourceManager.GetString("E_FAIL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Establish Latest SW history 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property E_Latest() As String
            Get
                Return ResourceManager.GetString("E_Latest", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Number Of State 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property E_NONE() As String
            Get
                Return ResourceManager.GetString("E_NONE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Normal 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property E_NORMAL() As String
            Get
                Return ResourceManager.GetString("E_NORMAL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 More than State 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property E_With() As String
            Get
                Return ResourceManager.GetString("E_With", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Less than State 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property E_Without() As String
            Get
                Return ResourceManager.GetString("E_Without", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似  的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property F_Status() As String
            Get
                Return ResourceManager.GetString("F_Status", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Port 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property F_Status_CP() As String
            Get
                Return ResourceManager.GetString("F_Status_CP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Stbd. 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property F_Status_CS() As String
            Get
                Return ResourceManager.GetString("F_Status_CS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Port 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property F_Status_PORT() As String
            Get
                Return ResourceManager.GetString("F_Status_PORT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Stbd. 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property F_Status_STBD() As String
            Get
                Return ResourceManager.GetString("F_Status_STBD", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 {0}:{1:D2} の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property F_TimeSpan() As String
            Get
                Return ResourceManager.GetString("F_TimeSpan", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 InitCheck 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property InitCheck() As String
            Get
                Return ResourceManager.GetString("InitCheck", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 InspecCheck 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property InspecCheck() As String
            Get
                Return ResourceManager.GetString("InspecCheck", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Current 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property S_Current() As String
            Get
                Return ResourceManager.GetString("S_Current", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Pre-Harf 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property S_PreHarf() As String
            Get
                Return ResourceManager.GetString("S_PreHarf", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Pre-One 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property S_PreOne() As String
            Get
                Return ResourceManager.GetString("S_PreOne", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 SelectAll 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property SelectAll() As String
            Get
                Return ResourceManager.GetString("SelectAll", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 和手のパラメーター設定に失敗しました の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property SettingNG() As String
            Get
                Return ResourceManager.GetString("SettingNG", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 利き手のパラメーターを設定しました の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property SettingOK() As String
            Get
                Return ResourceManager.GetString("SettingOK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Action 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_ACT() As String
            Get
                Return ResourceManager.GetString("T_ACT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Action Type 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_Action() As String
            Get
                Return ResourceManager.GetString("T_Action", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CLEAR 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_ButtonClear() As String
            Get
                Return ResourceManager.GetString("T_ButtonClear", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CLOSE 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_ButtonClose() As String
            Get
                Return ResourceManager.GetString("T_ButtonClose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 DETAILS 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_ButtonDetail() As String
            Get
                Return ResourceManager.GetString("T_ButtonDetail", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 LOAD LATEST 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_ButtonLatest() As String
            Get
                Return ResourceManager.GetString("T_ButtonLatest", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 LIST 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_ButtonList() As String
            Get
                Return ResourceManager.GetString("T_ButtonList", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 LOG 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_ButtonLog() As String
            Get
                Return ResourceManager.GetString("T_ButtonLog", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 LOGCH 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_ButtonLogCH() As String
            Get
                Return ResourceManager.GetString("T_ButtonLogCH", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Next 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_ButtonNext() As String
            Get
                Return ResourceManager.GetString("T_ButtonNext", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Previous 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_ButtonPrevious() As String
            Get
                Return ResourceManager.GetString("T_ButtonPrevious", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 SAVE 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_ButtonSave() As String
            Get
                Return ResourceManager.GetString("T_ButtonSave", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Cancel 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_Cancel() As String
            Get
                Return ResourceManager.GetString("T_Cancel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CH0(Left) 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CH_Left0() As String
            Get
                Return ResourceManager.GetString("T_CH_Left0", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CH1(Left) 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CH_Left1() As String
            Get
                Return ResourceManager.GetString("T_CH_Left1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Operation 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CH_Operation() As String
            Get
                Return ResourceManager.GetString("T_CH_Operation", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CH0(Right) 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CH_Right0() As String
            Get
                Return ResourceManager.GetString("T_CH_Right0", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CH1(Right) 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CH_Right1() As String
            Get
                Return ResourceManager.GetString("T_CH_Right1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Voltage(*) 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CH_Vol() As String
            Get
                Return ResourceManager.GetString("T_CH_Vol", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Clear 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_Clear() As String
            Get
                Return ResourceManager.GetString("T_Clear", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CodeB 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_Code() As String
            Get
                Return ResourceManager.GetString("T_Code", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 COM Error 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_ComError() As String
            Get
                Return ResourceManager.GetString("T_ComError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Configuration 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_ConfigSetting() As String
            Get
                Return ResourceManager.GetString("T_ConfigSetting", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Action receiving(2nd) 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ActSensor1() As String
            Get
                Return ResourceManager.GetString("T_CU_ActSensor1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Action receiving(1st) 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ActSensor2() As String
            Get
                Return ResourceManager.GetString("T_CU_ActSensor2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU LeftLever Output 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_LeftLeverOut() As String
            Get
                Return ResourceManager.GetString("T_CU_LeftLeverOut", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Left Open 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_LeftOpen() As String
            Get
                Return ResourceManager.GetString("T_CU_LeftOpen", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Lever 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_Lever() As String
            Get
                Return ResourceManager.GetString("T_CU_Lever", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Engine Current 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_MotorAmp() As String
            Get
                Return ResourceManager.GetString("T_CU_MotorAmp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Operation angle 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_Operation() As String
            Get
                Return ResourceManager.GetString("T_CU_Operation", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU ConvertOrderLeftLever 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_RcLeftLever() As String
            Get
                Return ResourceManager.GetString("T_CU_RcLeftLever", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU ConvertOrderRightLever 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_RcRightLever() As String
            Get
                Return ResourceManager.GetString("T_CU_RcRightLever", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU RightLever Output 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_RightLeverOut() As String
            Get
                Return ResourceManager.GetString("T_CU_RightLeverOut", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Right Open 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_RightOpen() As String
            Get
                Return ResourceManager.GetString("T_CU_RightOpen", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Control Lever Current 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ShiftAmp() As String
            Get
                Return ResourceManager.GetString("T_CU_ShiftAmp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Control LeverFR Current 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ShiftFRAmp() As String
            Get
                Return ResourceManager.GetString("T_CU_ShiftFRAmp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Control LeverN Current 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ShiftNAmp() As String
            Get
                Return ResourceManager.GetString("T_CU_ShiftNAmp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU ControlLever Output 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ShiftOut() As String
            Get
                Return ResourceManager.GetString("T_CU_ShiftOut", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU ControlLever Output Candela 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ShiftOutCan() As String
            Get
                Return ResourceManager.GetString("T_CU_ShiftOutCan", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Control Lever angle 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ShiftPos() As String
            Get
                Return ResourceManager.GetString("T_CU_ShiftPos", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU ControlLever CU Temp 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ShiftTemp() As String
            Get
                Return ResourceManager.GetString("T_CU_ShiftTemp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Control Lever Voltage 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ShiftVol() As String
            Get
                Return ResourceManager.GetString("T_CU_ShiftVol", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Status Current 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_Status() As String
            Get
                Return ResourceManager.GetString("T_CU_Status", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Status CU 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_StatusCU() As String
            Get
                Return ResourceManager.GetString("T_CU_StatusCU", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Throttle Current 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ThrottleAmp() As String
            Get
                Return ResourceManager.GetString("T_CU_ThrottleAmp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Throttle Output 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ThrottleOut() As String
            Get
                Return ResourceManager.GetString("T_CU_ThrottleOut", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Throttle Output Candela 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ThrottleOutCan() As String
            Get
                Return ResourceManager.GetString("T_CU_ThrottleOutCan", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Throttle Output current 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ThrottleOutCurrent() As String
            Get
                Return ResourceManager.GetString("T_CU_ThrottleOutCurrent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Throottle Output method 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ThrottleOutputMethod() As String
            Get
                Return ResourceManager.GetString("T_CU_ThrottleOutputMethod", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Throttle OutputType 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ThrottleOutPwm() As String
            Get
                Return ResourceManager.GetString("T_CU_ThrottleOutPwm", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Throottle Output voltage 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ThrottleOutVoltage() As String
            Get
                Return ResourceManager.GetString("T_CU_ThrottleOutVoltage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Throttle Angle 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ThrottlePos() As String
            Get
                Return ResourceManager.GetString("T_CU_ThrottlePos", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Throottle CU Temp 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ThrottleTemp() As String
            Get
                Return ResourceManager.GetString("T_CU_ThrottleTemp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Throttle Voltage 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_ThrottleVol() As String
            Get
                Return ResourceManager.GetString("T_CU_ThrottleVol", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Lever Voltage 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_UnitVol1() As String
            Get
                Return ResourceManager.GetString("T_CU_UnitVol1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Input Voltage 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_UnitVol2() As String
            Get
                Return ResourceManager.GetString("T_CU_UnitVol2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CU Output Candela 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_VCan() As String
            Get
                Return ResourceManager.GetString("T_CU_VCan", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CVSFT Current 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_CU_VSFTAmp() As String
            Get
                Return ResourceManager.GetString("T_CU_VSFTAmp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 DIP-SW 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_DIPSW() As String
            Get
                Return ResourceManager.GetString("T_DIPSW", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 ERROR 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_Error() As String
            Get
                Return ResourceManager.GetString("T_Error", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CSV FILE(*.csv)|*.csv 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_FileFilter() As String
            Get
                Return ResourceManager.GetString("T_FileFilter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Log File Format Failed の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_FileReadError() As String
            Get
                Return ResourceManager.GetString("T_FileReadError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Log FIle Save の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_FileSave() As String
            Get
                Return ResourceManager.GetString("T_FileSave", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Please select Log File. の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_FileSelect() As String
            Get
                Return ResourceManager.GetString("T_FileSelect", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Log File Save Failed の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_FileWriteError() As String
            Get
                Return ResourceManager.GetString("T_FileWriteError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 CH 0 の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_GroupCH() As String
            Get
                Return ResourceManager.GetString("T_GroupCH", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Language の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_GroupLanguage() As String
            Get
                Return ResourceManager.GetString("T_GroupLanguage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 History Details の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_HistoryDetails() As String
            Get
                Return ResourceManager.GetString("T_HistoryDetails", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Input Error の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_InputError() As String
            Get
                Return ResourceManager.GetString("T_InputError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 KE4plus_XG の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_Ke4xg() As String
            Get
                Return ResourceManager.GetString("T_Ke4xg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 KE5plus_XG の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_Ke5xg() As String
            Get
                Return ResourceManager.GetString("T_Ke5xg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 KE6plus_XG の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_Ke6xg() As String
            Get
                Return ResourceManager.GetString("T_Ke6xg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 KE7plus_XG の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_Ke7xg() As String
            Get
                Return ResourceManager.GetString("T_Ke7xg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Language の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_Language() As String
            Get
                Return ResourceManager.GetString("T_Language", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Log File Type の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_LogType() As String
            Get
                Return ResourceManager.GetString("T_LogType", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 NG の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_NG() As String
            Get
                Return ResourceManager.GetString("T_NG", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 No の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_No() As String
            Get
                Return ResourceManager.GetString("T_No", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Node の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_Node() As String
            Get
                Return ResourceManager.GetString("T_Node", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Node s の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_Nodes() As String
            Get
                Return ResourceManager.GetString("T_Nodes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Not set の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_NotSet() As String
            Get
                Return ResourceManager.GetString("T_NotSet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Number of digit の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_NumberOfDigits() As String
            Get
                Return ResourceManager.GetString("T_NumberOfDigits", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 OK の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_OK() As String
            Get
                Return ResourceManager.GetString("T_OK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 The port could not be opened. Please select the port. の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_PortSelect() As String
            Get
                Return ResourceManager.GetString("T_PortSelect", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 QR CODE の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_QRCode() As String
            Get
                Return ResourceManager.GetString("T_QRCode", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Please select Sytem の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_SelectSystem() As String
            Get
                Return ResourceManager.GetString("T_SelectSystem", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Serial の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_Serial() As String
            Get
                Return ResourceManager.GetString("T_Serial", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 System の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_System() As String
            Get
                Return ResourceManager.GetString("T_System", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Invalid System Code の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_SystemCodeError() As String
            Get
                Return ResourceManager.GetString("T_SystemCodeError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Time の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_Time() As String
            Get
                Return ResourceManager.GetString("T_Time", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Invalid Unit Code の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_UnitCodeError() As String
            Get
                Return ResourceManager.GetString("T_UnitCodeError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Write の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_WriteSerial() As String
            Get
                Return ResourceManager.GetString("T_WriteSerial", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 Yes の本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property T_Yes() As String
            Get
                Return ResourceManager.GetString("T_Yes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 UpdateCheck 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property UpdateCheck() As String
            Get
                Return ResourceManager.GetString("UpdateCheck", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找类似 UserInitCheck 的本地化字符串。
        '''</summary>
        Friend Shared ReadOnly Property UserInitCheck() As String
            Get
                Return ResourceManager.GetString("UserInitCheck", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
