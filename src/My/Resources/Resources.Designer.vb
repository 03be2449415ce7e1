Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ZentaZo.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ActionReset() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ActionReset", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ActionScopeWindow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ActionScopeWindow", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Control00_0_InverterEnable() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Control00_0_InverterEnable", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Control00_1_InverterEnable() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Control00_1_InverterEnable", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Control01_0_ErrorHalt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Control01_0_ErrorHalt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Control01_1_ErrorHalt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Control01_1_ErrorHalt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Control02_0_ErrorOff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Control02_0_ErrorOff", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Control02_1_ErrorOff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Control02_1_ErrorOff", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Control03_0_AlternateFunction() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Control03_0_AlternateFunction", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Control03_1_AlternateFunction() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Control03_1_AlternateFunction", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Control04_0_FieldAttenuation() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Control04_0_FieldAttenuation", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Control04_1_FieldAttenuation() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Control04_1_FieldAttenuation", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Control05_0_JobModeActive() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Control05_0_JobModeActive", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Control05_1_JobModeActive() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Control05_1_JobModeActive", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Control06_0_ErrorAcknowledge() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Control06_0_ErrorAcknowledge", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Control06_1_ErrorAcknowledge() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Control06_1_ErrorAcknowledge", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Control07_0_SetpointEnable() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Control07_0_SetpointEnable", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Control07_1_SetpointEnable() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Control07_1_SetpointEnable", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IoClassAccessNo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IoClassAccessNo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IoClassBuffer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IoClassBuffer", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IoClassBuffer1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IoClassBuffer1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IoClassHeader() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IoClassHeader", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IoClassInputSys() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IoClassInputSys", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IoClassInputUsr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IoClassInputUsr", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IoClassOutputSys() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IoClassOutputSys", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IoClassOutputUsr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IoClassOutputUsr", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IoClassPrmSys() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IoClassPrmSys", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IoClassPrmSys1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IoClassPrmSys1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IoClassPrmUsr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IoClassPrmUsr", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IoClassPrmUsr1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IoClassPrmUsr1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LineClosing() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LineClosing", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LineNoServer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LineNoServer", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LineOpen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LineOpen", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LineTraffic1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LineTraffic1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LineTraffic2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LineTraffic2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LineTraffic3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LineTraffic3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LineTraffic4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LineTraffic4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property LogoApplication() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("LogoApplication", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property LogoFileND4Aktiv() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("LogoFileND4Aktiv", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LogoEVTEZA() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LogoEVTEZA", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MoveClassLinear() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MoveClassLinear", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MoveClassNeutral() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MoveClassNeutral", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MoveClassRotary() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MoveClassRotary", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ResultFalse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ResultFalse", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ResultOk() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ResultOk", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status00_0_Accomplished() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status00_0_Accomplished", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status00_1_Accomplished() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status00_1_Accomplished", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status01_0_Event() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status01_0_Event", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status01_1_Event() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status01_1_Event", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status02_0_RestoreEEP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status02_0_RestoreEEP", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status02_1_RestoreEEP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status02_1_RestoreEEP", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status03_0_PositionNotValid() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status03_0_PositionNotValid", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status03_1_PositionNotValid() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status03_1_PositionNotValid", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status04_0_LimitSwitchLeft() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status04_0_LimitSwitchLeft", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status04_1_LimitSwitchLeft() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status04_1_LimitSwitchLeft", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status05_0_LimitSwitchRight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status05_0_LimitSwitchRight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status05_1_LimitSwitchRight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status05_1_LimitSwitchRight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status06_0_PowerLost() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status06_0_PowerLost", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status06_1_PowerLost() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status06_1_PowerLost", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status07_0_FeedbackReady() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status07_0_FeedbackReady", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status07_1_FeedbackReady() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status07_1_FeedbackReady", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status08_0_InverterDisabled() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status08_0_InverterDisabled", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status08_1_InverterDisabled() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status08_1_InverterDisabled", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status09_0_NotBTB() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status09_0_NotBTB", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status09_1_NotBTB() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status09_1_NotBTB", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status10_0_Limited() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status10_0_Limited", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status10_1_Limited() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status10_1_Limited", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status11_0_LimitSwitch() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status11_0_LimitSwitch", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status11_1_LimitSwitch() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status11_1_LimitSwitch", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status12_0_Brake() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status12_0_Brake", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status12_0_Watch() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status12_0_Watch", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status12_1_Brake() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status12_1_Brake", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status12_1_Watch() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status12_1_Watch", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status13_0_ErrorState() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status13_0_ErrorState", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status13_1_ErrorState() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status13_1_ErrorState", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status14_0_ResetAktiv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status14_0_ResetAktiv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status14_1_ResetAktiv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status14_1_ResetAktiv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status15_0_SetpointDisable() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status15_0_SetpointDisable", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Status15_1_SetpointDisable() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status15_1_SetpointDisable", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TriggerNegative() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TriggerNegative", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TriggerPositive() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TriggerPositive", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property WarningDanger() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WarningDanger", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property WarningElectric() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WarningElectric", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
