' A WinForms user control that shows a device's pages in a tree, shows motion values in status-bar
' fields and builds configurable monitor pages from semicolon-separated files. Configure stores
' the dictionary and timer and installs fallback status registers. ConnectToDevice stores the map
' and allocates the status variables, and PrepareForDeviceGeneric or PrepareForDeviceActual then
' creates pages, rebuilds the tree and shows the selected page. On each SysTick, fresh or zeroed
' register data is read from the map, the DisplayUpdate hook runs and the selected page is ticked.
' PageClassic holds every page, and each page and its tree node carry the page's array index as
' Tag, with 0 on path-only folder nodes. The order matters because Dictionary and Map stay Nothing
' until Configure and ConnectToDevice run.
Option Explicit On
Option Strict On

Imports System.IO

Partial Public Class C_DeviceExplorerDeviceBase
    Inherits UserControl

    ' ---------------------------------------------------------------------------
    '       s u b c l a s s e s
    ' ---------------------------------------------------------------------------

    Public Class ControlStripItem_t
        ''' <summary>
        ''' Used only to build the button name "Tsb" plus this number in ControlStripItemConfigure.
        ''' </summary>
        Public Value As Integer
        ''' <summary>
        ''' Button that ControlStripItemConfigure puts into TsDeviceControl and ControlStripRemove
        ''' takes out again.
        ''' </summary>
        Public Tsi As ToolStripButton
        Public Image0 As Image
        Public Image1 As Image
        Public Tooltip As String
        ''' <summary>
        ''' Attached to the button's Click event when the item is configured.
        ''' </summary>
        Public Handler As EventHandler

        Public Sub New(ByVal NewValue As Integer)
            Value = NewValue
        End Sub
    End Class

    ''' <summary>
    ''' Orders tree nodes by their integer Tag, which is the page's index in PageClassic. Only when
    ''' both Tags are 0 (folder nodes, or a folder and page 0) are nodes ordered by text.
    ''' </summary>
    Public Class NodeSorter
        Implements IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim tx As TreeNode = CType(x, TreeNode)
            Dim ty As TreeNode = CType(y, TreeNode)

            ' Example: Tags 0 and 0 compare "Motor" with "Axis" alphabetically. Tags 3 and 5
            ' return -2, so page 3 comes first. Tag 0 against Tag 4 returns -4, so folders come
            ' before indexed pages.
            If CType(tx.Tag, Integer) = 0 And CType(ty.Tag, Integer) = 0 Then
                Return String.Compare(tx.Text, ty.Text)
            Else
                Return CType(tx.Tag, Integer) - CType(ty.Tag, Integer)
            End If
        End Function
    End Class

    ' ---------------------------------------------------------------------------
    '         m e t a    v a r i a b l e s
    ' ---------------------------------------------------------------------------

    Public Enum E_MT
        ''' <summary>
        ''' These values are used as indexes into ExplorerRegister, Variables and StatusFields:
        ''' Reset 1, Toolbar 2, Status 3, Position 4, Speed 5, Current 6, ErrorCode 7, Temperature
        ''' 8, Statusbar7 9, Statusbar8 10. Index 10 is the highest slot an "explorer" file line can
        ''' fill.
        ''' </summary>
        Reset = 1
        Toolbar
        Status
        Position
        Speed
        Current
        ErrorCode
        Temperature
        Statusbar7
        Statusbar8
    End Enum

    ' ---------------------------------------------------------------------------
    '         m e m b e r    v a r i a b l e s
    ' ---------------------------------------------------------------------------

    Protected ExplorerRegister() As C_DescriptionRegister
    ''' <summary>
    ''' Decoded register values, with the same upper bound as ExplorerRegister. Slots 0 and 1 are
    ''' never written by the shown code.
    ''' </summary>
    Protected Variables() As Integer
    ''' <summary>
    ''' Cleared by Lock and set by Unlock. While it is False, the reset button does nothing.
    ''' </summary>
    Protected ExplorerActiveFlag As Boolean = True
    ''' <summary>
    ''' SysTick clears this after ticking the active page. While it is True, GetPageNovobusQuality
    ''' reports good quality.
    ''' </summary>
    Private PageChange As Boolean = False
    Private PageLock As Boolean = True
    ''' <summary>
    ''' Every page the control hosts. A page's position here equals the Tag that PageTreeBuildup
    ''' gives the page and its tree node.
    ''' </summary>
    Private PageClassic() As C_PageBase = New C_PageBase() {}
    ''' <summary>
    ''' Created the first time a node is made bold, then reused for every later active node.
    ''' </summary>
    Private BoldNodeFont As Font = Nothing
    ''' <summary>
    ''' Pages filled from the configuration files. Each one is also appended to PageClassic.
    ''' </summary>
    Private PageConfigureable() As PageMonitorConfigureableV3 = New PageMonitorConfigureableV3() {}
    Protected ControlStrip() As ControlStripItem_t = New ControlStripItem_t() {}
    Protected Dictionary As C_DictionaryApp = Nothing
    Protected Map As C_NbMap = Nothing
    Protected Timer As Timer = Nothing
    Protected StatusFields() As ToolStripStatusLabel

    Public Sub New()

        InitializeComponent()
    End Sub

    ' ---------------------------------------------------------------------------
    '       v a r i a b l e s
    ' ---------------------------------------------------------------------------

    Protected Sub RegisterDefineFallback()

        ' Upper bound 3: slot 2 holds the "Control" register and slot 3 the "Status" register, and
        ' slots 0 and 1 stay Nothing. With this set, no motion field has a register, because
        ' Position is index 4.
        ReDim ExplorerRegister(3)
        ExplorerRegister(2) = Dictionary.RegisterByName("Control", 0, False)
        ExplorerRegister(3) = Dictionary.RegisterByName("Status", 0, False)
    End Sub

    Protected Sub StatusFieldsDefine()

        ' Sized up to Temperature (indexes 0 to 8), but only the four motion slots are filled.
        ReDim StatusFields(E_MT.Temperature)

        StatusFields(E_MT.Position) = TssPosition
        StatusFields(E_MT.Speed) = TssSpeed
        StatusFields(E_MT.Current) = TssCurrent
        StatusFields(E_MT.Temperature) = TssTemperature
    End Sub

    Protected Overridable Sub VariablesDefines()

        ' This is the upper index, not a count. For an explorer line with four register names,
        ' ExplorerRegister has upper bound 5, so this is 5.
        Dim sizeOfRegisterList As Integer = ExplorerRegister.Length - 1

        ReDim Variables(sizeOfRegisterList)

        ' Sub-index 1 of the explorer map entry becomes the reset object. Sub-indexes 2 upward are
        ' bound by name to the registers in ExplorerRegister.
        Map.SubIndexAllocate(C_NbMap.E_MI.EXPLORER_RT, sizeOfRegisterList)
        Map.setObj(C_NbMap.E_MI.EXPLORER_RT, 1, 0, C_NbMap.E_ObjSize.ND_RESET)

        For indexOfRegister As Integer = 2 To sizeOfRegisterList

            Map.setObjByName(Dictionary, C_NbMap.E_MI.EXPLORER_RT, indexOfRegister, ExplorerRegister(indexOfRegister).GetName())
        Next

        ' The set of registers may have just changed, so the tooltips are rebuilt to match the new
        ' bounds.
        DisplayMotionDataTooltip()
    End Sub

    ''' <summary>
    ''' For each mapped sub-index from 2 upward, reads the raw 64-bit value and converts it with
    ''' that register's user data type. VariablesDefines must have sized Variables first.
    ''' </summary>
    Protected Overridable Sub VariablesUpdate()

        Dim dataOfVariable As Long

        For indexOfRegister As Integer = 2 To Variables.Length - 1

            dataOfVariable = Map.getData(C_NbMap.E_MI.EXPLORER_RT, indexOfRegister)
            Variables(indexOfRegister) = Dictionary.Types.Btp64ToInteger(dataOfVariable, ExplorerRegister(indexOfRegister).GetUsrDataType())
        Next
    End Sub

    ''' <summary>
    ''' Zeroes the values when the map reports invalid data. If Variables has not been allocated
    ''' yet, the failure is logged instead of thrown.
    ''' </summary>
    Protected Overridable Sub VariablesInvalid()

        Try
            For indexOfRegister As Integer = 2 To Variables.Length - 1

                Variables(indexOfRegister) = 0
            Next
        Catch ex As Exception
            Dictionary.Log("device explorer base: no variables!")
        End Try
    End Sub

    ' ---------------------------------------------------------------------------
    '      d i s p l a y   m o t i o n   d a t a
    ' ---------------------------------------------------------------------------

    Protected Sub DisplayMotionDataTooltip()

        ' A field gets a tooltip only when its E_MT index lies within the register bounds;
        ' otherwise its tooltip is cleared. Example: upper index 5 gives tooltips to Position (4)
        ' and Speed (5) and clears those of Current and Temperature.
        Dim indexOfVariables As Integer = Variables.Length - 1

        If E_MT.Position <= indexOfVariables Then
            TssPosition.ToolTipText = ExplorerRegister(E_MT.Position).GetDescriptionLong()
        Else
            TssPosition.ToolTipText = Nothing
        End If

        If E_MT.Speed <= indexOfVariables Then
            TssSpeed.ToolTipText = ExplorerRegister(E_MT.Speed).GetDescriptionLong()
        Else
            TssSpeed.ToolTipText = Nothing
        End If

        If E_MT.Current <= indexOfVariables Then
            TssCurrent.ToolTipText = ExplorerRegister(E_MT.Current).GetDescriptionLong()
        Else
            TssCurrent.ToolTipText = Nothing
        End If

        If E_MT.Temperature <= indexOfVariables Then
            TssTemperature.ToolTipText = ExplorerRegister(E_MT.Temperature).GetDescriptionLong()
        Else
            TssTemperature.ToolTipText = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Writes the value, formatted with its unit, only for fields within the register bounds.
    ''' Fields outside the bounds keep whatever text they had, such as "---".
    ''' </summary>
    Protected Sub DisplayMotionDataValid()

        Dim indexOfVariables As Integer = Variables.Length - 1

        If E_MT.Position <= indexOfVariables Then

            TssPosition.Text = Dictionary.Types.IncrementsToStringWithUnit(Variables(E_MT.Position), ExplorerRegister(E_MT.Position).GetUsrDataType(), False, 1.0, ExplorerRegister(E_MT.Position).GetUsrUnitName())
        End If

        If E_MT.Speed <= indexOfVariables Then

            TssSpeed.Text = Dictionary.Types.IncrementsToStringWithUnit(Variables(E_MT.Speed), ExplorerRegister(E_MT.Speed).GetUsrDataType(), False, 1.0, ExplorerRegister(E_MT.Speed).GetUsrUnitName())
        End If

        If E_MT.Current <= indexOfVariables Then

            TssCurrent.Text = Dictionary.Types.IncrementsToStringWithUnit(Variables(E_MT.Current), ExplorerRegister(E_MT.Current).GetUsrDataType(), False, 1.0, ExplorerRegister(E_MT.Current).GetUsrUnitName())
        End If

        If E_MT.Temperature <= indexOfVariables Then

            TssTemperature.Text = Dictionary.Types.IncrementsToStringWithUnit(Variables(E_MT.Temperature), ExplorerRegister(E_MT.Temperature).GetUsrDataType(), False, 1.0, ExplorerRegister(E_MT.Temperature).GetUsrUnitName())
        End If

    End Sub

    ''' <summary>
    ''' Marks all four motion fields as unknown, whatever the register bounds are.
    ''' </summary>
    Protected Sub DisplayMotionDataInvalid()

        TssPosition.Text = "---"
        TssSpeed.Text = "---"
        TssCurrent.Text = "---"
        TssTemperature.Text = "---"
    End Sub

    ''' <summary>
    ''' Hook that SysTick calls after the variables are refreshed or zeroed. The base version shows
    ''' nothing.
    ''' </summary>
    Protected Overridable Sub DisplayUpdate(ByVal IsDataValid As Boolean)

    End Sub


    ' ---------------------------------------------------------------------------
    '         p a g e    m a n a g e m e n t
    ' ---------------------------------------------------------------------------

    Protected Overridable Sub PageCreate(ByRef Timer As Timer)

    End Sub

    ''' <summary>
    ''' Page 0 is the fallback page. Errors are ignored, for example when PageClassic is still
    ''' empty.
    ''' </summary>
    Private Sub PageActivatePageZero()

        Try
            ' A page that may not be changed is shown but disabled.
            PageClassic(0).Enabled = PageClassic(0).IsAllowedToChange()
            PageClassic(0).PageActive()
            PageClassic(0).BringToFront()
            PageClassic(0).Show()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Shows the page whose index is the selected node's Tag. If nothing is selected or the Tag is
    ''' out of range, the exception falls back to page 0. A folder node's Tag is 0, so it also shows
    ''' page 0.
    ''' </summary>
    Private Sub PageActivatePreviousSelected()

        Dim newNode As TreeNode
        Dim newTag As Integer

        Try
            newNode = CType(TC_PageTree.SelectedNode, TreeNode)

            newTag = CInt(newNode.Tag)

            PageClassic(newTag).Enabled = PageClassic(newTag).IsAllowedToChange()
            PageClassic(newTag).PageActive()
            PageClassic(newTag).BringToFront()
            PageClassic(newTag).Show()

            ' The tree node is made bold to mark the active page, except for the logo page.
            If PageClassic(newTag).GetPageContentsId() <> C_PageBase.E_PageContents.CompanyLogo Then

                If IsNothing(BoldNodeFont) Then BoldNodeFont = New Font(TC_PageTree.Font.FontFamily, TC_PageTree.Font.Size, FontStyle.Bold)
                newNode.NodeFont = BoldNodeFont
                ' Assigning the same Text makes the TreeView measure the node again with the bold
                ' font, so the label is not clipped.
                newNode.Text = newNode.Text
            End If

        Catch
            PageActivatePageZero()
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of PageActivatePreviousSelected: it deactivates and hides the selected page and
    ''' resets its node to the tree's default font. With no selection, nothing happens.
    ''' </summary>
    Private Sub PageHideSelectedPage()

        Dim newNode As TreeNode
        Dim newTag As Integer

        Try
            newNode = CType(TC_PageTree.SelectedNode, TreeNode)

            newTag = CInt(newNode.Tag)

            PageClassic(newTag).PageDeactive()
            PageClassic(newTag).Hide()

            newNode.NodeFont = Nothing

        Catch
        End Try
    End Sub

    ' ---------------------------------------------------------------------------
    '         c o n t r o l   s t r i p
    ' ---------------------------------------------------------------------------

    Protected Sub StripDefines()

        ' Layout is suspended while buttons are removed and added again, so the strip is laid out
        ' once at the end.
        TsDeviceControl.SuspendLayout()

        ControlStripRemove()
        ControlStripDefines()

        TsDeviceControl.ResumeLayout()
    End Sub

    Protected Sub ControlStripRemove()

        ' Only takes the buttons off the strip. The ControlStrip array itself is left as it is for
        ' ControlStripDefines to handle.
        For Each controlItem As ControlStripItem_t In ControlStrip

            If TsDeviceControl.Items.Contains(controlItem.Tsi) Then
                TsDeviceControl.Items.Remove(controlItem.Tsi)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Hook for adding device buttons. The base version adds none.
    ''' </summary>
    Protected Overridable Sub ControlStripDefines()

    End Sub

    ''' <summary>
    ''' Tsi, Tooltip and Handler must be set before the call. Each item is inserted at position 0,
    ''' so the item configured last appears first on the strip.
    ''' </summary>
    Protected Sub ControlStripItemConfigure(ByRef Item As ControlStripItem_t)

        Item.Tsi.DisplayStyle = ToolStripItemDisplayStyle.Image
        Item.Tsi.ImageTransparentColor = Color.Magenta
        Item.Tsi.Name = "Tsb" & Item.Value.ToString()
        Item.Tsi.Size = New Size(23, 22)
        Item.Tsi.ToolTipText = Item.Tooltip

        TsDeviceControl.Items.Insert(0, Item.Tsi)
        AddHandler Item.Tsi.Click, Item.Handler

    End Sub

    ' ---------------------------------------------------------------------------
    '         c o n f i g u r e   a n d   c o n n e c t 
    ' ---------------------------------------------------------------------------

    Public Sub Configure(ByRef NewDictionary As C_DictionaryApp, ByRef NewTimer As Timer)

        ' Dictionary is assigned first because RegisterDefineFallback looks up registers through
        ' it.
        Dictionary = NewDictionary
        Timer = NewTimer

        RegisterDefineFallback()

        ScopeScreen.Configure(Dictionary)
    End Sub

    Public Sub ConnectToDevice(ByRef NewMap As C_NbMap)

        ' Map must be set before VariablesDefines, which allocates and binds sub-indexes in it.
        Map = NewMap

        VariablesDefines()
    End Sub

    ' ---------------------------------------------------------------------------
    '        p r e p a r i n g   f o r  d e v i c e 
    ' ---------------------------------------------------------------------------

    Public Sub PrepareForDeviceGeneric()

        ' The PageCreate override fills PageClassic. The tree is then rebuilt from it, and the
        ' selected page, or page 0, is shown.
        PageCreate(Timer)

        PageTreeBuildup()
        PageActivatePreviousSelected()

    End Sub

    Public Sub PrepareForDeviceActual()

        ' The current page is deactivated before the configurable pages are reloaded, so that
        ' PageActivatePreviousSelected later activates a page cleanly in the rebuilt tree.
        PageHideSelectedPage()

        LoadPageConfigureable()

        StripDefines()

        PageTreeBuildup()
        PageActivatePreviousSelected()

    End Sub

    ' -----------------------------------------------------------------------------
    '           l o c k    u n l o c k
    ' -----------------------------------------------------------------------------

    Public Sub Lock(Optional ByVal DisplayReset As Boolean = False)

        ' Disables the tree and the reset button. When DisplayReset is set, page 0 is brought in
        ' front, but the selected page is not deactivated.
        ExplorerActiveFlag = False
        TC_PageTree.Enabled = False

        If DisplayReset Then
            PageActivatePageZero()
        End If

    End Sub

    Public Sub Unlock()

        TC_PageTree.Enabled = True
        ExplorerActiveFlag = True

        ' Reactivates the page of the current tree selection, or page 0 if that fails.
        PageActivatePreviousSelected()
    End Sub

    ' -----------------------------------------------------------------------------
    '            s y s  t i c k 
    ' -----------------------------------------------------------------------------

    Public Sub SysTick()

        ' Each tick refreshes or zeroes the variables depending on whether the explorer map entry
        ' holds valid data, then passes that validity to DisplayUpdate.
        If Map.IsDataValid(C_NbMap.E_MI.EXPLORER_RT) Then
            VariablesUpdate()
            DisplayUpdate(True)
        Else
            VariablesInvalid()
            DisplayUpdate(False)
        End If

        ' Only the selected page is ticked, and only while it reports itself active. Errors such
        ' as an out-of-range Tag are logged so the tick does not throw.
        Try
            Dim selectedNode As TreeNode = CType(TC_PageTree.SelectedNode, TreeNode)

            If Not IsNothing(selectedNode) Then
                Dim selectedIndex As Integer = CType(selectedNode.Tag, Integer)
                If PageClassic(selectedIndex).isActive Then
                    PageClassic(selectedIndex).SysTick()
                    PageChange = False
                End If
            End If
        Catch ex As Exception
            Dictionary.Log("explorer systick: " & ex.ToString())
        End Try
    End Sub

    ' -----------------------------------------------------------------------------
    '            b a c k g r o u n d  t i c k 
    ' -----------------------------------------------------------------------------

    Public Overridable Sub BackgroundTick()

    End Sub

    ''' <summary>
    ''' Returns False unless a page change is pending or the map's page entry reports good
    ''' connection quality.
    ''' </summary>
    Public Function GetPageNovobusQuality() As Boolean

        Dim quality As Boolean

        If PageChange = True Then
            quality = True
        ElseIf Map.ConnectionQuality(C_NbMap.E_MI.PAGE_RT) = True Then
            quality = True
        End If

        Return quality
    End Function
    ' -----------------------------------------------------------------------------
    '           d e v i c e   f u n c t i o n s
    ' -----------------------------------------------------------------------------

    Public Overridable Function DeviceControlGet() As Integer

        ' Defaults for a control with no device behind it: the getters return 0 and the commands
        ' do nothing. Derived classes can override them.
        Return 0
    End Function

    Public Overridable Sub DeviceControlSet(ByVal Control As Integer)

    End Sub

    Public Overridable Sub DeviceStop()

    End Sub

    Public Overridable Function DeviceStatusGet() As Integer

        Return &H0
    End Function

    Public Overridable Function DevicePositionGet() As Integer

        Return 0
    End Function

    Public Overridable Function DeviceErrorCodeGet() As Integer

        Return 0
    End Function

    Public Overridable Sub DeviceReset()

    End Sub

    ' -----------------------------------------------------------------------------
    '            a d d   r e m o v e   d i a l o g
    ' -----------------------------------------------------------------------------

    Public Sub AddDialog(ByVal TempDialog As C_DialogFilePageBase)

        ' The control is locked and the selected page is hidden before the dialog is placed at the
        ' page position, so the tree cannot switch pages behind the dialog.
        Me.SuspendLayout()
        Lock()
        PageHideSelectedPage()

        Controls.Add(TempDialog)

        TempDialog.Location = PB_PageLocation.Location

        TempDialog.Anchor = AnchorStyles.Left
        TempDialog.BringToFront()
        TempDialog.Show()
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Reverses AddDialog: the dialog is removed, the selected page is shown again and the tree is
    ''' unlocked.
    ''' </summary>
    Public Sub RemoveDialog(ByVal TempDialog As C_DialogFilePageBase)

        Me.SuspendLayout()
        Controls.Remove(TempDialog)
        PageActivatePreviousSelected()
        Unlock()
        Me.ResumeLayout()
    End Sub

    ' -----------------------------------------------------------------------------
    '            m e s s a g e   b o x
    ' -----------------------------------------------------------------------------

    Public Enum E_MessageMark
        AcknowledgeMark
        InformationMark
        WarningMark
        ErrorMark
    End Enum

    ''' <summary>
    ''' Acknowledge and information messages share the OK image, and warning and error messages
    ''' share the danger image. The box shows one image at a time, so the newest call decides it.
    ''' </summary>
    Public Sub ShowMessage(ByVal MessageMark As E_MessageMark, ByVal MessageText As String)

        Me.SuspendLayout()

        Select Case MessageMark
            Case E_MessageMark.AcknowledgeMark
                PB_Mark.Image = My.Resources.Resources.ResultOk

            Case E_MessageMark.InformationMark
                PB_Mark.Image = My.Resources.Resources.ResultOk

            Case E_MessageMark.WarningMark
                PB_Mark.Image = My.Resources.Resources.WarningDanger

            Case E_MessageMark.ErrorMark
                PB_Mark.Image = My.Resources.Resources.WarningDanger
        End Select

        ' Each message is appended after a line break, so text builds up until the OK button
        ' clears it. The first message follows an empty line.
        TB_Message.Text = TB_Message.Text & vbCrLf & MessageText
        PN_MessageBox.BringToFront()
        PN_MessageBox.Show()

        Me.ResumeLayout()
    End Sub

    ' -----------------------------------------------------------------------------
    '             e v e n t   h a n d l e r
    ' -----------------------------------------------------------------------------

    Private Sub BN_DeviceReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TsbReset.Click
        If ExplorerActiveFlag Then
            DeviceReset()
        End If

    End Sub

    ''' <summary>
    ''' Hides the message panel and clears the text collected by ShowMessage.
    ''' </summary>
    Private Sub BN_MessageOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BN_MessageOk.Click
        Me.SuspendLayout()

        PN_MessageBox.Hide()

        Me.ResumeLayout()
        TB_Message.Text = ""

    End Sub

    ' -----------------------------------------------------------------------------
    '            p a g e   m a n a g e m e n t
    ' -----------------------------------------------------------------------------

    Private Sub PageSetLocation(ByVal NewPage As C_PageBase)

        ' Every page is placed hidden at the position of the PB_PageLocation placeholder and then
        ' added to the control.
        NewPage.Hide()
        NewPage.Location = PB_PageLocation.Location
        Controls.Add(NewPage)

        NewPage.Anchor = AnchorStyles.Left
    End Sub

    ''' <summary>
    ''' Replaces PageClassic with a single entry, which drops any pages added before. It must
    ''' therefore run before PageClassicAdd. The page becomes page 0, the fallback, and is shown at
    ''' once.
    ''' </summary>
    Protected Sub PageDirectoryAdd(ByVal NewPage As C_PageBase)

        ReDim PageClassic(0)

        NewPage.PageInit(Me, Dictionary, Map)

        PageClassic(0) = NewPage

        PageSetLocation(NewPage)

        NewPage.Show()
    End Sub

    ''' <summary>
    ''' Appends the page at index equal to the old length. PageTreeBuildup later stores that index
    ''' as the page's Tag. PageInit runs first so the page has the dictionary and map before it is
    ''' placed.
    ''' </summary>
    Protected Sub PageClassicAdd(ByVal NewPage As C_PageBase)

        Dim sizeOfArray As Integer

        NewPage.PageInit(Me, Dictionary, Map)

        sizeOfArray = PageClassic.Length

        ReDim Preserve PageClassic(sizeOfArray)

        PageClassic(sizeOfArray) = NewPage

        PageSetLocation(NewPage)
    End Sub

    Protected Sub PageLogAdd()

        Dim pageMonitorLogV As New PageMonitorLogV3

        PageClassicAdd(pageMonitorLogV)

        ' Configure is called after PageClassicAdd, so PageInit has already run on the page.
        pageMonitorLogV.Configure(0, Timer)
    End Sub

    Protected Sub PageEditableAdd()

        ' Adds five editable pages, numbered 1 to 5 through Configure.
        For indexOfPage As Integer = 1 To 5

            Dim pageMonitorEditableV As New PageMonitorEditableV3

            PageClassicAdd(pageMonitorEditableV)

            pageMonitorEditableV.Configure(indexOfPage)
        Next
    End Sub

    Protected Sub PageXramAdd()

        Dim pageMonitorXramV As New PageMonitorXramV3

        PageClassicAdd(pageMonitorXramV)

        pageMonitorXramV.Configure(0)
    End Sub

    Protected Sub PageConfigurableCreate(ByVal Items As Integer)

        ' ReDim takes an upper bound, so Items + 1 pages are created. Example: Items = 3 gives
        ' four pages, configured as numbers 1 to 4.
        ReDim PageConfigureable(Items)

        For indexOfPage As Integer = 0 To PageConfigureable.Length - 1

            PageConfigureable(indexOfPage) = New PageMonitorConfigureableV3

            PageClassicAdd(PageConfigureable(indexOfPage))

            PageConfigureable(indexOfPage).Configure(1 + indexOfPage)
        Next

        LoadPageConfigureable()
    End Sub

    ''' <summary>
    ''' Takes every configurable page out of the tree, then fills pages from the user file. When the
    ''' user level is 2 or higher, it also fills pages from the system file.
    ''' </summary>
    Private Sub LoadPageConfigureable()

        For indexOfPage As Integer = 0 To PageConfigureable.Length - 1

            PageConfigureable(indexOfPage).HideInTree()
        Next

        Dim pageIndex As Integer = 0
        Dim fileName As String

        fileName = Dictionary.GetDataBasePathUsrDevice() & "CfgU-" & Dictionary.GetCulture() & ".csv"
        ' The returned slot index is passed on, so system pages fill the slots after the user
        ' pages. Example: with 4 slots and 3 user pages, the system file can fill only slot 3.
        pageIndex = PageConfigureableFromFile(pageIndex, fileName, False)

        If CInt(Dictionary.UserLevel.GetActual()) >= 2 Then

            fileName = Dictionary.GetDataBasePathSysDevice() & "CfgS-" & Dictionary.GetCulture() & ".csv"
            pageIndex = PageConfigureableFromFile(pageIndex, fileName, True)
        End If
    End Sub


    ''' <summary>
    ''' Reads the file line by line and splits each line on ";". Field 0 is a command. The "page",
    ''' "comment", "picture", "register" and "header" lines build up pageRegisterList until a
    ''' "create" line gives it to the next free configurable page. Returns the next free slot index.
    ''' If the file cannot be opened, PageIndex is returned unchanged.
    ''' </summary>
    Private Function PageConfigureableFromFile(ByVal PageIndex As Integer, ByVal FileName As String, ByVal IsSystem As Boolean) As Integer

        Dim pageRegisterList As New C_PageRegisterList

        Dim csvFields As C_CsvFields
        Dim inputLine As String
        Dim objectOfFile As StreamReader
        Dim newRegister As C_PageRegisterRow

        Dim tempId As Integer
        Dim intOfPage As Integer
        Dim stringOfPage As String

        Dictionary.Log("try file '" & FileName & "'")

        objectOfFile = Dictionary.MyFileOpen(FileName)
        inputLine = String.Empty

        tempId = 0

        If Not IsNothing(objectOfFile) Then

            Try
                While objectOfFile.Peek() > -1

                    inputLine = objectOfFile.ReadLine().Trim()
                    csvFields = New C_CsvFields(inputLine, ";")
                    tempId += 1

                    If 0 < csvFields.Items Then

                        Select Case csvFields.Field(0)


                            ' Replaces the status registers: fields 1 to n go to ExplorerRegister
                            ' 2 to n + 1, which matches E_MT. Example:
                            ' "explorer;Control;Status;P;S" has 5 fields, so Position uses P and
                            ' Speed uses S. Fewer than 2 or more than 10 fields restore the
                            ' fallback registers.
                            Case "explorer"

                                If csvFields.Items < 2 Then

                                    RegisterDefineFallback()
                                    VariablesDefines()
                                    Dictionary.Log(FileName & ": too less fields in " & pageRegisterList.NameOfPage & ", " & inputLine)

                                ElseIf 10 < csvFields.Items Then

                                    RegisterDefineFallback()
                                    VariablesDefines()
                                    Dictionary.Log(FileName & ": too many fields in " & pageRegisterList.NameOfPage & ", " & inputLine)
                                Else

                                    ' 1 + Items - 1 equals Items, so the upper bound is Items and
                                    ' slots 0 and 1 stay empty.
                                    ReDim ExplorerRegister(1 + csvFields.Items - 1)

                                    For indexOfField As Integer = 1 To csvFields.Items - 1
                                        stringOfPage = csvFields.Field(indexOfField)

                                        ExplorerRegister(1 + indexOfField) = Dictionary.RegisterByName(stringOfPage, 0, False)
                                    Next

                                    VariablesDefines()
                                End If

                            ' With 2 fields, starts a new list named by field 1 and flagged as
                            ' system when reading the system file. With 3 fields, renames every
                            ' existing page whose contents id equals the decimal number in field
                            ' 1. A non-numeric field 1 throws and ends reading through the outer
                            ' Catch.
                            Case "page"

                                If csvFields.Items < 2 Then

                                    Dictionary.Log(FileName & ": too less fields in " & pageRegisterList.NameOfPage & ", " & inputLine)

                                ElseIf csvFields.Items = 2 Then

                                    pageRegisterList = New C_PageRegisterList
                                    pageRegisterList.NameOfPage = csvFields.Field(1)
                                    pageRegisterList.DefinedForSystem = IsSystem

                                ElseIf csvFields.Items = 3 Then

                                    intOfPage = Integer.Parse(csvFields.Field(1))

                                    For Each pageClassicItem As C_PageBase In PageClassic

                                        If CInt(pageClassicItem.GetPageContentsId()) = intOfPage Then

                                            pageClassicItem.SetPageName(csvFields.Field(2))
                                        End If
                                    Next
                                Else
                                    Dictionary.Log(FileName & ": too much fields in " & pageRegisterList.NameOfPage & ", " & inputLine)
                                End If

                            Case "comment"

                                If csvFields.Items < 2 Then

                                    Dictionary.Log(FileName & ": too less fields in " & pageRegisterList.NameOfPage & ", " & inputLine)

                                ElseIf csvFields.Items = 2 Then
                                    ' These commands need a "page" line since the last "create",
                                    ' because "create" sets pageRegisterList to Nothing. Without
                                    ' one, the exception ends reading the file. Lines before the
                                    ' first "page" go into an unnamed list.
                                    If 0 < pageRegisterList.Comment.Length Then
                                        pageRegisterList.Comment = pageRegisterList.Comment & " " & csvFields.Field(1)
                                    Else

                                        pageRegisterList.Comment = csvFields.Field(1)
                                    End If
                                Else
                                    Dictionary.Log(FileName & ": too much fields in " & pageRegisterList.NameOfPage & ", " & inputLine)
                                End If

                            Case "picture"

                                If csvFields.Items < 2 Then

                                    Dictionary.Log(FileName & ": too less fields in " & pageRegisterList.NameOfPage & ", " & inputLine)

                                ElseIf csvFields.Items = 2 Then
                                    ' The picture name is taken relative to the common user
                                    ' database path.
                                    pageRegisterList.NameOfImage = Dictionary.GetDataBasePathUsrCommon() & csvFields.Field(1)

                                Else
                                    Dictionary.Log(FileName & ": too much fields in " & pageRegisterList.NameOfPage & ", " & inputLine)
                                End If

                            Case "register"

                                ' The row is added before the field count is checked, so a
                                ' malformed line still leaves an empty row in the list.
                                newRegister = pageRegisterList.Add()

                                If csvFields.Items < 2 Then

                                    Dictionary.Log(FileName & ": too less fields in " & pageRegisterList.NameOfPage & ", " & inputLine)

                                ElseIf csvFields.Items = 2 Then

                                    ' A register line with 2 fields uses the register name as its
                                    ' display text as well.
                                    newRegister.ClassOfContents = C_PageRegisterRow.E_ItemClass.DataFromDevice
                                    newRegister.TextToDisplay = csvFields.Field(1)
                                    newRegister.NameOfRegister = csvFields.Field(1)

                                ElseIf csvFields.Items = 3 Then

                                    newRegister.ClassOfContents = C_PageRegisterRow.E_ItemClass.DataFromDevice
                                    newRegister.TextToDisplay = csvFields.Field(2)
                                    newRegister.NameOfRegister = csvFields.Field(1)

                                ElseIf csvFields.Items = 4 Then

                                    newRegister.ClassOfContents = C_PageRegisterRow.E_ItemClass.DataForDevice
                                    newRegister.TextToDisplay = csvFields.Field(3)
                                    ' Field 2 is read as plain hex digits without a prefix, for
                                    ' example "1F" gives 31. Four fields make a row of fixed data
                                    ' sent to the device instead of data read from it.
                                    newRegister.FixedValue = Integer.Parse(csvFields.Field(2), Globalization.NumberStyles.AllowHexSpecifier)
                                    newRegister.NameOfRegister = csvFields.Field(1)
                                Else
                                    Dictionary.Log(FileName & ": too much fields in " & pageRegisterList.NameOfPage & ", " & inputLine)
                                End If

                            Case "header"

                                newRegister = pageRegisterList.Add()

                                If csvFields.Items < 1 Then

                                    Dictionary.Log(FileName & ": too less fields in " & pageRegisterList.NameOfPage & ", " & inputLine)

                                ElseIf csvFields.Items = 1 Then
                                    ' A header line with no text gives an empty header row, for
                                    ' example one used as a spacer.
                                    newRegister.ClassOfContents = C_PageRegisterRow.E_ItemClass.Header
                                    newRegister.TextToDisplay = String.Empty

                                ElseIf csvFields.Items = 2 Then
                                    newRegister.ClassOfContents = C_PageRegisterRow.E_ItemClass.Header
                                    newRegister.TextToDisplay = csvFields.Field(1)
                                Else
                                    Dictionary.Log(FileName & ": too much fields in " & pageRegisterList.NameOfPage & ", " & inputLine)
                                End If

                            Case "create"

                                If csvFields.Items < 1 Then

                                    Dictionary.Log(FileName & ": too less fields in " & pageRegisterList.NameOfPage & ", " & inputLine)

                                ElseIf csvFields.Items = 1 Then

                                    ' The list goes to the next free slot. When no slot is left,
                                    ' the page is only logged. Either way the list is dropped
                                    ' afterwards.
                                    If PageIndex < PageConfigureable.Length Then
                                        PageConfigureable(PageIndex).SetRegisterList(pageRegisterList)
                                        PageIndex += 1
                                    Else
                                        Dictionary.Log(FileName & ": too much pages per file (" & pageRegisterList.NameOfPage & ")")
                                    End If

                                    pageRegisterList = Nothing
                                Else
                                    Dictionary.Log(FileName & ": too much fields in " & pageRegisterList.NameOfPage & ", " & inputLine)
                                End If

                            Case Else

                                Dictionary.Log(FileName & ": unknown command " & csvFields.Field(0))
                        End Select
                    End If
                End While

                ' The file is closed on both paths. After an exception, the lines after the
                ' failing one are skipped, but pages already created stay assigned.
                objectOfFile.Close()

            Catch ex As Exception

                Dictionary.Log(FileName & ": unknown error " & inputLine & "(" & ex.Message & ")")

                objectOfFile.Close()
            End Try
        End If

        Return PageIndex
    End Function

    ''' <summary>
    ''' Stores each page's index in its Tag, clears the tree, re-adds the nodes and sorts them with
    ''' NodeSorter. Nodes.Clear detaches all nodes, but the pages keep references to their old
    ''' nodes.
    ''' </summary>
    Private Sub PageTreeBuildup()

        For indexOfPage As Integer = 0 To PageClassic.Length - 1

            PageClassic(indexOfPage).Tag = indexOfPage
        Next

        TC_PageTree.BeginUpdate()

        TC_PageTree.Nodes.Clear()
        TC_PageTree.TreeViewNodeSorter = New NodeSorter

        PageTreeScanForTreeUpdate()

        TC_PageTree.Sort()
        TC_PageTree.EndUpdate()

    End Sub

    Private Sub PageTreeScanForTreeUpdate()

        ' The checks are tried in order and the first match wins. A page with no node yet is added
        ' even if it is the logo page or is not allowed to display. On later builds, such pages
        ' find their node already detached, and it is not added again.
        For Each page As C_PageBase In PageClassic

            ' FitToRegisterList runs on each page before the tree is rebuilt.
            page.FitToRegisterList()

            If IsNothing(page.TreeNode) Then
                PageTreeNodeAddWithPath(page)

            ElseIf page.GetPageContentsId() = C_PageBase.E_PageContents.CompanyLogo Then
                page.TreeNode.Remove()

            ElseIf Not page.IsAllowedToDisplay() Then
                page.TreeNode.Remove()

            ElseIf IsNothing(page.TreeNode.TreeView) Then
                PageTreeNodeAddWithPath(page)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Splits the page name at the directory separator and walks the tree one level per part.
    ''' Missing levels are created as folder nodes with Tag 0. Example: "A&lt;sep&gt;B" finds or
    ''' creates folder "A", then child "B", and returns "B". An empty path returns Nothing.
    ''' </summary>
    Private Function PageTreeNodeFindByPath(ByVal Path As String) As TreeNode

        Dim pathItems As New C_CsvFields(Path, Dictionary.GetDirSeparator())

        Dim i As Integer
        Dim newNode As TreeNode = Nothing
        Dim targetNodes As TreeNodeCollection = TC_PageTree.Nodes
        Dim validNode As TreeNode

        For i = 0 To pathItems.Items - 1

            validNode = Nothing

            ' When siblings share the same text, the last match is used.
            For Each newNode In targetNodes
                If newNode.Text = pathItems.Field(i) Then
                    validNode = newNode
                End If
            Next

            If IsNothing(validNode) Then

                newNode = targetNodes.Add(pathItems.Field(i))
                newNode.Tag = 0
            Else
                newNode = validNode
            End If

            targetNodes = newNode.Nodes
        Next

        Return newNode
    End Function

    Private Sub PageTreeNodeAddWithPath(ByVal Page As C_PageBase)

        Dim newNode As TreeNode = PageTreeNodeFindByPath(Page.GetPageName)

        ' The leaf gets the page's index as its Tag. If two pages have the same path, they share
        ' one node, and the page added later sets the Tag.
        newNode.Tag = Page.Tag

        Page.TreeNode = newNode

        ' Pages defined by the system file are shown in red.
        If Page.DefinedForSystem Then
            newNode.ForeColor = Color.Red
        End If
    End Sub

    ' -----------------------------------------------------------------------------
    '            e v e n t    h a n d l i n g
    ' -----------------------------------------------------------------------------


    Private Sub PageTreeBeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TC_PageTree.BeforeSelect
        ' Hides and deactivates the old page before the selection changes. AfterSelect then
        ' activates the newly selected page, so only the selected page is shown.
        PageHideSelectedPage()
    End Sub


    Private Sub PageTreeAfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TC_PageTree.AfterSelect
        PageActivatePreviousSelected()
    End Sub
End Class
