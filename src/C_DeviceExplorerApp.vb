' Builds the application's page set and drives its periodic background work. PageCreate sets the
' window title and registers the logo as a directory page. It then adds the classic pages in
' order, followed by the editable, log, Xram and configurable pages. The scope signal page is kept
' in a field, bound to ScopeScreen and ticked together with it by BackgroundTick, so PageCreate
' must have run before the first tick.
Partial Public Class C_DeviceExplorerApp
    Inherits C_DeviceExplorer40Base

    ' variables =============================================================


    Public PageScopeSignal As PageScopeSignal

    ' routines ==============================================================

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub PageCreate(ByRef Timer As System.Windows.Forms.Timer)
        ' all implemented pages
        Text = "ZentaZo Version 3"
        PageDirectoryAdd(New PageLogo())
        PageClassicAdd(New PageScaleInformation)
        PageClassicAdd(New PageScalePosition)
        PageClassicAdd(New PageScaleSpeed)
        PageClassicAdd(New PageScaleRamp)
        PageClassicAdd(New PageScaleCurrent)
        PageClassicAdd(New PageGeneralScalingGearFactor)
        PageClassicAdd(New PageTroubleshooting)
        PageClassicAdd(New PageErrorHistory)
        PageClassicAdd(New PageStat)
        PageClassicAdd(New PageMotorGeneral)
        PageClassicAdd(New PageCanEvtezaMapping)
        PageClassicAdd(New PageJobControlGeneral)
        PageClassicAdd(New PageJobControlEditor)
        PageClassicAdd(New PageListNd50RingBuffer)
        ' Held in the public field so that BackgroundTick can reach this page. It is added like
        ' the others and then bound to the shared ScopeScreen.
        PageScopeSignal = New PageScopeSignal
        PageClassicAdd(PageScopeSignal)
        PageScopeSignal.SetScopeWindow(ScopeScreen)
        PageEditableAdd()
        PageLogAdd()
        PageXramAdd()
        PageConfigurableCreate(100)
    End Sub

    Public Overrides Sub BackgroundTick()
        ' The field is assigned in PageCreate, so a tick arriving earlier would find it Nothing.
        PageScopeSignal.BackgroundTick()
        ScopeScreen.BackgroundTick()
    End Sub
End Class
