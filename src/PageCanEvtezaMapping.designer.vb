Partial Class PageCanEvtezaMapping
    Inherits C_PageBase

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PageCanEvtezaMapping))
        Me.DDB_PDOxB0 = New System.Windows.Forms.ComboBox()
        Me.BN_PDOxB0 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BN_PDOxB1 = New System.Windows.Forms.Button()
        Me.DDB_PDOxB1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DDB_PDOxB2 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BN_PDOxB2 = New System.Windows.Forms.Button()
        Me.BN_PDOxB3 = New System.Windows.Forms.Button()
        Me.DDB_PDOxB3 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DDB_PDOxB7 = New System.Windows.Forms.ComboBox()
        Me.BN_PDOxB7 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.BN_PDOxB4 = New System.Windows.Forms.Button()
        Me.DDB_PDOxB5 = New System.Windows.Forms.ComboBox()
        Me.DDB_PDOxB4 = New System.Windows.Forms.ComboBox()
        Me.BN_PDOxB6 = New System.Windows.Forms.Button()
        Me.DDB_PDOxB6 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.BN_PDOxB5 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LB_PdoId = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.LB_PdoNotActive = New System.Windows.Forms.Label()
        Me.BN_Remap = New System.Windows.Forms.Button()
        Me.GB_AlternativeSet = New System.Windows.Forms.GroupBox()
        Me.RB_Receive1 = New System.Windows.Forms.RadioButton()
        Me.RB_Transmit1 = New System.Windows.Forms.RadioButton()
        Me.RB_Receive2 = New System.Windows.Forms.RadioButton()
        Me.RB_Transmit2 = New System.Windows.Forms.RadioButton()
        Me.GB_RegisterMapping = New System.Windows.Forms.GroupBox()
        Me.LB_NeedReMap = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.GB_AlternativeSet.SuspendLayout()
        Me.GB_RegisterMapping.SuspendLayout()
        Me.SuspendLayout()
        '
        'DDB_PDOxB0
        '
        Me.DDB_PDOxB0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.DDB_PDOxB0, "DDB_PDOxB0")
        Me.DDB_PDOxB0.Items.AddRange(New Object() {resources.GetString("DDB_PDOxB0.Items"), resources.GetString("DDB_PDOxB0.Items1"), resources.GetString("DDB_PDOxB0.Items2"), resources.GetString("DDB_PDOxB0.Items3")})
        Me.DDB_PDOxB0.Name = "DDB_PDOxB0"
        Me.DDB_PDOxB0.Tag = "0"
        Me.ToolTip.SetToolTip(Me.DDB_PDOxB0, resources.GetString("DDB_PDOxB0.ToolTip"))
        '
        'BN_PDOxB0
        '
        resources.ApplyResources(Me.BN_PDOxB0, "BN_PDOxB0")
        Me.BN_PDOxB0.Name = "BN_PDOxB0"
        Me.BN_PDOxB0.Tag = "0"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'BN_PDOxB1
        '
        resources.ApplyResources(Me.BN_PDOxB1, "BN_PDOxB1")
        Me.BN_PDOxB1.Name = "BN_PDOxB1"
        Me.BN_PDOxB1.Tag = "1"
        '
        'DDB_PDOxB1
        '
        Me.DDB_PDOxB1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.DDB_PDOxB1, "DDB_PDOxB1")
        Me.DDB_PDOxB1.Items.AddRange(New Object() {resources.GetString("DDB_PDOxB1.Items"), resources.GetString("DDB_PDOxB1.Items1"), resources.GetString("DDB_PDOxB1.Items2"), resources.GetString("DDB_PDOxB1.Items3")})
        Me.DDB_PDOxB1.Name = "DDB_PDOxB1"
        Me.DDB_PDOxB1.Tag = "1"
        Me.ToolTip.SetToolTip(Me.DDB_PDOxB1, resources.GetString("DDB_PDOxB1.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'DDB_PDOxB2
        '
        Me.DDB_PDOxB2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.DDB_PDOxB2, "DDB_PDOxB2")
        Me.DDB_PDOxB2.Items.AddRange(New Object() {resources.GetString("DDB_PDOxB2.Items"), resources.GetString("DDB_PDOxB2.Items1"), resources.GetString("DDB_PDOxB2.Items2"), resources.GetString("DDB_PDOxB2.Items3")})
        Me.DDB_PDOxB2.Name = "DDB_PDOxB2"
        Me.DDB_PDOxB2.Tag = "2"
        Me.ToolTip.SetToolTip(Me.DDB_PDOxB2, resources.GetString("DDB_PDOxB2.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'BN_PDOxB2
        '
        resources.ApplyResources(Me.BN_PDOxB2, "BN_PDOxB2")
        Me.BN_PDOxB2.Name = "BN_PDOxB2"
        Me.BN_PDOxB2.Tag = "2"
        '
        'BN_PDOxB3
        '
        resources.ApplyResources(Me.BN_PDOxB3, "BN_PDOxB3")
        Me.BN_PDOxB3.Name = "BN_PDOxB3"
        Me.BN_PDOxB3.Tag = "3"
        '
        'DDB_PDOxB3
        '
        Me.DDB_PDOxB3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.DDB_PDOxB3, "DDB_PDOxB3")
        Me.DDB_PDOxB3.Items.AddRange(New Object() {resources.GetString("DDB_PDOxB3.Items"), resources.GetString("DDB_PDOxB3.Items1"), resources.GetString("DDB_PDOxB3.Items2"), resources.GetString("DDB_PDOxB3.Items3")})
        Me.DDB_PDOxB3.Name = "DDB_PDOxB3"
        Me.DDB_PDOxB3.Tag = "3"
        Me.ToolTip.SetToolTip(Me.DDB_PDOxB3, resources.GetString("DDB_PDOxB3.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'DDB_PDOxB7
        '
        Me.DDB_PDOxB7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.DDB_PDOxB7, "DDB_PDOxB7")
        Me.DDB_PDOxB7.Items.AddRange(New Object() {resources.GetString("DDB_PDOxB7.Items"), resources.GetString("DDB_PDOxB7.Items1"), resources.GetString("DDB_PDOxB7.Items2"), resources.GetString("DDB_PDOxB7.Items3")})
        Me.DDB_PDOxB7.Name = "DDB_PDOxB7"
        Me.DDB_PDOxB7.Tag = "7"
        Me.ToolTip.SetToolTip(Me.DDB_PDOxB7, resources.GetString("DDB_PDOxB7.ToolTip"))
        '
        'BN_PDOxB7
        '
        resources.ApplyResources(Me.BN_PDOxB7, "BN_PDOxB7")
        Me.BN_PDOxB7.Name = "BN_PDOxB7"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'BN_PDOxB4
        '
        resources.ApplyResources(Me.BN_PDOxB4, "BN_PDOxB4")
        Me.BN_PDOxB4.Name = "BN_PDOxB4"
        '
        'DDB_PDOxB5
        '
        Me.DDB_PDOxB5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.DDB_PDOxB5, "DDB_PDOxB5")
        Me.DDB_PDOxB5.Items.AddRange(New Object() {resources.GetString("DDB_PDOxB5.Items"), resources.GetString("DDB_PDOxB5.Items1"), resources.GetString("DDB_PDOxB5.Items2"), resources.GetString("DDB_PDOxB5.Items3")})
        Me.DDB_PDOxB5.Name = "DDB_PDOxB5"
        Me.DDB_PDOxB5.Tag = "5"
        Me.ToolTip.SetToolTip(Me.DDB_PDOxB5, resources.GetString("DDB_PDOxB5.ToolTip"))
        '
        'DDB_PDOxB4
        '
        Me.DDB_PDOxB4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.DDB_PDOxB4, "DDB_PDOxB4")
        Me.DDB_PDOxB4.Items.AddRange(New Object() {resources.GetString("DDB_PDOxB4.Items"), resources.GetString("DDB_PDOxB4.Items1"), resources.GetString("DDB_PDOxB4.Items2"), resources.GetString("DDB_PDOxB4.Items3")})
        Me.DDB_PDOxB4.Name = "DDB_PDOxB4"
        Me.DDB_PDOxB4.Tag = "4"
        Me.ToolTip.SetToolTip(Me.DDB_PDOxB4, resources.GetString("DDB_PDOxB4.ToolTip"))
        '
        'BN_PDOxB6
        '
        resources.ApplyResources(Me.BN_PDOxB6, "BN_PDOxB6")
        Me.BN_PDOxB6.Name = "BN_PDOxB6"
        '
        'DDB_PDOxB6
        '
        Me.DDB_PDOxB6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.DDB_PDOxB6, "DDB_PDOxB6")
        Me.DDB_PDOxB6.Items.AddRange(New Object() {resources.GetString("DDB_PDOxB6.Items"), resources.GetString("DDB_PDOxB6.Items1"), resources.GetString("DDB_PDOxB6.Items2"), resources.GetString("DDB_PDOxB6.Items3")})
        Me.DDB_PDOxB6.Name = "DDB_PDOxB6"
        Me.DDB_PDOxB6.Tag = "6"
        Me.ToolTip.SetToolTip(Me.DDB_PDOxB6, resources.GetString("DDB_PDOxB6.ToolTip"))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'BN_PDOxB5
        '
        resources.ApplyResources(Me.BN_PDOxB5, "BN_PDOxB5")
        Me.BN_PDOxB5.Name = "BN_PDOxB5"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'LB_PdoId
        '
        Me.LB_PdoId.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.LB_PdoId, "LB_PdoId")
        Me.LB_PdoId.Name = "LB_PdoId"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'LB_PdoNotActive
        '
        Me.LB_PdoNotActive.ForeColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.LB_PdoNotActive, "LB_PdoNotActive")
        Me.LB_PdoNotActive.Name = "LB_PdoNotActive"
        '
        'BN_Remap
        '
        resources.ApplyResources(Me.BN_Remap, "BN_Remap")
        Me.BN_Remap.Name = "BN_Remap"
        '
        'GB_AlternativeSet
        '
        Me.GB_AlternativeSet.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.GB_AlternativeSet.Controls.Add(Me.Label12)
        Me.GB_AlternativeSet.Controls.Add(Me.Label14)
        Me.GB_AlternativeSet.Controls.Add(Me.RB_Receive1)
        Me.GB_AlternativeSet.Controls.Add(Me.LB_PdoId)
        Me.GB_AlternativeSet.Controls.Add(Me.RB_Transmit1)
        Me.GB_AlternativeSet.Controls.Add(Me.LB_PdoNotActive)
        Me.GB_AlternativeSet.Controls.Add(Me.RB_Receive2)
        Me.GB_AlternativeSet.Controls.Add(Me.RB_Transmit2)
        resources.ApplyResources(Me.GB_AlternativeSet, "GB_AlternativeSet")
        Me.GB_AlternativeSet.Name = "GB_AlternativeSet"
        Me.GB_AlternativeSet.TabStop = False
        '
        'RB_Receive1
        '
        Me.RB_Receive1.Checked = True
        resources.ApplyResources(Me.RB_Receive1, "RB_Receive1")
        Me.RB_Receive1.Name = "RB_Receive1"
        Me.RB_Receive1.TabStop = True
        '
        'RB_Transmit1
        '
        resources.ApplyResources(Me.RB_Transmit1, "RB_Transmit1")
        Me.RB_Transmit1.Name = "RB_Transmit1"
        Me.RB_Transmit1.TabStop = True
        '
        'RB_Receive2
        '
        resources.ApplyResources(Me.RB_Receive2, "RB_Receive2")
        Me.RB_Receive2.Name = "RB_Receive2"
        '
        'RB_Transmit2
        '
        resources.ApplyResources(Me.RB_Transmit2, "RB_Transmit2")
        Me.RB_Transmit2.Name = "RB_Transmit2"
        '
        'GB_RegisterMapping
        '
        Me.GB_RegisterMapping.Controls.Add(Me.LB_NeedReMap)
        Me.GB_RegisterMapping.Controls.Add(Me.Label1)
        Me.GB_RegisterMapping.Controls.Add(Me.DDB_PDOxB0)
        Me.GB_RegisterMapping.Controls.Add(Me.Label7)
        Me.GB_RegisterMapping.Controls.Add(Me.BN_PDOxB4)
        Me.GB_RegisterMapping.Controls.Add(Me.BN_PDOxB0)
        Me.GB_RegisterMapping.Controls.Add(Me.BN_PDOxB7)
        Me.GB_RegisterMapping.Controls.Add(Me.DDB_PDOxB5)
        Me.GB_RegisterMapping.Controls.Add(Me.Label4)
        Me.GB_RegisterMapping.Controls.Add(Me.DDB_PDOxB7)
        Me.GB_RegisterMapping.Controls.Add(Me.Label6)
        Me.GB_RegisterMapping.Controls.Add(Me.DDB_PDOxB4)
        Me.GB_RegisterMapping.Controls.Add(Me.Label5)
        Me.GB_RegisterMapping.Controls.Add(Me.BN_PDOxB1)
        Me.GB_RegisterMapping.Controls.Add(Me.BN_PDOxB6)
        Me.GB_RegisterMapping.Controls.Add(Me.DDB_PDOxB3)
        Me.GB_RegisterMapping.Controls.Add(Me.DDB_PDOxB1)
        Me.GB_RegisterMapping.Controls.Add(Me.DDB_PDOxB6)
        Me.GB_RegisterMapping.Controls.Add(Me.BN_Remap)
        Me.GB_RegisterMapping.Controls.Add(Me.BN_PDOxB3)
        Me.GB_RegisterMapping.Controls.Add(Me.Label2)
        Me.GB_RegisterMapping.Controls.Add(Me.Label8)
        Me.GB_RegisterMapping.Controls.Add(Me.Label10)
        Me.GB_RegisterMapping.Controls.Add(Me.BN_PDOxB2)
        Me.GB_RegisterMapping.Controls.Add(Me.DDB_PDOxB2)
        Me.GB_RegisterMapping.Controls.Add(Me.Label9)
        Me.GB_RegisterMapping.Controls.Add(Me.BN_PDOxB5)
        Me.GB_RegisterMapping.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.GB_RegisterMapping, "GB_RegisterMapping")
        Me.GB_RegisterMapping.Name = "GB_RegisterMapping"
        Me.GB_RegisterMapping.TabStop = False
        '
        'LB_NeedReMap
        '
        resources.ApplyResources(Me.LB_NeedReMap, "LB_NeedReMap")
        Me.LB_NeedReMap.ForeColor = System.Drawing.Color.Red
        Me.LB_NeedReMap.Name = "LB_NeedReMap"
        '
        'PageCanEvtezaMapping
        '
        Me.Controls.Add(Me.GB_RegisterMapping)
        Me.Controls.Add(Me.GB_AlternativeSet)
        Me.Name = "PageCanEvtezaMapping"
        resources.ApplyResources(Me, "$this")
        Me.GB_AlternativeSet.ResumeLayout(False)
        Me.GB_RegisterMapping.ResumeLayout(False)
        Me.GB_RegisterMapping.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents LB_PdoId As System.Windows.Forms.Label
    Friend WithEvents BN_Remap As System.Windows.Forms.Button
    Friend WithEvents LB_PdoNotActive As System.Windows.Forms.Label
    Friend WithEvents BN_PDOxB0 As System.Windows.Forms.Button
    Friend WithEvents BN_PDOxB1 As System.Windows.Forms.Button
    Friend WithEvents BN_PDOxB2 As System.Windows.Forms.Button
    Friend WithEvents BN_PDOxB3 As System.Windows.Forms.Button
    Friend WithEvents BN_PDOxB4 As System.Windows.Forms.Button
    Friend WithEvents BN_PDOxB5 As System.Windows.Forms.Button
    Friend WithEvents DDB_PDOxB0 As System.Windows.Forms.ComboBox
    Friend WithEvents DDB_PDOxB1 As System.Windows.Forms.ComboBox
    Friend WithEvents DDB_PDOxB2 As System.Windows.Forms.ComboBox
    Friend WithEvents DDB_PDOxB3 As System.Windows.Forms.ComboBox
    Friend WithEvents DDB_PDOxB7 As System.Windows.Forms.ComboBox
    Friend WithEvents BN_PDOxB7 As System.Windows.Forms.Button
    Friend WithEvents DDB_PDOxB5 As System.Windows.Forms.ComboBox
    Friend WithEvents DDB_PDOxB4 As System.Windows.Forms.ComboBox
    Friend WithEvents BN_PDOxB6 As System.Windows.Forms.Button
    Friend WithEvents GB_AlternativeSet As System.Windows.Forms.GroupBox
    Friend WithEvents RB_Receive1 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Transmit1 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Receive2 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Transmit2 As System.Windows.Forms.RadioButton
    Friend WithEvents GB_RegisterMapping As System.Windows.Forms.GroupBox
    Friend WithEvents LB_NeedReMap As System.Windows.Forms.Label
    Friend WithEvents DDB_PDOxB6 As System.Windows.Forms.ComboBox
    Friend WithEvents RegisterName As System.Windows.Forms.ColumnHeader
    Friend WithEvents CB_EditMode As System.Windows.Forms.CheckBox
    Friend WithEvents RegisterUnit As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents RegisterValue As System.Windows.Forms.ColumnHeader
End Class
