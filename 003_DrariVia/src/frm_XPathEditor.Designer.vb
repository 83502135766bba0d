<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_xPathEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_xPathEditor))
        Me.cmd_Insert = New System.Windows.Forms.Button()
        Me.cmd_Finished = New System.Windows.Forms.Button()
        Me.frame_xPathType = New System.Windows.Forms.GroupBox()
        Me.lbl_Measurements = New System.Windows.Forms.Label()
        Me.lbl_InspTag = New System.Windows.Forms.Label()
        Me.lbl_Specifications = New System.Windows.Forms.Label()
        Me.lbl_BillOfMaterial = New System.Windows.Forms.Label()
        Me.lbl_ProjectProperty = New System.Windows.Forms.Label()
        Me.lbl_DocumentVariable = New System.Windows.Forms.Label()
        Me.cbo_Measurements = New System.Windows.Forms.ComboBox()
        Me.cbo_Specifications = New System.Windows.Forms.ComboBox()
        Me.cbo_BillOfMaterial = New System.Windows.Forms.ComboBox()
        Me.cbo_ProjectProperties = New System.Windows.Forms.ComboBox()
        Me.cbo_AttributeTag = New System.Windows.Forms.ComboBox()
        Me.cbo_VariableTag = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSpreadsheet = New System.Windows.Forms.TextBox()
        Me.btnChange = New System.Windows.Forms.Button()
        Me.ckCloseTemplate = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpBoxTemplateStyleSelection = New System.Windows.Forms.GroupBox()
        Me.rdBtnHorizontalBasedTemplate = New System.Windows.Forms.RadioButton()
        Me.rdBtnVerticalBasedTemplate = New System.Windows.Forms.RadioButton()
        Me.frame_xPathType.SuspendLayout()
        Me.grpBoxTemplateStyleSelection.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmd_Insert
        '
        Me.cmd_Insert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_Insert.Location = New System.Drawing.Point(312, 319)
        Me.cmd_Insert.Name = "cmd_Insert"
        Me.cmd_Insert.Size = New System.Drawing.Size(87, 23)
        Me.cmd_Insert.TabIndex = 8
        Me.cmd_Insert.Text = "Insert"
        Me.cmd_Insert.UseVisualStyleBackColor = True
        '
        'cmd_Finished
        '
        Me.cmd_Finished.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_Finished.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmd_Finished.Location = New System.Drawing.Point(405, 319)
        Me.cmd_Finished.Name = "cmd_Finished"
        Me.cmd_Finished.Size = New System.Drawing.Size(87, 23)
        Me.cmd_Finished.TabIndex = 7
        Me.cmd_Finished.Text = "Finished"
        Me.cmd_Finished.UseVisualStyleBackColor = True
        '
        'frame_xPathType
        '
        Me.frame_xPathType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frame_xPathType.Controls.Add(Me.lbl_Measurements)
        Me.frame_xPathType.Controls.Add(Me.lbl_InspTag)
        Me.frame_xPathType.Controls.Add(Me.lbl_Specifications)
        Me.frame_xPathType.Controls.Add(Me.lbl_BillOfMaterial)
        Me.frame_xPathType.Controls.Add(Me.lbl_ProjectProperty)
        Me.frame_xPathType.Controls.Add(Me.lbl_DocumentVariable)
        Me.frame_xPathType.Controls.Add(Me.cbo_Measurements)
        Me.frame_xPathType.Controls.Add(Me.cbo_Specifications)
        Me.frame_xPathType.Controls.Add(Me.cbo_BillOfMaterial)
        Me.frame_xPathType.Controls.Add(Me.cbo_ProjectProperties)
        Me.frame_xPathType.Controls.Add(Me.cbo_AttributeTag)
        Me.frame_xPathType.Controls.Add(Me.cbo_VariableTag)
        Me.frame_xPathType.Location = New System.Drawing.Point(12, 105)
        Me.frame_xPathType.Name = "frame_xPathType"
        Me.frame_xPathType.Size = New System.Drawing.Size(573, 208)
        Me.frame_xPathType.TabIndex = 6
        Me.frame_xPathType.TabStop = False
        '
        'lbl_Measurements
        '
        Me.lbl_Measurements.AutoSize = True
        Me.lbl_Measurements.ForeColor = System.Drawing.Color.Navy
        Me.lbl_Measurements.Location = New System.Drawing.Point(6, 176)
        Me.lbl_Measurements.Name = "lbl_Measurements"
        Me.lbl_Measurements.Size = New System.Drawing.Size(122, 13)
        Me.lbl_Measurements.TabIndex = 24
        Me.lbl_Measurements.Text = "Measurement Token"
        '
        'lbl_InspTag
        '
        Me.lbl_InspTag.AutoSize = True
        Me.lbl_InspTag.ForeColor = System.Drawing.Color.Navy
        Me.lbl_InspTag.Location = New System.Drawing.Point(6, 143)
        Me.lbl_InspTag.Name = "lbl_InspTag"
        Me.lbl_InspTag.Size = New System.Drawing.Size(124, 13)
        Me.lbl_InspTag.TabIndex = 23
        Me.lbl_InspTag.Text = "Characteristic Token"
        '
        'lbl_Specifications
        '
        Me.lbl_Specifications.AutoSize = True
        Me.lbl_Specifications.ForeColor = System.Drawing.Color.Navy
        Me.lbl_Specifications.Location = New System.Drawing.Point(6, 113)
        Me.lbl_Specifications.Name = "lbl_Specifications"
        Me.lbl_Specifications.Size = New System.Drawing.Size(117, 13)
        Me.lbl_Specifications.TabIndex = 22
        Me.lbl_Specifications.Text = "Specification Token"
        '
        'lbl_BillOfMaterial
        '
        Me.lbl_BillOfMaterial.AutoSize = True
        Me.lbl_BillOfMaterial.ForeColor = System.Drawing.Color.Navy
        Me.lbl_BillOfMaterial.Location = New System.Drawing.Point(6, 83)
        Me.lbl_BillOfMaterial.Name = "lbl_BillOfMaterial"
        Me.lbl_BillOfMaterial.Size = New System.Drawing.Size(126, 13)
        Me.lbl_BillOfMaterial.TabIndex = 21
        Me.lbl_BillOfMaterial.Text = "Bill of Material Token"
        '
        'lbl_ProjectProperty
        '
        Me.lbl_ProjectProperty.AutoSize = True
        Me.lbl_ProjectProperty.ForeColor = System.Drawing.Color.Navy
        Me.lbl_ProjectProperty.Location = New System.Drawing.Point(6, 53)
        Me.lbl_ProjectProperty.Name = "lbl_ProjectProperty"
        Me.lbl_ProjectProperty.Size = New System.Drawing.Size(138, 13)
        Me.lbl_ProjectProperty.TabIndex = 20
        Me.lbl_ProjectProperty.Text = "Project Property Token"
        '
        'lbl_DocumentVariable
        '
        Me.lbl_DocumentVariable.AutoSize = True
        Me.lbl_DocumentVariable.ForeColor = System.Drawing.Color.Navy
        Me.lbl_DocumentVariable.Location = New System.Drawing.Point(6, 23)
        Me.lbl_DocumentVariable.Name = "lbl_DocumentVariable"
        Me.lbl_DocumentVariable.Size = New System.Drawing.Size(103, 13)
        Me.lbl_DocumentVariable.TabIndex = 15
        Me.lbl_DocumentVariable.Text = "Document Token"
        '
        'cbo_Measurements
        '
        Me.cbo_Measurements.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Measurements.FormattingEnabled = True
        Me.cbo_Measurements.Location = New System.Drawing.Point(218, 173)
        Me.cbo_Measurements.Name = "cbo_Measurements"
        Me.cbo_Measurements.Size = New System.Drawing.Size(349, 21)
        Me.cbo_Measurements.TabIndex = 19
        '
        'cbo_Specifications
        '
        Me.cbo_Specifications.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Specifications.FormattingEnabled = True
        Me.cbo_Specifications.Location = New System.Drawing.Point(218, 110)
        Me.cbo_Specifications.Name = "cbo_Specifications"
        Me.cbo_Specifications.Size = New System.Drawing.Size(349, 21)
        Me.cbo_Specifications.TabIndex = 17
        '
        'cbo_BillOfMaterial
        '
        Me.cbo_BillOfMaterial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_BillOfMaterial.FormattingEnabled = True
        Me.cbo_BillOfMaterial.Location = New System.Drawing.Point(218, 80)
        Me.cbo_BillOfMaterial.Name = "cbo_BillOfMaterial"
        Me.cbo_BillOfMaterial.Size = New System.Drawing.Size(349, 21)
        Me.cbo_BillOfMaterial.TabIndex = 15
        '
        'cbo_ProjectProperties
        '
        Me.cbo_ProjectProperties.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_ProjectProperties.FormattingEnabled = True
        Me.cbo_ProjectProperties.Location = New System.Drawing.Point(218, 50)
        Me.cbo_ProjectProperties.Name = "cbo_ProjectProperties"
        Me.cbo_ProjectProperties.Size = New System.Drawing.Size(349, 21)
        Me.cbo_ProjectProperties.TabIndex = 13
        '
        'cbo_AttributeTag
        '
        Me.cbo_AttributeTag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_AttributeTag.FormattingEnabled = True
        Me.cbo_AttributeTag.Location = New System.Drawing.Point(218, 140)
        Me.cbo_AttributeTag.Name = "cbo_AttributeTag"
        Me.cbo_AttributeTag.Size = New System.Drawing.Size(349, 21)
        Me.cbo_AttributeTag.TabIndex = 11
        '
        'cbo_VariableTag
        '
        Me.cbo_VariableTag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_VariableTag.FormattingEnabled = True
        Me.cbo_VariableTag.Location = New System.Drawing.Point(218, 20)
        Me.cbo_VariableTag.Name = "cbo_VariableTag"
        Me.cbo_VariableTag.Size = New System.Drawing.Size(349, 21)
        Me.cbo_VariableTag.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Active Template"
        '
        'txtSpreadsheet
        '
        Me.txtSpreadsheet.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSpreadsheet.Location = New System.Drawing.Point(173, 12)
        Me.txtSpreadsheet.Name = "txtSpreadsheet"
        Me.txtSpreadsheet.ReadOnly = True
        Me.txtSpreadsheet.Size = New System.Drawing.Size(338, 21)
        Me.txtSpreadsheet.TabIndex = 10
        Me.txtSpreadsheet.Text = "none"
        '
        'btnChange
        '
        Me.btnChange.Location = New System.Drawing.Point(518, 10)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(67, 23)
        Me.btnChange.TabIndex = 9
        Me.btnChange.Text = "Change"
        Me.btnChange.UseVisualStyleBackColor = True
        '
        'ckCloseTemplate
        '
        Me.ckCloseTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ckCloseTemplate.AutoSize = True
        Me.ckCloseTemplate.Checked = True
        Me.ckCloseTemplate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckCloseTemplate.Location = New System.Drawing.Point(12, 323)
        Me.ckCloseTemplate.Name = "ckCloseTemplate"
        Me.ckCloseTemplate.Size = New System.Drawing.Size(140, 17)
        Me.ckCloseTemplate.TabIndex = 13
        Me.ckCloseTemplate.Text = "Close when finished"
        Me.ckCloseTemplate.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(498, 319)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(87, 23)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'grpBoxTemplateStyleSelection
        '
        Me.grpBoxTemplateStyleSelection.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpBoxTemplateStyleSelection.Controls.Add(Me.rdBtnHorizontalBasedTemplate)
        Me.grpBoxTemplateStyleSelection.Controls.Add(Me.rdBtnVerticalBasedTemplate)
        Me.grpBoxTemplateStyleSelection.Location = New System.Drawing.Point(12, 53)
        Me.grpBoxTemplateStyleSelection.Name = "grpBoxTemplateStyleSelection"
        Me.grpBoxTemplateStyleSelection.Size = New System.Drawing.Size(573, 46)
        Me.grpBoxTemplateStyleSelection.TabIndex = 16
        Me.grpBoxTemplateStyleSelection.TabStop = False
        '
        'rdBtnHorizontalBasedTemplate
        '
        Me.rdBtnHorizontalBasedTemplate.AutoSize = True
        Me.rdBtnHorizontalBasedTemplate.Location = New System.Drawing.Point(238, 20)
        Me.rdBtnHorizontalBasedTemplate.Name = "rdBtnHorizontalBasedTemplate"
        Me.rdBtnHorizontalBasedTemplate.Size = New System.Drawing.Size(177, 17)
        Me.rdBtnHorizontalBasedTemplate.TabIndex = 1
        Me.rdBtnHorizontalBasedTemplate.Text = "Horizontal Based Template"
        Me.rdBtnHorizontalBasedTemplate.UseVisualStyleBackColor = True
        '
        'rdBtnVerticalBasedTemplate
        '
        Me.rdBtnVerticalBasedTemplate.AutoSize = True
        Me.rdBtnVerticalBasedTemplate.Checked = True
        Me.rdBtnVerticalBasedTemplate.Location = New System.Drawing.Point(6, 20)
        Me.rdBtnVerticalBasedTemplate.Name = "rdBtnVerticalBasedTemplate"
        Me.rdBtnVerticalBasedTemplate.Size = New System.Drawing.Size(162, 17)
        Me.rdBtnVerticalBasedTemplate.TabIndex = 0
        Me.rdBtnVerticalBasedTemplate.TabStop = True
        Me.rdBtnVerticalBasedTemplate.Text = "Vertical Based Template"
        Me.rdBtnVerticalBasedTemplate.UseVisualStyleBackColor = True
        '
        'frm_xPathEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(597, 354)
        Me.Controls.Add(Me.grpBoxTemplateStyleSelection)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.ckCloseTemplate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtSpreadsheet)
        Me.Controls.Add(Me.btnChange)
        Me.Controls.Add(Me.cmd_Insert)
        Me.Controls.Add(Me.cmd_Finished)
        Me.Controls.Add(Me.frame_xPathType)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(30, 30)
        Me.MaximizeBox = False
        Me.Name = "frm_xPathEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SOLIDWORKS Inspection Template Editor"
        Me.TopMost = True
        Me.frame_xPathType.ResumeLayout(False)
        Me.frame_xPathType.PerformLayout()
        Me.grpBoxTemplateStyleSelection.ResumeLayout(False)
        Me.grpBoxTemplateStyleSelection.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmd_Insert As System.Windows.Forms.Button
    Friend WithEvents cmd_Finished As System.Windows.Forms.Button
    Friend WithEvents frame_xPathType As System.Windows.Forms.GroupBox
    Friend WithEvents cbo_AttributeTag As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_VariableTag As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSpreadsheet As System.Windows.Forms.TextBox
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents ckCloseTemplate As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cbo_ProjectProperties As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cbo_Specifications As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_BillOfMaterial As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_Measurements As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Measurements As System.Windows.Forms.Label
    Friend WithEvents lbl_InspTag As System.Windows.Forms.Label
    Friend WithEvents lbl_Specifications As System.Windows.Forms.Label
    Friend WithEvents lbl_BillOfMaterial As System.Windows.Forms.Label
    Friend WithEvents lbl_ProjectProperty As System.Windows.Forms.Label
    Friend WithEvents lbl_DocumentVariable As System.Windows.Forms.Label
    Friend WithEvents grpBoxTemplateStyleSelection As System.Windows.Forms.GroupBox
    Friend WithEvents rdBtnHorizontalBasedTemplate As System.Windows.Forms.RadioButton
    Friend WithEvents rdBtnVerticalBasedTemplate As System.Windows.Forms.RadioButton
End Class
