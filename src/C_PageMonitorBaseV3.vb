''' <summary>
''' Shows up to sixteen device registers as grid rows, each with a name, an IO class icon, a value
''' and a unit, plus an optional picture and a comment box above the grid. Each RowData_t in RowTab
''' pairs grid row Index with map sub-index Index + 1 under C_NbMap.E_MI.PAGE_RT. RowConfigure binds
''' a row to a register description and creates its map entry, VariablesUpdate reads map data into
''' Value, and DisplayUpdate renders Value as text or as a strip of sixteen bulbs. RowsCreate must
''' run before any of these, because they all walk RowTab and index the grid by Row.Index. Context
''' menu and double-click handlers switch the display type of selected rows or open dialogs that
''' write a new value into the map.
''' </summary>
Public Class C_PageMonitorBaseV3
    Inherits ZentaZo.C_PageBase

    ''' <summary>displayable rows</summary>
    Private Const RowLimitation As Integer = 16

    ''' <summary>
    ''' Free text for the page; within this class it is only declared, while RTB_Comment is cleared
    ''' in PageInit and laid out in PageLayout.
    ''' </summary>
    Protected Comment As String
    ''' <summary>
    ''' Picture shown above the register grid; PageLayout scales it to the page width, and when it
    ''' is Nothing the picture box collapses to zero height.
    ''' </summary>
    Protected Image As Bitmap
    ''' <summary>
    ''' The grid's default cell font, captured in PageInit and applied to header rows so their
    ''' centred title does not use the fixed-pitch value font.
    ''' </summary>
    Private FontDefault As Font
    ''' <summary>
    ''' Fixed-pitch font for value cells, so digits of rows shown one under another line up.
    ''' </summary>
    Private FontValue As Font

    'Register Table
    Protected RowTab As RowData_t()

#Region " --- import / export --- "

    '******************************************************************************************
    'Enumeration
    '******************************************************************************************
    Public Enum E_MT
        ''' <summary>
        ''' Sixteen members numbered 1 to 16, the same count as the row limit that RowsCreate
        ''' enforces.
        ''' </summary>
        Reg00 = 1
        Reg01
        Reg02
        Reg03
        Reg04
        Reg05
        Reg06
        Reg07
        Reg08
        Reg09
        Reg10
        Reg11
        Reg12
        Reg13
        Reg14
        Reg15
    End Enum

#End Region

#Region " --- Variables --- "

    '******************************************************************************************
    'Variables
    '******************************************************************************************

    Protected Class RowData_t
        ''' <summary>
        ''' Zero-based position both in RowTab and in DGV_Register.Rows; the matching map sub-index
        ''' is always Index + 1.
        ''' </summary>
        Public Index As Integer
        ''' <summary>
        ''' Row layout entry whose ClassOfContents decides whether the row is unused, a header, or
        ''' carries data from or for the device.
        ''' </summary>
        Public RowDesc As C_PageRegisterRow
        ''' <summary>
        ''' Register description used to format, scale and address the value; RowsCreate sets it to
        ''' the description at enumeration index 1, and RowConfigure replaces it according to the
        ''' row class.
        ''' </summary>
        Public RegDesc As C_DescriptionBase
        ''' <summary>
        ''' Last integer read from the map by VariablesUpdate, reset to 0 for unused and header rows
        ''' and by VariablesInvalid.
        ''' </summary>
        Public Value As Integer
        ''' <summary>
        ''' Chosen view of the value; a new RowData_t starts at Usr because that member is 0, and
        ''' the context menu handlers change it per selected row.
        ''' </summary>
        Public DisplayType As DisplayType
        ''' <summary>
        ''' Copied from the register description when a data cell is created and passed to every
        ''' text formatting call.
        ''' </summary>
        Public IsAbsolute As Boolean
        ''' <summary>
        ''' Pixel geometry of the bulb strip, rebuilt by CreateImageData each time a bulb row is
        ''' drawn.
        ''' </summary>
        Public ImageField As ImageField_s
        ''' <summary>
        ''' Bitmap drawn into the value cell for bulb types; CreateImageData disposes the old one
        ''' before making a new one of the current size.
        ''' </summary>
        Public ImageBulbs As Bitmap
    End Class

    ''' <summary>
    ''' Value type held inside RowData_t; because RowData_t is a class, assignments such as
    ''' Row.ImageField.Width change the stored copy directly.
    ''' </summary>
    Protected Structure ImageField_s
        ''' <summary>
        ''' Width and Height are the available cell area, taken from the value column width and the
        ''' row height.
        ''' </summary>
        Public Width As Integer
        Public Height As Integer
        ''' <summary>
        ''' Width of one bit slot and the drawable strip height (cell height minus 2).
        ''' </summary>
        Public BitWidth As Integer
        Public BitHeight As Integer
        ''' <summary>
        ''' Lit area inside a slot: about three quarters of the slot width and 2 pixels shorter than
        ''' the strip.
        ''' </summary>
        Public BulbWidth As Integer
        Public BulbHeight As Integer
        ''' <summary>
        ''' X offsets of the sixteen bulbs, index 0 being the rightmost, filled by CreateImageData.
        ''' </summary>
        Public BitPosition() As Integer
    End Structure

    ''' <summary>
    ''' Column order of DGV_Register; DisplayUnit addresses the Unit column with the literal 3, so
    ''' the two must stay in step.
    ''' </summary>
    Public Enum ColIndex
        Name = 0
        IoClass = 1
        Value = 2
        Unit = 3
    End Enum

    ''' <summary>
    ''' Usr shows the scaled value in user units or as bulbs, Raw and Hex show unscaled text; Usr =
    ''' 0 is the default of every new row.
    ''' </summary>
    Public Enum DisplayType
        Usr = 0
        Raw
        Hex
    End Enum

#End Region

#Region " --- Event-Handler for registers --- "

    '******************************************************************************************
    'Name:          VariablesUpdate
    'Description:   This Function updates the Variables of Controlpanel with Data from Device
    'Remarks:       Method of CPLBase
    'Returns:       
    'Arguments:     
    '******************************************************************************************
    Public Overrides Sub VariablesUpdate()
        ' Declared but not used; each row's value is stored straight into RowTab(Row).Value.
        Dim Value As Integer

        'ermittle Gueltigkeit der Registerdaten
        For Row As Integer = 0 To Math.Min(Map.GetSubIndices(C_NbMap.E_MI.PAGE_RT) - 1, RowTab.Length - 1)
            ' The loop stops at the smaller of the map's sub-index count and the row count, so for
            ' example 3 map entries and 2 rows visit rows 0 and 1 only, and an empty map visits
            ' none.
            With RowTab(Row)
                ' Only rows that carry data are decoded; any other class leaves Value at 0 so a
                ' stale number is never shown.
                Select Case .RowDesc.ClassOfContents
                    Case C_PageRegisterRow.E_ItemClass.Unused, _
                         C_PageRegisterRow.E_ItemClass.Header
                        .Value = 0
                    Case C_PageRegisterRow.E_ItemClass.DataFromDevice
                        'Daten vom Geraet
                        'String ermitteln und an Feld zuweisen
                        .Value = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, Row + 1), .RegDesc.GetUsrDataType)
                    ' Rows for the device are read like the others, but afterwards the row's fixed
                    ' value is written back into the same map entry.
                    Case C_PageRegisterRow.E_ItemClass.DataForDevice
                        'Daten fuer Geraet
                        .Value = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, Row + 1), .RegDesc.GetUsrDataType)
                        'Set fixed value
                        Map.setData(C_NbMap.E_MI.PAGE_RT, Row + 1, .RowDesc.FixedValue)
                    ' Any class not listed above, including ones added later to E_ItemClass, is
                    ' shown as 0.
                    Case Else
                        .Value = 0
                End Select
            End With
        Next Row
    End Sub

    '******************************************************************************************
    'Name:          VariablesInvalid
    'Description:   This Function invalidates the Variables of ControlPanel
    'Remarks:       Methode of CPLBase
    'Returns:       
    'Arguments:     
    '******************************************************************************************
    Public Overrides Sub VariablesInvalid()
        ' Uses the same bound as VariablesUpdate, so rows without a map entry are not touched.
        For Row As Integer = 0 To Math.Min(Map.GetSubIndices(C_NbMap.E_MI.PAGE_RT) - 1, RowTab.Length - 1)
            With RowTab(Row)
                ' Zeroing is what the rows hold while the data is invalid; DisplayRowInvalid shows
                ' these rows with empty cells or grey bulbs.
                .Value = 0
            End With
        Next Row
    End Sub

#End Region

#Region " --- public control methods --- "

    '*******************************************************************************************
    '* Name : PageInit
    '* 
    '* Description : Initialization of page
    '* 
    '* Arguments : NewExplorer   - explorer object
    '*             NewDictionary - dictionary object
    '*             NewMap        - data map
    '* 
    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        ' Declared but not used in this method.
        Dim Name(3) As String
        ' The base class stores the explorer, dictionary and map first; Dic and Map are needed by
        ' SetItems below.
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)
        'Image
        Image = Nothing
        'comment
        Me.RTB_Comment.Text = ""
        'register table 
        Me.SetItems(2)
        ' Tooltips carry the long register description on names and the decoded bulb text on image
        ' cells.
        Me.DGV_Register.ShowCellToolTips = True

        'aux
        Me.FontDefault = Me.DGV_Register.DefaultCellStyle.Font
        ' Courier New at 8.25 points is fixed-pitch, which keeps value digits aligned across rows.
        Me.FontValue = New Font("Courier New", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

        'Jede Page muss die folgenden Eigenschaften initialisieren
        'ID der Page, nur einmalig möglich, sonst Exception
        '(see constructor of C_PageBase)
        Me.PageContentsId = C_PageBase.E_PageContents.undefined
        'Wenn beim Selektieren einer Page der User Level nicht ausreichend ist, muss die Page nicht dargestellt werden
        Me.VisibleAtSoftwareVersion = NotVisibleSoftwareVersion
        ' The page is shown only from the service user level upward and only at the software
        ' versions allowed by NotVisibleSoftwareVersion.
        Me.VisibleAtUserLevel = C_UserLevel.E_UserLevel.SERVICE
    End Sub

    '*******************************************************************************************
    '* Name : PageActive()
    '* 
    '* Description : Called when this page becomes the front page.
    '*               Invalidates page data.
    '* 
    '* In : 
    '* 
    Public Overrides Sub PageActive()
        ' The base activation runs first, then every row is rebuilt so register descriptions, cell
        ' types and row heights match the current row settings.
        MyBase.PageActive()
        'Register anpassen
        Me.DGV_Register.SuspendLayout()
        ' Layout is suspended around the loop so the grid does not relayout once per row.
        For Each Row As RowData_t In Me.RowTab
            ' RowConfigure also grows the map and sets each row's height, which PageLayout below
            ' uses to size the grid.
            Me.RowConfigure(Row)
        Next Row
        ' PageLayout must follow the loop, because it sums the row heights that RowConfigure has
        ' just set.
        Me.DGV_Register.ResumeLayout()
        'show page layout
        Me.PageLayout()
    End Sub

    '******************************************************************************************
    '* Name : DisplayUpdate
    '* 
    '* Description : read NbMap data and display all the fields
    '* 
    '******************************************************************************************
    Protected Overrides Sub DisplayUpdate(ByVal IsdataValid As Boolean)
        'Alle Zeilen anzeigen mit neuen Daten
        If IsdataValid Then
            ' Valid data fills every row with formatted values and units; invalid data clears
            ' values and greys bulbs but leaves the units as they were.
            Me.DisplayAllRowsValid()
        Else
            'Alle Zeilen anzeigen mit ungültigen Daten
            Me.DisplayAllRowsInvalid()
        End If
    End Sub

    '******************************************************************************************
    'Name:          Items
    'Description:   configures the item count of this page
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Public Sub SetItems(ByVal Items As Integer)
        ' RowsCreate itself clamps the count to 1 to 16; any exception while building the rows is
        ' logged with the page name instead of being thrown on.
        Try
            ' Items of 0 gives one row, 20 gives sixteen, and the value 2 used by PageInit gives
            ' two rows.
            RowsCreate(Items)
        Catch OverFlowException As Exception
            ' The caught variable is of type Exception, so the log covers every kind of failure,
            ' not only overflow.
            Dic.Log("set item overflow in page '" & GetPageName() & "' (" & OverFlowException.Message & ")")
        End Try
    End Sub

#End Region

#Region " --- Methods of page registers --- "

    '******************************************************************************************
    'Name:          NameCreate
    'Description:   create page description
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub NameCreate(ByVal Prefix As String, ByVal Enumeration As Integer)
        ' A positive number is appended to the prefix, so prefix "P" with 3 gives "Register" +
        ' separator + "P3"; zero or a negative number gives "Register" + separator + "P".
        If 0 < Enumeration Then
            SetPageName("Register" & Dic.GetDirSeparator & Prefix & Enumeration.ToString)
        Else
            SetPageName("Register" & Dic.GetDirSeparator & Prefix)
        End If
    End Sub

    '******************************************************************************************
    'Name:          RowsCreate
    'Description:   register creation
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub RowsCreate(ByVal Items As Integer)
        ' Holds each new row's cell collection while its styles are set.
        Dim Cells As DataGridViewCellCollection

        'check number of rows
        If RowLimitation < Items Then
            ' Counts above the row limit of 16 are cut to 16.
            Items = RowLimitation
        ElseIf Items < 1 Then
            ' Zero or negative counts still produce one row, so RowTab is never empty after this
            ' call.
            Items = 1
        End If

        ' ReDim without Preserve drops all earlier rows, including their display types and bulb
        ' bitmaps.
        ReDim RowTab(Items - 1)
        ' Every row starts with the description at enumeration index 1, so formatting code has a
        ' description even before RowConfigure runs.
        Dim RegDesc As C_DescriptionRegister = Dic.RegisterByEnumerationIndex(1, 0, False)
        ' Index equals the array position; later code uses it both as the grid row number and,
        ' plus one, as the map sub-index.
        For Index As Integer = 0 To RowTab.Length - 1
            ' RowDesc is not set here and stays Nothing until assigned elsewhere; RowConfigure and
            ' VariablesUpdate read its ClassOfContents.
            RowTab(Index) = New RowData_t
            RowTab(Index).Index = Index
            ' All rows share this single description object until RowConfigure assigns their own.
            RowTab(Index).RegDesc = RegDesc
        Next Index

        'DataGridView
        DGV_Register.SuspendLayout()
        'Die Datenanzeige loeschen
        DGV_Register.Rows.Clear()
        'generate rows
        For Each Row As RowData_t In RowTab
            'Neuen Eintrag erzeugen
            DGV_Register.Rows.Add("", "", "")
            ' Grid rows are added in RowTab order after Rows.Clear, so grid row N belongs to
            ' RowTab(N).
            Cells = DGV_Register.Rows(Row.Index).Cells
            '1.Zelle des Cell-Arrays (Name) 
            Cells(ColIndex.Name).Style.WrapMode = DataGridViewTriState.True
            ' Names and units wrap and align left, while values stay on one line and align right.
            Cells(ColIndex.Name).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' This padding is also added to the preferred height in RowConfigure, so row height
            ' and padding must change together.
            Cells(ColIndex.Name).Style.Padding = New Padding(1, 1, 3, 3)
            '2.+3. Zelle der Zeile (Value)
            Cells(ColIndex.Value).Style.WrapMode = DataGridViewTriState.False
            ' Values align right so numbers of different lengths line up at their last digit.
            Cells(ColIndex.Value).Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Cells(ColIndex.Value).Style.Padding = New Padding(1, 1, 3, 3)
            ' The value font is set again by CreateCellValueScaled when the cell is replaced.
            Cells(ColIndex.Value).Style.Font = FontValue
            '4.Zelle der Zeile (Unit)
            Cells(ColIndex.Unit).Style.WrapMode = DataGridViewTriState.True
            ' Units get the same padding as names; RowConfigure reads the Unit cell's vertical
            ' padding when setting the row height.
            Cells(ColIndex.Unit).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' The IoClass column gets no style here; its image is set when the row is configured.
            Cells(ColIndex.Unit).Style.Padding = New Padding(1, 1, 3, 3)
        Next Row


        'Datenanzeige freigeben
        DGV_Register.ResumeLayout()
    End Sub

    '******************************************************************************************
    'Name:          RowConfigure
    'Description:   data configuration 
    'Remarks:       
    'Returns:       
    'Arguments:     
    '******************************************************************************************
    Protected Overridable Sub RowConfigure(ByRef Row As RowData_t)
        ' Collection of the row's cells, passed to every cell builder below.
        Dim Cells As DataGridViewCellCollection
        ' Declared ahead so the Catch clause can use this existing variable.
        Dim Exc As Exception

        ' Any failure, for example a register name the dictionary cannot resolve or a cell cast
        ' that fails, is logged with the row index, and the remaining rows are still configured by
        ' the caller.
        Try
            'retrieve cell collection of display data
            Cells = DGV_Register.Rows(Row.Index).Cells

            'Damit der Monitor nicht falsch angezeigt wird
            'Must be resized before any monitor update
            Me.NbMapResize(Row.Index + 1)

            ' Unused and header rows use the description at enumeration index 1; only data rows
            ' look up their register by name.
            Select Case Row.RowDesc.ClassOfContents

                ' An unused row shows its text with a no-access icon and an empty value.
                Case C_PageRegisterRow.E_ItemClass.Unused
                    Row.RegDesc = Dic.RegisterByEnumerationIndex(1, 0, False)
                    'Monitor Unused
                    Me.CreateCellValueEmpty(Row, Cells)

                ' A header row shows its text centred in the value column with the default font.
                Case C_PageRegisterRow.E_ItemClass.Header
                    Row.RegDesc = Dic.RegisterByEnumerationIndex(1, 0, False)
                    'Monitor Header
                    Me.CreateCellValueHeader(Row, Cells)

                ' Both data directions are built the same way here; reading and writing rules
                ' differ only in VariablesUpdate and the edit handlers.
                Case C_PageRegisterRow.E_ItemClass.DataFromDevice, C_PageRegisterRow.E_ItemClass.DataForDevice
                    'retrieve register description by name
                    Row.RegDesc = Dic.RegisterByName(Row.RowDesc.NameOfRegister, 0, False)
                    'Type of register

                    Select Case Row.DisplayType
                        ' In the user view a register marked for image display gets an image cell
                        ' for bulbs; every other case gets a text cell.
                        Case DisplayType.Usr
                            ' The choice of cell type here must agree with DisplayRowValid, which
                            ' writes a bitmap into the value cell only for bulb data types in the
                            ' user view.
                            If Row.RegDesc.IsImageDisplay Then
                                'Monitor Image
                                CreateCellValueImage(Row, Cells)
                            Else
                                'create scaled cell
                                Me.CreateCellValueScaled(Row, Cells)
                            End If

                        ' Raw and Hex always use a text cell, even for image registers, because
                        ' their values are shown as text.
                        Case DisplayType.Raw
                            'create scaled cell
                            Me.CreateCellValueScaled(Row, Cells)

                        Case DisplayType.Hex
                            'Create scaled cell
                            Me.CreateCellValueScaled(Row, Cells)
                    End Select

            End Select

            'calculate height of a row
            ' Mono leaves the cell padding out of the preferred height and then draws no wrapped
            ' text at all (names, units), so the padding is added.
            DGV_Register.Rows(Row.Index).Height = DGV_Register.Rows(Row.Index).GetPreferredHeight(Row.Index, DataGridViewAutoSizeRowMode.AllCells, True) + Cells(ColIndex.Unit).Style.Padding.Vertical

        Catch Exc
            ' Row.Index in the message identifies which row failed.
            Dic.Log(GetPageName() & ": change register error (" & Row.Index.ToString & "). (" & Exc.Message & ")")
        End Try
    End Sub

    '******************************************************************************************
    'Name:          NbMapResize
    'Description:   Ursache: Navigationsbutton 'Kommunikation | Mapgroesse' geändert
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub NbMapResize(ByRef SubIndex As Integer)
        'resize data map if required
        If Map.GetSubIndices(C_NbMap.E_MI.PAGE_RT) < SubIndex Then
            ' The map only grows here; sub-index Row.Index + 1 must exist before
            ' CreateNbMapEntryForRegister writes to it. For row 4 with 3 sub-indices the map is
            ' enlarged to 5.
            Map.SubIndexAllocate(C_NbMap.E_MI.PAGE_RT, SubIndex)
        End If
    End Sub

    '******************************************************************************************
    'Name:          DisplayUnit
    'Description:   pre-display unit column according to register description
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub DisplayUnit(ByRef Row As RowData_t, ByRef Cells As DataGridViewCellCollection)
        ' The unit text follows the display type, so switching a row to Hex or Raw also changes
        ' its unit label.
        Select Case Row.DisplayType
            Case DisplayType.Hex
                ' Cells(3) is the Unit column per ColIndex.
                Cells(3).Value = Row.RegDesc.GetHexUnitName

            Case DisplayType.Raw
                Cells(3).Value = Row.RegDesc.GetRawUnitName

            ' Only the user view takes the scaled unit name; Raw and Hex take their own unit
            ' names.
            Case DisplayType.Usr
                Cells(3).Value = Row.RegDesc.GetUsrUnitName
        End Select
    End Sub

    '******************************************************************************************
    'Name:          StoreRegister
    'Description:   store register value to device
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Overridable Sub StoreRegister(ByRef Row As RowData_t)

    End Sub

#End Region

#Region " --- Display updates --- "

    '******************************************************************************************
    'Name:          DisplayAllRowsValid
    'Description:   
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub DisplayAllRowsValid()
        ' Reused for each row's cell collection inside the loop.
        Dim Cells As DataGridViewCellCollection
        'TableLayoutPanel layout suspended
        Me.DGV_Register.SuspendLayout()

        'display every row
        For Each Row As RowData_t In Me.RowTab
            'retrieve cell collection of display data
            Cells = Me.DGV_Register.Rows(Row.Index).Cells
            'display row
            DisplayRowValid(Row, Cells)
        Next

        'TableLayoutPanel layout resumed
        Me.DGV_Register.ResumeLayout()
    End Sub

    '******************************************************************************************
    'Name:          DisplayAllRowsInvalid
    'Description:   
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub DisplayAllRowsInvalid()
        ' Reused for each row's cell collection inside the loop.
        Dim Cells As DataGridViewCellCollection
        'TableLayoutPanel layout suspended
        Me.DGV_Register.SuspendLayout()

        'display every row
        For Each Rowdata As RowData_t In Me.RowTab
            'retrieve cell collection of display data
            Cells = Me.DGV_Register.Rows(Rowdata.Index).Cells
            'display row
            DisplayRowInvalid(Rowdata, Cells)
        Next

        'TableLayoutPanel layout resumed
        Me.DGV_Register.ResumeLayout()
    End Sub

    '******************************************************************************************
    'Name:          DisplayRowValid
    'Description:   set values to DataTable
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Overridable Sub DisplayRowValid(ByRef Row As RowData_t, ByRef Cells As DataGridViewCellCollection)
        ' Typed handle on the value cell for bulb types; the cast needs the cell to be an image
        ' cell as created by CreateCellValueImage.
        Dim ImageCell As DataGridViewImageCell

        'set image size according to column size
        'must take place before any monitor update

        'Value
        Select Case Row.RegDesc.GetUsrDataType
            ' Rows without a defined or with an empty data type leave the value cell unchanged,
            ' but still get their unit below.
            Case C_RegisterTypes.E_DataType.NOTDEFINED, C_RegisterTypes.E_DataType.EMPTY
                'nothing to do

            Case C_RegisterTypes.E_DataType.PBULBS8, C_RegisterTypes.E_DataType.PBULBS16
                ' For bulb types only the user view draws bulbs; Hex and Raw show text.
                Select Case Row.DisplayType
                    Case DisplayType.Hex
                        CreateValueTextHex(Row, Cells)

                    Case DisplayType.Raw
                        CreateValueTextRaw(Row, Cells)

                    Case DisplayType.Usr
                        ' The strip is sized to the current row height and value column width on
                        ' every refresh, so resizing the column resizes the bulbs.
                        Row.ImageField.Height = DGV_Register.Rows(Row.Index).Height
                        ' These two sizes must be set before CreateImageData, which derives all
                        ' bulb geometry from them.
                        Row.ImageField.Width = DGV_Register.Columns(ColIndex.Value).Width

                        'Image data
                        CreateImageData(Row)
                        'display value
                        CreateImageBulbsPositive(Row)
                        'display value in cell
                        ImageCell = Cells(ColIndex.Value)
                        ' The bitmap object is stored in the cell; CreateImageData disposes it and
                        ' makes a new one on the next refresh.
                        ImageCell.Value = Row.ImageBulbs
                        ' The description holds the value as text so the bulb cell can show it as
                        ' a tooltip.
                        ImageCell.Description = Dic.Types.IncrementsToString(Row.Value, C_RegisterTypes.E_DataType.PBULBS16, False, 1)

                        'Tooltip description
                        Cells(ColIndex.Value).ToolTipText = ImageCell.Description

                End Select

            ' Negative bulb types are laid out the same way but light the bits that are 0.
            Case C_RegisterTypes.E_DataType.NBULBS8, C_RegisterTypes.E_DataType.NBULBS16
                Select Case Row.DisplayType
                    Case DisplayType.Hex
                        CreateValueTextHex(Row, Cells)

                    Case DisplayType.Raw
                        CreateValueTextRaw(Row, Cells)

                    Case DisplayType.Usr
                        Row.ImageField.Height = DGV_Register.Rows(Row.Index).Height
                        Row.ImageField.Width = DGV_Register.Columns(ColIndex.Value).Width

                        'Image data
                        CreateImageData(Row)
                        'display value
                        CreateImageBulbsNegative(Row)
                        'display value in cell
                        ImageCell = Cells(ColIndex.Value)
                        ImageCell.Value = Row.ImageBulbs
                        ' The same text formatting as for positive bulbs is used for the tooltip.
                        ImageCell.Description = Dic.Types.IncrementsToString(Row.Value, C_RegisterTypes.E_DataType.PBULBS16, False, 1)

                        'Tooltip description
                        Cells(ColIndex.Value).ToolTipText = ImageCell.Description

                End Select

            ' Field types show their text from the register description in the user view and plain
            ' numbers otherwise.
            Case C_RegisterTypes.E_DataType.FIELDS8, _
                 C_RegisterTypes.E_DataType.FIELDS16, _
                 C_RegisterTypes.E_DataType.FIELDS32
                Select Case Row.DisplayType
                    Case DisplayType.Hex
                        CreateValueTextHex(Row, Cells)

                    Case DisplayType.Raw
                        CreateValueTextRaw(Row, Cells)

                    Case DisplayType.Usr
                        ' The text comes from the description's mapping of the whole value, not
                        ' from scaling.
                        CreateValueTextFields(Row, Cells)
                End Select

            ' All other types use scaled formatting in the user view and unscaled formatting for
            ' Hex and Raw.
            Case Else
                Select Case Row.DisplayType
                    Case DisplayType.Hex
                        CreateValueTextHex(Row, Cells)

                    Case DisplayType.Raw
                        CreateValueTextRaw(Row, Cells)

                    Case DisplayType.Usr
                        ' Uses the user data type, the IsAbsolute flag and the user unit scale of
                        ' the description.
                        CreateValueTextScaled(Row, Cells)
                End Select
        End Select

        ' The unit column is refreshed on every valid update, so a display type change shows its
        ' new unit at the next refresh.
        DisplayUnit(Row, Cells)
        ' Only the value cell is repainted explicitly, since an image cell may hold the same
        ' bitmap object with new content.
        DGV_Register.InvalidateCell(ColIndex.Value, Row.Index)
    End Sub

    '******************************************************************************************
    'Name:          DisplayRowInvalid
    'Description:   set dashes to DataTable
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Overridable Sub DisplayRowInvalid(ByRef Row As RowData_t, ByRef Cells As DataGridViewCellCollection)
        ' Typed handle on the value cell for bulb types while drawing the grey strip.
        Dim ImageCell As DataGridViewImageCell

        'set image size according to column size
        'must take place before any monitor update

        'Value
        Select Case Row.RegDesc.GetUsrDataType
            ' An empty type leaves the cell unchanged; every other non-bulb type is cleared to
            ' Nothing below.
            Case C_RegisterTypes.E_DataType.EMPTY
                'nothing to do

            Case C_RegisterTypes.E_DataType.PBULBS8, C_RegisterTypes.E_DataType.PBULBS16, _
                 C_RegisterTypes.E_DataType.NBULBS8, C_RegisterTypes.E_DataType.NBULBS16
                ' Bulb rows in Hex or Raw view are shown as text cells, so they are cleared rather
                ' than greyed.
                Select Case Row.DisplayType
                    Case DisplayType.Hex
                        CreateValueTextUndefined(Row, Cells)

                    Case DisplayType.Raw
                        CreateValueTextUndefined(Row, Cells)

                    Case DisplayType.Usr
                        ' The strip is sized to the current row height and value column width, as
                        ' in DisplayRowValid.
                        Row.ImageField.Height = DGV_Register.Rows(Row.Index).Height
                        Row.ImageField.Width = DGV_Register.Columns(ColIndex.Value).Width

                        'Image data
                        CreateImageData(Row)
                        'display value
                        CreateImageBulbsInvalid(Row)
                        'display value in cell
                        ImageCell = Cells(ColIndex.Value)
                        ImageCell.Value = Row.ImageBulbs
                        ' The tooltip still shows Value, which VariablesInvalid has set to 0.
                        ImageCell.Description = Dic.Types.IncrementsToString(Row.Value, C_RegisterTypes.E_DataType.PBULBS16, False, 1)

                        'Tooltip description
                        Cells(ColIndex.Value).ToolTipText = ImageCell.Description

                End Select

            Case Else
                ' Nothing leaves the value cell blank rather than showing a stale number.
                CreateValueTextUndefined(Row, Cells)
        End Select

        ' The unit column is not touched here, so the last unit label stays visible while data is
        ' invalid.
        DGV_Register.InvalidateCell(ColIndex.Value, Row.Index)
    End Sub

#End Region

#Region " --- Display sub-methods --- "

    '******************************************************************************************
    'Name:          PageLayout
    'Description:   verteilt die Controls neu
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub PageLayout()
        ' Sum of all row heights plus 2 pixels of border.
        Dim RegisterHeight As Integer
        ' Target size of the picture box after scaling.
        Dim ImageSize As Size

        ' Layout errors are logged with the page name rather than thrown to the caller.
        Try
            'calculate Table height
            RegisterHeight = 2
            ' For example two rows of 22 pixels give a height of 2 + 22 + 22 = 46.
            For Each RowData As RowData_t In RowTab
                ' Row heights come from RowConfigure, so PageLayout must run after the rows are
                ' configured.
                RegisterHeight += DGV_Register.Rows(RowData.Index).Height
            Next RowData

            'set bounds of datatable
            DGV_Register.SetBounds(DGV_Register.Location.X, Me.Height - RegisterHeight - 2, _
                                   DGV_Register.Size.Width, RegisterHeight)

            ' The grid is placed flush with the page bottom leaving 2 pixels, and the picture and
            ' comment share the space above it.
            If IsNothing(Image) Then
                ' Without an image the picture box keeps full width but zero height, so the
                ' comment starts 2 pixels from the top.
                PB_Image.SetBounds(0, 0, Me.Size.Width, 0)
            Else
                ' The image is scaled so that a 320 pixel wide page shows it at original size; a
                ' 160 x 80 image on a 640 pixel page becomes 320 x 160.
                ImageSize = New Size((Image.Size.Width * Me.Size.Width) / 320, (Image.Size.Height * Me.Size.Width) / 320)
                ' The picture is centred horizontally: with a 640 pixel page and a 320 pixel image
                ' its left edge is (640 - 320) \ 2 = 160.
                PB_Image.SetBounds((Me.Size.Width - ImageSize.Width) \ 2, 0, ImageSize.Width, ImageSize.Height)
            End If

            'Set bounds of comment
            RTB_Comment.SetBounds(RTB_Comment.Location.X, PB_Image.Location.Y + PB_Image.Size.Height + 2, _
                                  RTB_Comment.Size.Width, DGV_Register.Location.Y - PB_Image.Location.Y - PB_Image.Size.Height - 2)

        Catch Exc As Exception
            ' The page name in the message identifies which page failed.
            Dic.Log(GetPageName() & ": resize row error " & Exc.Message)
        End Try
    End Sub

#End Region

#Region " --- Dialog methods --- "

    '******************************************************************************************
    'Name:          EditName
    'Description:   
    'Returns:       
    'Arguments:     
    'Remarks:       Methode von CPageMonitorBase
    '******************************************************************************************
    Protected Overridable Sub EditName(ByRef Row As RowData_t)
        ' Names cannot be edited on this page by default; the read-only notice is shown instead.
        EditDeny()
    End Sub

    '******************************************************************************************
    'Name:          EditValue
    'Description:   Ändern des Wertes
    'Returns:       
    'Arguments:     
    'Remarks:       Methode von CPageMonitorBase
    '******************************************************************************************
    Protected Overridable Sub EditValue(ByRef Row As RowData_t)
        ' Result is assigned from each dialog but not checked afterwards.
        Dim Result As DialogResult
        Dim JobDialog As DialogRegisterValueJob
        Dim PosGearDialog As DialogRegisterPosGear
        Dim PasswordDialog As DialogRegisterPassword
        Dim NumberDialog As DialogRegisterValueNumber
        Dim FieldsDialog As DialogRegisterValueFields
        Dim Index As Integer
        Dim ScaleFactor As Double
        Dim UnitSymbol As String
        ' Data type, scale and unit below are picked by the row's display type and passed to the
        ' number dialog.
        Dim DataType As C_RegisterTypes.E_DataType

        ' Hex and Raw edit the unscaled value with scale 1.0; only the user view applies the
        ' description's unit scale.
        Select Case Row.DisplayType

            Case DisplayType.Hex
                DataType = Row.RegDesc.GetHexDataType
                ScaleFactor = 1.0
                UnitSymbol = Row.RegDesc.GetHexUnitName()

            Case DisplayType.Raw
                DataType = Row.RegDesc.GetRawDataType
                ScaleFactor = 1.0
                UnitSymbol = Row.RegDesc.GetRawUnitName()

            Case DisplayType.Usr
                DataType = Row.RegDesc.GetUsrDataType
                ScaleFactor = Row.RegDesc.GetUsrUnitScale
                UnitSymbol = Row.RegDesc.GetUsrUnitName()

            ' Any other display type falls back to the Hex settings.
            Case Else 'default
                DataType = Row.RegDesc.GetHexDataType
                ScaleFactor = 1.0
                UnitSymbol = Row.RegDesc.GetHexUnitName()
        End Select

        ' An exception from a dialog, for example when the page has been closed while it was open,
        ' is logged with a fixed message and not thrown on.
        Try
            ' The dialog is chosen by the data type selected above, so the same register can get a
            ' different dialog in a different view.
            Select Case DataType
                Case C_RegisterTypes.E_DataType.JOB 'Dialog mit Symbolen
                    JobDialog = New DialogRegisterValueJob
                    JobDialog.Configure(Dic, 1)
                    ' Each dialog is tied to the row's map entry at sub-index Index + 1, the same
                    ' entry that VariablesUpdate reads.
                    JobDialog.ConnectToDevice(Map, C_NbMap.E_MI.PAGE_RT, Row.Index + 1)
                    ' The dialog opens preset to the value currently shown in the row.
                    JobDialog.PreSelect(Row.Value)
                    Result = JobDialog.ShowDialogInsideWindow()
                    Index = JobDialog.SelectionGet
                    ' The dialog's selection is written into the map at the row's sub-index.
                    Map.setData(C_NbMap.E_MI.PAGE_RT, Row.Index + 1, Index)

                Case C_RegisterTypes.E_DataType.POSGEAR32 'Dialog mit Symbolen
                    PosGearDialog = New DialogRegisterPosGear
                    PosGearDialog.Configure(Dic)
                    PosGearDialog.ConnectToDevice(Map, C_NbMap.E_MI.PAGE_RT, Row.Index + 1)
                    PosGearDialog.PreSelect(Row.Value)
                    Result = PosGearDialog.ShowDialogInsideWindow()
                    Index = PosGearDialog.SelectionGet
                    Map.setData(C_NbMap.E_MI.PAGE_RT, Row.Index + 1, Index)

                Case C_RegisterTypes.E_DataType.PASSWORD
                    PasswordDialog = New DialogRegisterPassword
                    PasswordDialog.Configure(Dic)
                    PasswordDialog.ConnectToDevice(Map, C_NbMap.E_MI.PAGE_RT, Row.Index + 1)
                    PasswordDialog.PreSelect(Row.Value)
                    Result = PasswordDialog.ShowDialogInsideWindow()
                    Index = PasswordDialog.SelectionGet
                    Map.setData(C_NbMap.E_MI.PAGE_RT, Row.Index + 1, Index)

                Case C_RegisterTypes.E_DataType.FIELDS8, _
                        C_RegisterTypes.E_DataType.FIELDS16, _
                        C_RegisterTypes.E_DataType.FIELDS32
                    FieldsDialog = New DialogRegisterValueFields
                    ' The fields dialog also receives the register description, which the other
                    ' symbol dialogs do not.
                    FieldsDialog.Configure(Dic, Row.RegDesc)
                    FieldsDialog.ConnectToDevice(Map, C_NbMap.E_MI.PAGE_RT, Row.Index + 1)
                    FieldsDialog.PreSelect(Row.Value)
                    Result = FieldsDialog.ShowDialogInsideWindow()
                    Map.setData(C_NbMap.E_MI.PAGE_RT, Row.Index + 1, FieldsDialog.SelectionGet())

                ' Every data type not listed above gets the numeric dialog, configured with the
                ' chosen type, scale and unit.
                Case Else
                    NumberDialog = New DialogRegisterValueNumber
                    NumberDialog.Configure(Dic)
                    NumberDialog.ConnectToDevice(Map, C_NbMap.E_MI.PAGE_RT, Row.Index + 1)
                    NumberDialog.PreSelect(Row.Value, DataType, ScaleFactor, UnitSymbol)
                    Result = NumberDialog.ShowDialogInsideWindow()
                    ' The numeric dialog's selection is written into the same map entry.
                    Map.setData(C_NbMap.E_MI.PAGE_RT, Row.Index + 1, NumberDialog.SelectionGet)
            End Select
        Catch Exc As Exception
            Dic.Log("dialog open after page closed.")
        End Try
    End Sub

    '******************************************************************************************
    'Name:          EditDeny
    'Description:   
    'Returns:       
    'Arguments:     
    'Remarks:       Methode of CPageMonitorBase
    '******************************************************************************************
    Protected Overridable Sub EditDeny()
        ' A new read-only notice dialog is built on each call.
        Dim Dialog As New DialogRegisterReadonly
        Dim Result As DialogResult

        Dialog.Configure(Dic)
        Dialog.PreSelect()
        ' The dialog is shown modally inside the application window; its result is not used.
        Result = Dialog.ShowDialogInsideWindow()

    End Sub

#End Region

#Region " --- Data Cell creators --- "

    '******************************************************************************************
    'Name:          CreateValueEmpty
    'Description:   
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub CreateCellValueEmpty(ByRef Row As RowData_t, ByRef Cells As DataGridViewCellCollection)
        ' Typed handle on the IoClass cell, which must be an image cell for this assignment to
        ' work.
        Dim NoAccessCell As DataGridViewImageCell

        ' Even unused rows get a map entry from their register description, so map sub-indices
        ' stay in step with grid rows.
        CreateNbMapEntryForRegister(Row)
        'Name
        Cells(ColIndex.Name).Value = Row.RowDesc.TextToDisplay
        'IOClass
        NoAccessCell = Cells(ColIndex.IoClass)
        ' Unused rows always show the no-access icon whatever their register.
        NoAccessCell.Value = My.Resources.IoClassAccessNo
        ' The description text serves as the image cell's accessible text.
        NoAccessCell.Description = "no access"
        'Value
        Cells(ColIndex.Value) = New DataGridViewTextBoxCell()
        ' Mono inserts the new cell instead of replacing the old one, so the old one is dropped.
        If DGV_Register.ColumnCount < Cells.Count Then Cells.RemoveAt(ColIndex.Value + 1)
        ' A fresh text cell replaces whatever cell type the row had, such as an image cell for
        ' bulbs.
        Cells(ColIndex.Value).Style.Alignment = DataGridViewContentAlignment.MiddleRight
        ' An empty string clears any earlier value.
        Cells(ColIndex.Value).Value = String.Empty
        'Unit
        Cells(ColIndex.Unit).Value = String.Empty
    End Sub

    '******************************************************************************************
    'Name:          CreateValueHeader
    'Description:   
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub CreateCellValueHeader(ByRef Row As RowData_t, ByRef Cells As DataGridViewCellCollection)
        ' Typed handle on the IoClass cell used to show the header icon.
        Dim HeaderCell As DataGridViewImageCell

        ' Header rows also get a map entry, keeping map sub-indices aligned with grid rows.
        CreateNbMapEntryForRegister(Row)
        'Name
        Cells(ColIndex.Name).Value = String.Empty
        'IOClass
        HeaderCell = Cells(ColIndex.IoClass)
        ' The header icon is shown in place of a register IO class.
        HeaderCell.Value = My.Resources.IoClassHeader
        HeaderCell.Description = "header"
        'Value
        Cells(ColIndex.Value) = New DataGridViewTextBoxCell()
        ' As for the other cell builders, the extra cell is dropped when the replacement was
        ' inserted instead of replacing.
        If DGV_Register.ColumnCount < Cells.Count Then Cells.RemoveAt(ColIndex.Value + 1)
        Cells(ColIndex.Value).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' Header text uses the grid's default font rather than the fixed-pitch value font.
        Cells(ColIndex.Value).Style.Font = FontDefault
        ' The header text is shown in the value column, centred; the name column stays empty.
        Cells(ColIndex.Value).Value = Row.RowDesc.TextToDisplay
        'Unit
        Cells(ColIndex.Unit).Value = String.Empty

        ' The name tooltip is cleared so a header does not keep a register description from an
        ' earlier configuration.
        Cells(ColIndex.Name).ToolTipText = Nothing
    End Sub

    '******************************************************************************************
    'Name:          CreateValueScaled
    'Description:   
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub CreateCellValueScaled(ByRef Row As RowData_t, ByRef Cells As DataGridViewCellCollection)
        ' Typed handle on the IoClass cell used to show the register's IO class icon.
        Dim IoClassCell As DataGridViewImageCell

        ' IsAbsolute must be copied before any value is formatted, since the text formatters read
        ' it from the row.
        Row.IsAbsolute = Row.RegDesc.IsAbsolute
        ' The map entry is created from the address and byte size of the description just chosen
        ' in RowConfigure.
        CreateNbMapEntryForRegister(Row)
        'Name
        Cells(ColIndex.Name).Value = Row.RowDesc.TextToDisplay
        'IOClass
        IoClassCell = Cells(ColIndex.IoClass)
        ' Icon and text both come from the register description.
        IoClassCell.Value = Row.RegDesc.GetIoClassImage
        IoClassCell.Description = Row.RegDesc.GetIoClassText
        'Value
        Cells(ColIndex.Value) = New DataGridViewTextBoxCell()
        ' As in CreateCellValueEmpty, the extra cell is dropped when the replacement was inserted
        ' instead of replacing.
        If DGV_Register.ColumnCount < Cells.Count Then Cells.RemoveAt(ColIndex.Value + 1)
        Cells(ColIndex.Value).Style.Alignment = DataGridViewContentAlignment.MiddleRight
        ' The fixed-pitch value font is set on the new cell, because the replacement does not keep
        ' the style set in RowsCreate.
        Cells(ColIndex.Value).Style.Font = FontValue
        ' The name cell's padding becomes (1, 1, 2, 2) for data rows, smaller than the (1, 1, 3,
        ' 3) set in RowsCreate.
        Cells(ColIndex.Name).Style.Padding = New Padding(1, 1, 2, 2)
        ' The value stays empty until the next DisplayUpdate fills it.
        Cells(ColIndex.Value).Value = String.Empty
        'Unit
        Cells(ColIndex.Unit).Value = String.Empty
        'Name ToolTip
        CreateNameTooltip(Row, Cells)
    End Sub

    '******************************************************************************************
    'Name:          CreateCellValueImage
    'Description:   Setzen der Werte für IO Digital 8, Digital 16
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub CreateCellValueImage(ByRef Row As RowData_t, ByRef Cells As DataGridViewCellCollection)
        ' Typed handle on the IoClass cell used to show the register's IO class icon.
        Dim IoClassCell As DataGridViewImageCell

        ' IsAbsolute is copied here too, although bulb drawing itself does not read it.
        Row.IsAbsolute = Row.RegDesc.IsAbsolute
        CreateNbMapEntryForRegister(Row)
        'Name
        Cells(ColIndex.Name).Value = Row.RowDesc.TextToDisplay
        'IOClass
        IoClassCell = Cells(ColIndex.IoClass)
        IoClassCell.Value = Row.RegDesc.GetIoClassImage
        IoClassCell.Description = Row.RegDesc.GetIoClassText
        'Value
        Cells(ColIndex.Value) = New DataGridViewImageCell
        ' As in the other builders, the extra cell is dropped when the replacement was inserted
        ' instead of replacing.
        If DGV_Register.ColumnCount < Cells.Count Then Cells.RemoveAt(ColIndex.Value + 1)
        Cells(ColIndex.Value).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' The no-access icon is shown until the first display update draws the bulbs.
        Cells(ColIndex.Value).Value = My.Resources.IoClassAccessNo
        'Unit
        Cells(ColIndex.Unit).Value = String.Empty
        'Name ToolTip
        CreateNameTooltip(Row, Cells)
    End Sub

    '******************************************************************************************
    'Name:          CreateNbMapEntryForRegister
    'Description:   create Device data item
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub CreateNbMapEntryForRegister(ByRef Row As RowData_t)
        ' Binds map sub-index Index + 1 to the register's address and byte size, which is where
        ' VariablesUpdate later reads the value.
        Map.setObj(C_NbMap.E_MI.PAGE_RT, Row.Index + 1, Row.RegDesc.GetAddress, Row.RegDesc.GetByteSize)
    End Sub

    '******************************************************************************************
    'Name:          CreateNameTooltip
    'Description:   setzen eines Tooltips fuer die Bezeichnung
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub CreateNameTooltip(ByRef Row As RowData_t, ByRef Cells As DataGridViewCellCollection)
        ' Shows the register's long description when hovering over the name.
        Cells(ColIndex.Name).ToolTipText = Row.RegDesc.GetDescriptionLong
    End Sub

#End Region

#Region " --- Data cell display --- "

    '******************************************************************************************
    'Name:          CreateValueTextUndefined
    'Description:   
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub CreateValueTextUndefined(ByRef Row As RowData_t, ByRef Cells As DataGridViewCellCollection)
        ' Nothing renders as an empty cell, which is how invalid text values appear.
        Cells(ColIndex.Value).Value = Nothing
    End Sub

    '******************************************************************************************
    'Name:          CreateValueTextRaw
    'Description:   
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub CreateValueTextRaw(ByRef Row As RowData_t, ByRef Cells As DataGridViewCellCollection)
        'display formated value in cell
        Cells(ColIndex.Value).Value = Dic.Types.IncrementsToString(Row.Value, Row.RegDesc.GetRawDataType, Row.IsAbsolute, 1)
    End Sub

    '******************************************************************************************
    'Name:          CreateValueTextHex
    'Description:   
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub CreateValueTextHex(ByRef Row As RowData_t, ByRef Cells As DataGridViewCellCollection)
        'display formated value in cell
        Cells(ColIndex.Value).Value = Dic.Types.IncrementsToString(Row.Value, Row.RegDesc.GetHexDataType, Row.IsAbsolute, 1)
    End Sub

    '******************************************************************************************
    'Name:          CreateValueTextFields
    'Description:   
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub CreateValueTextFields(ByRef Row As RowData_t, ByRef Cells As DataGridViewCellCollection)
        'display formated value in cell
        Cells(ColIndex.Value).Value = Row.RegDesc.FieldValue2Text(Row.Value)
    End Sub

    '******************************************************************************************
    'Name:          CreateValueTextScaled
    'Description:   
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub CreateValueTextScaled(ByRef Row As RowData_t, ByRef Cells As DataGridViewCellCollection)
        'display formated value in cell
        Cells(ColIndex.Value).Value = Dic.Types.IncrementsToString(Row.Value, Row.RegDesc.GetUsrDataType, Row.IsAbsolute, Row.RegDesc.GetUsrUnitScale)
    End Sub

#End Region

#Region " --- Image operations --- "

    '******************************************************************************************
    'Name:          CreateImageData
    'Description:   Bitebenen zweidimensional erzeugen
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub CreateImageData(ByRef Row As RowData_t)
        ' Pixel width of the whole strip, which is also the bitmap width.
        Dim ImageBitLocation As Integer
        ' Loop counter for the four groups of four bit positions.
        Dim BitCounter As Integer
        ' Gap between groups of four bulbs, derived from the width left over after sixteen bit
        ' slots.
        Dim ImageSep As Integer

        ' The 3 pixels left and the divisor 18 leave room for sixteen slots plus gaps; a 150 pixel
        ' wide cell gives (150 - 3) \ 18 = 8.
        Row.ImageField.BitWidth = (Row.ImageField.Width - 3) \ 18
        ' The bulb takes about three quarters of its slot, rounded: slot 8 gives (24 + 1) \ 4 = 6.
        Row.ImageField.BulbWidth = (3 * Row.ImageField.BitWidth + 1) \ 4
        ' A 24 pixel row gives a 22 pixel strip and 20 pixel bulbs, leaving a 1 pixel margin above
        ' and below for the rectangles drawn at y = 1.
        Row.ImageField.BitHeight = Row.ImageField.Height - 2
        Row.ImageField.BulbHeight = Row.ImageField.BitHeight - 2

        ' Width 150 with slot 8 gives (150 - 128) \ 4 = 5 pixels between groups.
        ImageSep = (Row.ImageField.Width - 16 * Row.ImageField.BitWidth) \ 4
        ' Sixteen slots plus three gaps: 128 + 15 = 143, so the bitmap is 143 x 22 in the example.
        ImageBitLocation = 16 * Row.ImageField.BitWidth + 3 * ImageSep
        ' The previous bitmap is disposed before a new one is made, so repeated refreshes do not
        ' keep old bitmaps alive.
        If Row.ImageBulbs IsNot Nothing Then
            Row.ImageBulbs.Dispose()
        End If
        ' Width and height must be positive; a very narrow column or low row makes them zero or
        ' negative and the Bitmap constructor throws.
        Row.ImageBulbs = New Bitmap(ImageBitLocation, Row.ImageField.BitHeight)
        ' Sixteen positions, one per bit of the value.
        ReDim Row.ImageField.BitPosition(15)
        For BitCounter = 0 To 3
            ' Bits 0 to 3 form the rightmost group with no gap; in the example bit 0 sits at 143 -
            ' 8 + 1 = 136.
            Row.ImageField.BitPosition(BitCounter) = ImageBitLocation - ((BitCounter + 1) * Row.ImageField.BitWidth) + 1 - (0 * ImageSep) ' 1 Pixel Randabstand links
        Next BitCounter
        For BitCounter = 4 To 7
            ' Bits 4 to 7 are shifted left by one gap; bit 4 sits at 143 - 40 + 1 - 5 = 99.
            Row.ImageField.BitPosition(BitCounter) = ImageBitLocation - ((BitCounter + 1) * Row.ImageField.BitWidth) + 1 - (1 * ImageSep) ' 1 Pixel Randabstand links
        Next BitCounter
        For BitCounter = 8 To 11
            ' Bits 8 to 11 are shifted left by two gaps.
            Row.ImageField.BitPosition(BitCounter) = ImageBitLocation - ((BitCounter + 1) * Row.ImageField.BitWidth) + 1 - (2 * ImageSep) ' 1 Pixel Randabstand links
        Next BitCounter
        For BitCounter = 12 To 15
            ' Bits 12 to 15 are shifted left by three gaps, so bit 15 lands at 143 - 128 + 1 - 15
            ' = 1, the left margin.
            Row.ImageField.BitPosition(BitCounter) = ImageBitLocation - ((BitCounter + 1) * Row.ImageField.BitWidth) + 1 - (3 * ImageSep) ' 1 Pixel Randabstand links
        Next BitCounter
    End Sub

    '******************************************************************************************
    'Name:          CreateImageBulbsPositive
    'Description:   Kontrollleuchten zeichnen
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub CreateImageBulbsPositive(ByRef Row As RowData_t)
        Dim BitCounter As Integer
        Dim SingleBulb As Rectangle
        Dim BulbImage As Graphics

        ' Draws directly into the row's bitmap; CreateImageData must have run first to create it
        ' and its positions.
        BulbImage = Graphics.FromImage(Row.ImageBulbs)
        ' White background clears the bulbs drawn on the previous refresh.
        BulbImage.Clear(Color.White)
        For BitCounter = 0 To 15
            SingleBulb = New Rectangle(Row.ImageField.BitPosition(BitCounter), 1, Row.ImageField.BulbWidth, Row.ImageField.BulbHeight)
            ' A set bit lights the bulb green; Value 5 lights bits 0 and 2 and greys the other
            ' fourteen.
            If (Row.Value And (1 << BitCounter)) Then
                BulbImage.FillRectangle(Brushes.Green, SingleBulb)
            Else
                BulbImage.FillRectangle(Brushes.LightGray, SingleBulb)
            End If
        Next BitCounter
        ' The Graphics object is released after drawing; the bitmap itself stays in the row.
        BulbImage.Dispose()
    End Sub

    '******************************************************************************************
    'Name:          CreateImageBulbsNegative
    'Description:   Kontrollleuchten zeichnen
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub CreateImageBulbsNegative(ByRef Row As RowData_t)
        Dim BitCounter As Integer
        Dim SingleBulb As Rectangle
        Dim BulbImage As Graphics

        ' Draws into the row's bitmap prepared by CreateImageData.
        BulbImage = Graphics.FromImage(Row.ImageBulbs)
        ' White background clears the previous drawing.
        BulbImage.Clear(Color.White)
        For BitCounter = 0 To 15
            SingleBulb = New Rectangle(Row.ImageField.BitPosition(BitCounter), 1, Row.ImageField.BulbWidth, Row.ImageField.BulbHeight)
            ' A cleared bit lights the bulb green, the reverse of CreateImageBulbsPositive; Value
            ' 5 lights every bulb except bits 0 and 2.
            If (Row.Value And (1 << BitCounter)) = 0 Then
                BulbImage.FillRectangle(Brushes.Green, SingleBulb)
            Else
                BulbImage.FillRectangle(Brushes.LightGray, SingleBulb)
            End If
        Next BitCounter
        ' The Graphics object is released; the bitmap stays in the row.
        BulbImage.Dispose()
    End Sub

    '******************************************************************************************
    'Name:          CreateImageBulbsInvalid
    'Description:   Kontrollleuchten zeichnen
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Protected Sub CreateImageBulbsInvalid(ByRef Row As RowData_t)
        Dim BitCounter As Integer
        Dim SingleBulb As Rectangle
        Dim BulbImage As Graphics

        ' Draws into the row's bitmap prepared by CreateImageData.
        BulbImage = Graphics.FromImage(Row.ImageBulbs)
        BulbImage.Clear(Color.White)
        For BitCounter = 0 To 15
            SingleBulb = New Rectangle(Row.ImageField.BitPosition(BitCounter), 1, Row.ImageField.BulbWidth, Row.ImageField.BulbHeight)
            ' Every bulb is grey regardless of Value, marking the data as not valid.
            BulbImage.FillRectangle(Brushes.LightGray, SingleBulb)
        Next BitCounter
        ' The Graphics object is released; the bitmap stays in the row.
        BulbImage.Dispose()
    End Sub

#End Region

#Region " --- EventHandlers of menu --- "

    '******************************************************************************************
    'Name:          DGV_Register_Error
    'Description:   
    'Returns:       
    'Arguments:     
    'Remarks:       Eventhandler von CPageMonitorBase
    '******************************************************************************************
    Private Sub DGV_Register_Error(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles DGV_Register.DataError
        ' Only errors in the value column rebuild the row, which puts back the cell type that
        ' matches the row's current configuration; errors in other columns are ignored.
        If e.ColumnIndex = ColIndex.Value Then
            ' RowTab index equals the grid row index, so the failing row is found directly.
            RowConfigure(RowTab(e.RowIndex))
        End If
    End Sub

    '******************************************************************************************
    'Name:          DGV_Register_CellDoubleClick
    'Description:   
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Private Sub DGV_Register_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_Register.CellDoubleClick

        ' Grid row and RowTab position are the same index.
        Dim Row As RowData_t = RowTab(e.RowIndex)

        Select Case e.ColumnIndex
            ' The name column goes through EditName, which by default only shows the read-only
            ' notice.
            Case ColIndex.Name
                EditName(Row)

            Case ColIndex.Value
                ' Rows for the device are never edited from here, even if the register is
                ' writeable, because VariablesUpdate writes their fixed value.
                If Row.RowDesc.ClassOfContents = C_PageRegisterRow.E_ItemClass.DataForDevice Then
                    EditDeny()
                Else
                    ' Other rows open an editor only when the register description allows writing.
                    If Row.RegDesc.IsWriteable Then
                        EditValue(Row)
                    Else
                        EditDeny()
                    End If
                End If

            ' Double-clicks on the IoClass or Unit column show the read-only notice.
            Case Else
                EditDeny()
        End Select
    End Sub

    '******************************************************************************************
    'Name:          TSMI_EditValue_Click
    'Description:   EventHandler: Ändern der Value
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Private Sub TSMI_EditValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_EditValue.Click

        ' Each selected row is handled in turn, so selecting several rows opens one dialog after
        ' another.
        For Each Row As RowData_t In RowTab
            'skip non selected rows
            If Not DGV_Register.Rows(Row.Index).Selected Then
                ' Rows that are not selected are skipped.
                Continue For
            End If
            ' Same rule as the double-click handler: writeable and not a row for the device.
            If Row.RegDesc.IsWriteable AndAlso Row.RowDesc.ClassOfContents <> C_PageRegisterRow.E_ItemClass.DataForDevice Then
                EditValue(Row)
            Else
                EditDeny()
            End If
        Next Row
    End Sub

    '******************************************************************************************
    'Name:          TSMI_Copy_Click
    'Description:   coping the selection to the clip board
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Private Sub TSMI_Copy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Copy.Click
        ' Copies the grid's selected cells in the grid's own clipboard format.
        Clipboard.SetDataObject(DGV_Register.GetClipboardContent)
    End Sub

    '******************************************************************************************
    'Name:          SelectAllToolStripMenuItem_Click
    'Description:   select every row
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSMI_SelectAll.Click
        ' Selects every cell so the copy item can take the whole table.
        DGV_Register.SelectAll()
    End Sub

    '******************************************************************************************
    'Name:          TSMI_ShowUnitHex_Click
    'Description:   show selected values in hex
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Private Sub TSMI_ShowUnitHex(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_UnitHex.Click
        ' Layout is suspended while selected rows are rebuilt one by one.
        Me.DGV_Register.SuspendLayout()
        For Each Row As RowData_t In RowTab
            If DGV_Register.Rows(Row.Index).Selected Then
                'set display type
                Row.DisplayType = DisplayType.Hex
                'update row
                RowConfigure(Row)
            End If
        Next Row
        Me.DGV_Register.ResumeLayout()
    End Sub

    '******************************************************************************************
    'Name:          TSMI_ShowUnitRaw_Click
    'Description:   show selected values in raw
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Private Sub TSMI_ShowUnitRaw(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_UnitRaw.Click
        ' Same pattern as the Hex handler, switching selected rows to Raw.
        Me.DGV_Register.SuspendLayout()
        For Each Row As RowData_t In RowTab
            If DGV_Register.Rows(Row.Index).Selected Then
                'set display type
                Row.DisplayType = DisplayType.Raw
                'update row
                RowConfigure(Row)
            End If
        Next Row
        Me.DGV_Register.ResumeLayout()
    End Sub

    '******************************************************************************************
    'Name:          TSMI_ShowUnitUser_Click
    'Description:   show selected values in user format
    'Returns:       
    'Arguments:     
    'Remarks:       
    '******************************************************************************************
    Private Sub TSMI_ShowUnitUser(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_UnitUser.Click
        ' Switching back to the user view may turn a text cell into a bulb image cell for image
        ' registers.
        DGV_Register.SuspendLayout()
        For Each Row As RowData_t In RowTab
            If DGV_Register.Rows(Row.Index).Selected Then
                ' The display type must be set before RowConfigure, which reads it to choose the
                ' cell type.
                Row.DisplayType = DisplayType.Usr
                RowConfigure(Row)
            End If
        Next Row
        DGV_Register.ResumeLayout()
    End Sub

#End Region

End Class
