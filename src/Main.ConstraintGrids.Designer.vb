Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart9()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Dim DataGridViewCellStyle142 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle143 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle144 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle145 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle146 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle147 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle148 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle149 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle150 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle151 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle152 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle153 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(200, 19)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(19, 20)
        Me.Label32.TabIndex = 122
        Me.Label32.Text = "="
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtMBRight
        '
        Me.txtMBRight.AccessibleDescription = "Min. Correlation R-Value"
        Me.txtMBRight.AccessibleName = "Min. Correlation R-Value"
        Me.txtMBRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMBRight.Location = New System.Drawing.Point(222, 19)
        Me.txtMBRight.Name = "txtMBRight"
        Me.txtMBRight.ReadOnly = True
        Me.txtMBRight.Size = New System.Drawing.Size(190, 20)
        Me.txtMBRight.TabIndex = 121
        Me.ToolTip1.SetToolTip(Me.txtMBRight, "The minimum Pearson correlation coefficient that will be used in the assignment o" & _
                "f a bootstrap run factor to a base run factor.")
        '
        'txtMBLeft
        '
        Me.txtMBLeft.AccessibleDescription = "Min. Correlation R-Value"
        Me.txtMBLeft.AccessibleName = "Min. Correlation R-Value"
        Me.txtMBLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMBLeft.Location = New System.Drawing.Point(6, 19)
        Me.txtMBLeft.Name = "txtMBLeft"
        Me.txtMBLeft.ReadOnly = True
        Me.txtMBLeft.Size = New System.Drawing.Size(190, 20)
        Me.txtMBLeft.TabIndex = 120
        Me.ToolTip1.SetToolTip(Me.txtMBLeft, "The minimum Pearson correlation coefficient that will be used in the assignment o" & _
                "f a bootstrap run factor to a base run factor.")
        '
        'txtMBCoef
        '
        Me.txtMBCoef.AccessibleDescription = "Min. Correlation R-Value"
        Me.txtMBCoef.AccessibleName = "Min. Correlation R-Value"
        Me.txtMBCoef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMBCoef.Location = New System.Drawing.Point(12, 94)
        Me.txtMBCoef.Name = "txtMBCoef"
        Me.txtMBCoef.Size = New System.Drawing.Size(70, 20)
        Me.txtMBCoef.TabIndex = 2
        Me.txtMBCoef.Text = "0"
        Me.ToolTip1.SetToolTip(Me.txtMBCoef, "The minimum Pearson correlation coefficient that will be used in the assignment o" & _
                "f a bootstrap run factor to a base run factor.")
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(10, 78)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(60, 13)
        Me.Label31.TabIndex = 109
        Me.Label31.Text = "Coefficient:"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lstMBFactor
        '
        Me.lstMBFactor.FormattingEnabled = True
        Me.lstMBFactor.Location = New System.Drawing.Point(88, 94)
        Me.lstMBFactor.Name = "lstMBFactor"
        Me.lstMBFactor.Size = New System.Drawing.Size(150, 95)
        Me.lstMBFactor.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.lstMBFactor, "Select one factor.")
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(86, 78)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(40, 13)
        Me.Label35.TabIndex = 20
        Me.Label35.Text = "Factor:"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lstMBSpecies
        '
        Me.lstMBSpecies.FormattingEnabled = True
        Me.lstMBSpecies.Location = New System.Drawing.Point(244, 94)
        Me.lstMBSpecies.Name = "lstMBSpecies"
        Me.lstMBSpecies.Size = New System.Drawing.Size(150, 95)
        Me.lstMBSpecies.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.lstMBSpecies, "Select one element.")
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(241, 78)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(48, 13)
        Me.Label41.TabIndex = 22
        Me.Label41.Text = "Species:"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnMBAddExpression
        '
        Me.btnMBAddExpression.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMBAddExpression.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnMBAddExpression.Location = New System.Drawing.Point(292, 221)
        Me.btnMBAddExpression.Name = "btnMBAddExpression"
        Me.btnMBAddExpression.Size = New System.Drawing.Size(120, 21)
        Me.btnMBAddExpression.TabIndex = 3
        Me.btnMBAddExpression.Text = "Add to Expressions"
        Me.ToolTip1.SetToolTip(Me.btnMBAddExpression, "Add current expression to table of expressions.")
        Me.btnMBAddExpression.UseVisualStyleBackColor = True
        '
        'optCustom
        '
        Me.optCustom.Location = New System.Drawing.Point(321, 19)
        Me.optCustom.Name = "optCustom"
        Me.optCustom.Size = New System.Drawing.Size(79, 19)
        Me.optCustom.TabIndex = 3
        Me.optCustom.Text = "Custom"
        Me.ToolTip1.SetToolTip(Me.optCustom, "Set element based on contributions.")
        Me.optCustom.UseVisualStyleBackColor = True
        '
        'optRatio
        '
        Me.optRatio.Checked = True
        Me.optRatio.Location = New System.Drawing.Point(114, 19)
        Me.optRatio.Name = "optRatio"
        Me.optRatio.Size = New System.Drawing.Size(70, 17)
        Me.optRatio.TabIndex = 1
        Me.optRatio.TabStop = True
        Me.optRatio.Text = "Ratio"
        Me.ToolTip1.SetToolTip(Me.optRatio, "Set element based on profiles.")
        Me.optRatio.UseVisualStyleBackColor = True
        '
        'optMassBalance
        '
        Me.optMassBalance.Location = New System.Drawing.Point(190, 18)
        Me.optMassBalance.Name = "optMassBalance"
        Me.optMassBalance.Size = New System.Drawing.Size(125, 19)
        Me.optMassBalance.TabIndex = 2
        Me.optMassBalance.Text = "Mass Balance"
        Me.ToolTip1.SetToolTip(Me.optMassBalance, "Set element based on contributions.")
        Me.optMassBalance.UseVisualStyleBackColor = True
        '
        'btnShowHide
        '
        Me.btnShowHide.AccessibleDescription = "Start Boot Runs"
        Me.btnShowHide.AccessibleName = "Start Boot Runs"
        Me.btnShowHide.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowHide.Location = New System.Drawing.Point(27, 17)
        Me.btnShowHide.Name = "btnShowHide"
        Me.btnShowHide.Size = New System.Drawing.Size(50, 21)
        Me.btnShowHide.TabIndex = 0
        Me.btnShowHide.Text = "Hide"
        Me.ToolTip1.SetToolTip(Me.btnShowHide, "Show/Hide the Expression Builder controls.")
        Me.btnShowHide.UseVisualStyleBackColor = True
        Me.btnShowHide.Visible = False
        '
        'btnRemoveAllExpressions
        '
        Me.btnRemoveAllExpressions.AccessibleDescription = "Start Boot Runs"
        Me.btnRemoveAllExpressions.AccessibleName = "Start Boot Runs"
        Me.btnRemoveAllExpressions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveAllExpressions.Enabled = False
        Me.btnRemoveAllExpressions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveAllExpressions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemoveAllExpressions.Location = New System.Drawing.Point(306, 396)
        Me.btnRemoveAllExpressions.Name = "btnRemoveAllExpressions"
        Me.btnRemoveAllExpressions.Size = New System.Drawing.Size(131, 21)
        Me.btnRemoveAllExpressions.TabIndex = 3
        Me.btnRemoveAllExpressions.Text = "Remove All Expressions"
        Me.ToolTip1.SetToolTip(Me.btnRemoveAllExpressions, "Remove all expression rows from the table.")
        Me.btnRemoveAllExpressions.UseVisualStyleBackColor = True
        '
        'btnRemoveSelectedExpressions
        '
        Me.btnRemoveSelectedExpressions.AccessibleDescription = "Start Boot Runs"
        Me.btnRemoveSelectedExpressions.AccessibleName = "Start Boot Runs"
        Me.btnRemoveSelectedExpressions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveSelectedExpressions.Enabled = False
        Me.btnRemoveSelectedExpressions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveSelectedExpressions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemoveSelectedExpressions.Location = New System.Drawing.Point(6, 396)
        Me.btnRemoveSelectedExpressions.Name = "btnRemoveSelectedExpressions"
        Me.btnRemoveSelectedExpressions.Size = New System.Drawing.Size(163, 21)
        Me.btnRemoveSelectedExpressions.TabIndex = 2
        Me.btnRemoveSelectedExpressions.Text = "Remove Selected Expressions"
        Me.ToolTip1.SetToolTip(Me.btnRemoveSelectedExpressions, "Remove all selected expression rows from the table.")
        Me.btnRemoveSelectedExpressions.UseVisualStyleBackColor = True
        '
        'gbxConstraints
        '
        Me.gbxConstraints.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbxConstraints.Controls.Add(Me.btnAddConstraints)
        Me.gbxConstraints.Controls.Add(Me.btnRemoveAllConstraints)
        Me.gbxConstraints.Controls.Add(Me.btnRemoveSelectedConstraints)
        Me.gbxConstraints.Controls.Add(Me.dgvConstraints)
        Me.gbxConstraints.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxConstraints.Location = New System.Drawing.Point(6, 435)
        Me.gbxConstraints.Name = "gbxConstraints"
        Me.gbxConstraints.Size = New System.Drawing.Size(443, 186)
        Me.gbxConstraints.TabIndex = 1
        Me.gbxConstraints.TabStop = False
        Me.gbxConstraints.Text = "Constraints"
        '
        'btnAddConstraints
        '
        Me.btnAddConstraints.AccessibleDescription = "Start Boot Runs"
        Me.btnAddConstraints.AccessibleName = "Start Boot Runs"
        Me.btnAddConstraints.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddConstraints.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddConstraints.Location = New System.Drawing.Point(6, 19)
        Me.btnAddConstraints.Name = "btnAddConstraints"
        Me.btnAddConstraints.Size = New System.Drawing.Size(103, 21)
        Me.btnAddConstraints.TabIndex = 0
        Me.btnAddConstraints.Text = "Add Constraints"
        Me.ToolTip1.SetToolTip(Me.btnAddConstraints, "Add new constraints.")
        Me.btnAddConstraints.UseVisualStyleBackColor = True
        '
        'btnRemoveAllConstraints
        '
        Me.btnRemoveAllConstraints.AccessibleDescription = "Start Boot Runs"
        Me.btnRemoveAllConstraints.AccessibleName = "Start Boot Runs"
        Me.btnRemoveAllConstraints.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveAllConstraints.Enabled = False
        Me.btnRemoveAllConstraints.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveAllConstraints.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemoveAllConstraints.Location = New System.Drawing.Point(306, 159)
        Me.btnRemoveAllConstraints.Name = "btnRemoveAllConstraints"
        Me.btnRemoveAllConstraints.Size = New System.Drawing.Size(131, 21)
        Me.btnRemoveAllConstraints.TabIndex = 3
        Me.btnRemoveAllConstraints.Text = "Remove All Constraints"
        Me.ToolTip1.SetToolTip(Me.btnRemoveAllConstraints, "Remove all constraint rows from the table.")
        Me.btnRemoveAllConstraints.UseVisualStyleBackColor = True
        '
        'btnRemoveSelectedConstraints
        '
        Me.btnRemoveSelectedConstraints.AccessibleDescription = "Start Boot Runs"
        Me.btnRemoveSelectedConstraints.AccessibleName = "Start Boot Runs"
        Me.btnRemoveSelectedConstraints.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveSelectedConstraints.Enabled = False
        Me.btnRemoveSelectedConstraints.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveSelectedConstraints.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemoveSelectedConstraints.Location = New System.Drawing.Point(6, 159)
        Me.btnRemoveSelectedConstraints.Name = "btnRemoveSelectedConstraints"
        Me.btnRemoveSelectedConstraints.Size = New System.Drawing.Size(163, 21)
        Me.btnRemoveSelectedConstraints.TabIndex = 2
        Me.btnRemoveSelectedConstraints.Text = "Remove Selected Constraints"
        Me.ToolTip1.SetToolTip(Me.btnRemoveSelectedConstraints, "Remove all selected constraint rows from the table.")
        Me.btnRemoveSelectedConstraints.UseVisualStyleBackColor = True
        '
        'dgvConstraints
        '
        Me.dgvConstraints.AccessibleDescription = "Base Run Summary DataGridView"
        Me.dgvConstraints.AccessibleName = "Base Run Summary"
        Me.dgvConstraints.AllowUserToAddRows = False
        Me.dgvConstraints.AllowUserToDeleteRows = False
        Me.dgvConstraints.AllowUserToResizeColumns = False
        Me.dgvConstraints.AllowUserToResizeRows = False
        Me.dgvConstraints.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvConstraints.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvConstraints.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvConstraints.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle142.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle142.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle142.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle142.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle142.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle142.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle142.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvConstraints.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle142
        Me.dgvConstraints.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvConstraints.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn28, Me.Element, Me.Type, Me.Value, Me.dQ, Me.Target, Me.Min, Me.Max, Me.dgvcPctdQ})
        DataGridViewCellStyle143.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle143.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle143.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle143.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle143.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle143.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle143.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvConstraints.DefaultCellStyle = DataGridViewCellStyle143
        Me.dgvConstraints.Location = New System.Drawing.Point(6, 46)
        Me.dgvConstraints.Name = "dgvConstraints"
        Me.dgvConstraints.RowHeadersVisible = False
        Me.dgvConstraints.RowHeadersWidth = 20
        Me.dgvConstraints.RowTemplate.Height = 18
        Me.dgvConstraints.Size = New System.Drawing.Size(431, 107)
        Me.dgvConstraints.StandardTab = True
        Me.dgvConstraints.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.dgvConstraints, "Click Add Constraints button to define new constraints.")
        '
        'DataGridViewTextBoxColumn28
        '
        Me.DataGridViewTextBoxColumn28.DataPropertyName = "FactorName"
        DataGridViewCellStyle144.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle144.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DataGridViewTextBoxColumn28.DefaultCellStyle = DataGridViewCellStyle144
        Me.DataGridViewTextBoxColumn28.HeaderText = "Factor"
        Me.DataGridViewTextBoxColumn28.MinimumWidth = 75
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        Me.DataGridViewTextBoxColumn28.ReadOnly = True
        Me.DataGridViewTextBoxColumn28.ToolTipText = "Factor"
        Me.DataGridViewTextBoxColumn28.Width = 75
        '
        'Element
        '
        Me.Element.DataPropertyName = "Element"
        DataGridViewCellStyle145.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle145.BackColor = System.Drawing.SystemColors.ButtonFace
        DataGridViewCellStyle145.Format = """MM/dd/yyyy HH:mm"""
        DataGridViewCellStyle145.NullValue = Nothing
        Me.Element.DefaultCellStyle = DataGridViewCellStyle145
        Me.Element.HeaderText = "Element"
        Me.Element.MinimumWidth = 100
        Me.Element.Name = "Element"
        Me.Element.ReadOnly = True
        Me.Element.ToolTipText = "Element"
        '
        'Type
        '
        Me.Type.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Type.DataPropertyName = "Type"
        Me.Type.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Type.HeaderText = "Type"
        Me.Type.Items.AddRange(New Object() {"Pull Down Maximally", "Pull Up Maximally", "Pull to Value", "Set to Zero", "Set to Original Value", "Define Limits"})
        Me.Type.MinimumWidth = 100
        Me.Type.Name = "Type"
        Me.Type.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Type.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Type.ToolTipText = "Type"
        '
        'Value
        '
        Me.Value.DataPropertyName = "DisplayValue"
        DataGridViewCellStyle146.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle146.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle146.Format = "N4"
        Me.Value.DefaultCellStyle = DataGridViewCellStyle146
        Me.Value.HeaderText = "Value"
        Me.Value.MinimumWidth = 60
        Me.Value.Name = "Value"
        Me.Value.ToolTipText = "Value"
        Me.Value.Width = 64
        '
        'dQ
        '
        Me.dQ.DataPropertyName = "dQ"
        DataGridViewCellStyle147.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle147.Format = "N1"
        Me.dQ.DefaultCellStyle = DataGridViewCellStyle147
        Me.dQ.HeaderText = "dQ"
        Me.dQ.Name = "dQ"
        Me.dQ.ToolTipText = "dQ"
        Me.dQ.Width = 48
        '
        'Target
        '
        Me.Target.DataPropertyName = "TargetValue"
        Me.Target.HeaderText = "Target"
        Me.Target.Name = "Target"
        Me.Target.ToolTipText = "Target"
        Me.Target.Visible = False
        Me.Target.Width = 69
        '
        'Min
        '
        Me.Min.DataPropertyName = "MinValue"
        Me.Min.HeaderText = "Min"
        Me.Min.Name = "Min"
        Me.Min.Visible = False
        Me.Min.Width = 52
        '
        'Max
        '
        Me.Max.DataPropertyName = "MaxValue"
        Me.Max.HeaderText = "Max"
        Me.Max.Name = "Max"
        Me.Max.Visible = False
        Me.Max.Width = 55
        '
        'dgvcPctdQ
        '
        Me.dgvcPctdQ.HeaderText = "% dQ"
        Me.dgvcPctdQ.Name = "dgvcPctdQ"
        Me.dgvcPctdQ.ToolTipText = "% dQ"
        Me.dgvcPctdQ.Width = 61
        '
        'gbxConstrainedRun
        '
        Me.gbxConstrainedRun.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxConstrainedRun.Controls.Add(Me.dgvConstrainedRuns)
        Me.gbxConstrainedRun.Controls.Add(Me.Label19)
        Me.gbxConstrainedRun.Controls.Add(Me.txtSelectedConstrainedBaseRun)
        Me.gbxConstrainedRun.Controls.Add(Me.btnStartConstrainedRuns)
        Me.gbxConstrainedRun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxConstrainedRun.Location = New System.Drawing.Point(455, 6)
        Me.gbxConstrainedRun.Name = "gbxConstrainedRun"
        Me.gbxConstrainedRun.Size = New System.Drawing.Size(520, 217)
        Me.gbxConstrainedRun.TabIndex = 2
        Me.gbxConstrainedRun.TabStop = False
        Me.gbxConstrainedRun.Text = "Constrained Model Run"
        '
        'dgvConstrainedRuns
        '
        Me.dgvConstrainedRuns.AccessibleDescription = "Constrained Run Summary"
        Me.dgvConstrainedRuns.AccessibleName = "Constrained Run Summary"
        Me.dgvConstrainedRuns.AllowUserToAddRows = False
        Me.dgvConstrainedRuns.AllowUserToDeleteRows = False
        Me.dgvConstrainedRuns.AllowUserToResizeRows = False
        Me.dgvConstrainedRuns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvConstrainedRuns.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvConstrainedRuns.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvConstrainedRuns.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle148.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle148.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle148.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle148.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle148.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle148.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle148.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvConstrainedRuns.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle148
        Me.dgvConstrainedRuns.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvConstrainedRuns.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvcdQRobust, Me.DataGridViewTextBoxColumn24, Me.PctDQRobust, Me.QAux, Me.DataGridViewTextBoxColumn25, Me.DataGridViewTextBoxColumn26})
        DataGridViewCellStyle149.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle149.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle149.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle149.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle149.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle149.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle149.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvConstrainedRuns.DefaultCellStyle = DataGridViewCellStyle149
        Me.dgvConstrainedRuns.Location = New System.Drawing.Point(6, 49)
        Me.dgvConstrainedRuns.MultiSelect = False
        Me.dgvConstrainedRuns.Name = "dgvConstrainedRuns"
        Me.dgvConstrainedRuns.ReadOnly = True
        Me.dgvConstrainedRuns.RowHeadersVisible = False
        Me.dgvConstrainedRuns.RowTemplate.Height = 18
        Me.dgvConstrainedRuns.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvConstrainedRuns.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvConstrainedRuns.ShowEditingIcon = False
        Me.dgvConstrainedRuns.Size = New System.Drawing.Size(508, 162)
        Me.dgvConstrainedRuns.StandardTab = True
        Me.dgvConstrainedRuns.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.dgvConstrainedRuns, "Constrained run summary table.")
        '
        'dgvcdQRobust
        '
        Me.dgvcdQRobust.HeaderText = "dQ (Robust)"
        Me.dgvcdQRobust.Name = "dgvcdQRobust"
        Me.dgvcdQRobust.ReadOnly = True
        Me.dgvcdQRobust.ToolTipText = "dQ(Robust)"
        '
        'DataGridViewTextBoxColumn24
        '
        DataGridViewCellStyle150.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn24.DefaultCellStyle = DataGridViewCellStyle150
        Me.DataGridViewTextBoxColumn24.HeaderText = "Q (Robust)"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        Me.DataGridViewTextBoxColumn24.ReadOnly = True
        Me.DataGridViewTextBoxColumn24.ToolTipText = "Q (Robust)"
        '
        'PctDQRobust
        '
        Me.PctDQRobust.HeaderText = "% dQ (Robust)"
        Me.PctDQRobust.Name = "PctDQRobust"
        Me.PctDQRobust.ReadOnly = True
        '
        'QAux
        '
        Me.QAux.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle151.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.QAux.DefaultCellStyle = DataGridViewCellStyle151
        Me.QAux.HeaderText = "Q (Aux)"
        Me.QAux.Name = "QAux"
        Me.QAux.ReadOnly = True
        Me.QAux.Width = 69
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle152.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn25.DefaultCellStyle = DataGridViewCellStyle152
        Me.DataGridViewTextBoxColumn25.HeaderText = "Q (True)"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.ReadOnly = True
        Me.DataGridViewTextBoxColumn25.ToolTipText = "Q (True)"
        Me.DataGridViewTextBoxColumn25.Width = 73
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle153.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn26.DefaultCellStyle = DataGridViewCellStyle153
        Me.DataGridViewTextBoxColumn26.HeaderText = "Converged"
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.ReadOnly = True
        Me.DataGridViewTextBoxColumn26.ToolTipText = "Converged"
        Me.DataGridViewTextBoxColumn26.Width = 93
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(69, 28)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(102, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Selected Base Run:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSelectedConstrainedBaseRun
        '
        Me.txtSelectedConstrainedBaseRun.AccessibleDescription = "Selected Constrained Base Run"
        Me.txtSelectedConstrainedBaseRun.AccessibleName = "Selected Constrained Base Run"
        Me.txtSelectedConstrainedBaseRun.BackColor = System.Drawing.SystemColors.Window
        Me.txtSelectedConstrainedBaseRun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSelectedConstrainedBaseRun.Location = New System.Drawing.Point(177, 25)
        Me.txtSelectedConstrainedBaseRun.Name = "txtSelectedConstrainedBaseRun"
        Me.txtSelectedConstrainedBaseRun.Size = New System.Drawing.Size(37, 20)
        Me.txtSelectedConstrainedBaseRun.TabIndex = 1
        Me.txtSelectedConstrainedBaseRun.Text = "0"
        Me.ToolTip1.SetToolTip(Me.txtSelectedConstrainedBaseRun, "Selected constrained model base run.")
        '
        'btnStartConstrainedRuns
        '
        Me.btnStartConstrainedRuns.AccessibleDescription = "Start Constrained Run"
        Me.btnStartConstrainedRuns.AccessibleName = "Start Constrained Run"
        Me.btnStartConstrainedRuns.Enabled = False
        Me.btnStartConstrainedRuns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartConstrainedRuns.Image = CType(resources.GetObject("btnStartConstrainedRuns.Image"), System.Drawing.Image)
        Me.btnStartConstrainedRuns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStartConstrainedRuns.Location = New System.Drawing.Point(6, 22)
        Me.btnStartConstrainedRuns.Name = "btnStartConstrainedRuns"
        Me.btnStartConstrainedRuns.Size = New System.Drawing.Size(55, 24)
        Me.btnStartConstrainedRuns.TabIndex = 2
        Me.btnStartConstrainedRuns.Text = "Run"
        Me.btnStartConstrainedRuns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnStartConstrainedRuns, "Initiate the constrained run.")
        Me.btnStartConstrainedRuns.UseVisualStyleBackColor = True
        '
        'gbxAdvRunProgress
        '
        Me.gbxAdvRunProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxAdvRunProgress.Controls.Add(Me.btnStopConstrainedRuns)
        Me.gbxAdvRunProgress.Controls.Add(Me.pgbConstrainedRun)
        Me.gbxAdvRunProgress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxAdvRunProgress.Location = New System.Drawing.Point(455, 567)
        Me.gbxAdvRunProgress.Name = "gbxAdvRunProgress"
        Me.gbxAdvRunProgress.Size = New System.Drawing.Size(520, 54)
        Me.gbxAdvRunProgress.TabIndex = 4
        Me.gbxAdvRunProgress.TabStop = False
        Me.gbxAdvRunProgress.Text = "Run Progress"
        '
        'btnStopConstrainedRuns
        '
        Me.btnStopConstrainedRuns.AccessibleDescription = "Stop Runs"
        Me.btnStopConstrainedRuns.AccessibleName = "Stop Runs"
        Me.btnStopConstrainedRuns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStopConstrainedRuns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStopConstrainedRuns.Image = CType(resources.GetObject("btnStopConstrainedRuns.Image"), System.Drawing.Image)
        Me.btnStopConstrainedRuns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStopConstrainedRuns.Location = New System.Drawing.Point(460, 19)
        Me.btnStopConstrainedRuns.Name = "btnStopConstrainedRuns"
        Me.btnStopConstrainedRuns.Size = New System.Drawing.Size(55, 24)
        Me.btnStopConstrainedRuns.TabIndex = 1
        Me.btnStopConstrainedRuns.Text = "Stop"
        Me.btnStopConstrainedRuns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnStopConstrainedRuns, "Attempt to stop current runs.")
        Me.btnStopConstrainedRuns.UseVisualStyleBackColor = True
        '
        'pgbConstrainedRun
        '
        Me.pgbConstrainedRun.AccessibleDescription = "Run Progress Bar"
        Me.pgbConstrainedRun.AccessibleName = "Run Progress Bar"
        Me.pgbConstrainedRun.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pgbConstrainedRun.Location = New System.Drawing.Point(12, 22)
        Me.pgbConstrainedRun.Name = "pgbConstrainedRun"
        Me.pgbConstrainedRun.Size = New System.Drawing.Size(442, 19)
        Me.pgbConstrainedRun.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.pgbConstrainedRun, "Approximate progress of current runs.")
        '
        'tpgConstrainedProfilesContributions
        '
        Me.tpgConstrainedProfilesContributions.AccessibleDescription = "Constrained Profiles/Contributions"
        Me.tpgConstrainedProfilesContributions.AccessibleName = "Constrained Profiles/Contributions"
        Me.tpgConstrainedProfilesContributions.Controls.Add(Me.tspConstrainedProfileContrib)
        Me.tpgConstrainedProfilesContributions.Controls.Add(Me.SplitContainer16)
        Me.tpgConstrainedProfilesContributions.Location = New System.Drawing.Point(4, 25)
        Me.tpgConstrainedProfilesContributions.Name = "tpgConstrainedProfilesContributions"
        Me.tpgConstrainedProfilesContributions.Size = New System.Drawing.Size(974, 635)
        Me.tpgConstrainedProfilesContributions.TabIndex = 0
        Me.tpgConstrainedProfilesContributions.Text = "Profiles/Contributions"
        Me.tpgConstrainedProfilesContributions.ToolTipText = "Constrained Profiles/Contributions"
        Me.tpgConstrainedProfilesContributions.UseVisualStyleBackColor = True
        '
        'tspConstrainedProfileContrib
        '
        Me.tspConstrainedProfileContrib.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspConstrainedProfileContrib.AutoSize = False
        Me.tspConstrainedProfileContrib.Dock = System.Windows.Forms.DockStyle.None
        Me.tspConstrainedProfileContrib.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbConstrainedMassUnits, Me.tsbConstrainedQQexp, Me.tscbCPCFactors})
        Me.tspConstrainedProfileContrib.Location = New System.Drawing.Point(0, 603)
        Me.tspConstrainedProfileContrib.Name = "tspConstrainedProfileContrib"
        Me.tspConstrainedProfileContrib.Size = New System.Drawing.Size(978, 21)
        Me.tspConstrainedProfileContrib.TabIndex = 0
        Me.tspConstrainedProfileContrib.TabStop = True
        Me.tspConstrainedProfileContrib.Text = "ToolStrip4"
        '
        'tsbConstrainedMassUnits
        '
        Me.tsbConstrainedMassUnits.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.tsbConstrainedMassUnits.CheckOnClick = True
        Me.tsbConstrainedMassUnits.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbConstrainedMassUnits.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbConstrainedMassUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.tsbConstrainedMassUnits.Name = "tsbConstrainedMassUnits"
        Me.tsbConstrainedMassUnits.Size = New System.Drawing.Size(117, 18)
        Me.tsbConstrainedMassUnits.Text = "Concentration Units"
        '
        'tsbConstrainedQQexp
        '
        Me.tsbConstrainedQQexp.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.tsbConstrainedQQexp.CheckOnClick = True
        Me.tsbConstrainedQQexp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbConstrainedQQexp.Image = CType(resources.GetObject("tsbConstrainedQQexp.Image"), System.Drawing.Image)
        Me.tsbConstrainedQQexp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbConstrainedQQexp.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.tsbConstrainedQQexp.Name = "tsbConstrainedQQexp"
        Me.tsbConstrainedQQexp.Size = New System.Drawing.Size(52, 18)
        Me.tsbConstrainedQQexp.Text = "Q/Qexp"
        '
        'tscbCPCFactors
        '
        Me.tscbCPCFactors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbCPCFactors.Name = "tscbCPCFactors"
        Me.tscbCPCFactors.Size = New System.Drawing.Size(121, 21)
        '
        'SplitContainer16
        '
        Me.SplitContainer16.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer16.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer16.Name = "SplitContainer16"
        Me.SplitContainer16.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer16.Panel1
        '
        Me.SplitContainer16.Panel1.Controls.Add(Me.pbxConstrainedSpeciesProfile)
        '
        'SplitContainer16.Panel2
        '
        Me.SplitContainer16.Panel2.Controls.Add(Me.pbxConstrainedFactorContributions)
        Me.SplitContainer16.Size = New System.Drawing.Size(975, 600)
        Me.SplitContainer16.SplitterDistance = 294
        Me.SplitContainer16.TabIndex = 1
        '
        'pbxConstrainedSpeciesProfile
        '
        Me.pbxConstrainedSpeciesProfile.AccessibleDescription = "Species Profile Graph"
        Me.pbxConstrainedSpeciesProfile.AccessibleName = "Species Profile"
        Me.pbxConstrainedSpeciesProfile.BackColor = System.Drawing.SystemColors.Window
        Me.pbxConstrainedSpeciesProfile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxConstrainedSpeciesProfile.ContextMenuStrip = Me.cmsGraph
        Me.pbxConstrainedSpeciesProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxConstrainedSpeciesProfile.Location = New System.Drawing.Point(0, 0)
        Me.pbxConstrainedSpeciesProfile.Name = "pbxConstrainedSpeciesProfile"
        Me.pbxConstrainedSpeciesProfile.Size = New System.Drawing.Size(971, 290)
        Me.pbxConstrainedSpeciesProfile.TabIndex = 4
        Me.pbxConstrainedSpeciesProfile.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxConstrainedSpeciesProfile, "Right-click for graph menu.")
        '
        'pbxConstrainedFactorContributions
        '
        Me.pbxConstrainedFactorContributions.AccessibleDescription = "Factor Contributions Graph"
        Me.pbxConstrainedFactorContributions.AccessibleName = "Factor Contributions"
        Me.pbxConstrainedFactorContributions.BackColor = System.Drawing.SystemColors.Window
        Me.pbxConstrainedFactorContributions.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxConstrainedFactorContributions.ContextMenuStrip = Me.cmsGraph
        Me.pbxConstrainedFactorContributions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxConstrainedFactorContributions.Location = New System.Drawing.Point(0, 0)
        Me.pbxConstrainedFactorContributions.Name = "pbxConstrainedFactorContributions"
        Me.pbxConstrainedFactorContributions.Size = New System.Drawing.Size(971, 298)
        Me.pbxConstrainedFactorContributions.TabIndex = 10
        Me.pbxConstrainedFactorContributions.TabStop = False
        '
        'tpgConstrainedFactorFingerprints
        '
        Me.tpgConstrainedFactorFingerprints.Controls.Add(Me.pbxConstrainedFactorFingerprints)
        Me.tpgConstrainedFactorFingerprints.Location = New System.Drawing.Point(4, 25)
        Me.tpgConstrainedFactorFingerprints.Name = "tpgConstrainedFactorFingerprints"
        Me.tpgConstrainedFactorFingerprints.Size = New System.Drawing.Size(974, 635)
        Me.tpgConstrainedFactorFingerprints.TabIndex = 5
        Me.tpgConstrainedFactorFingerprints.Text = "Factor Fingerprints"
        Me.tpgConstrainedFactorFingerprints.UseVisualStyleBackColor = True
        '
        'pbxConstrainedFactorFingerprints
        '
        Me.pbxConstrainedFactorFingerprints.AccessibleDescription = "Factor Fingerprints Graph"
        Me.pbxConstrainedFactorFingerprints.AccessibleName = "Factor Fingerprints Graph"
        Me.pbxConstrainedFactorFingerprints.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbxConstrainedFactorFingerprints.BackColor = System.Drawing.SystemColors.Window
        Me.pbxConstrainedFactorFingerprints.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxConstrainedFactorFingerprints.ContextMenuStrip = Me.cmsGraph
        Me.pbxConstrainedFactorFingerprints.Location = New System.Drawing.Point(3, 3)
        Me.pbxConstrainedFactorFingerprints.Name = "pbxConstrainedFactorFingerprints"
        Me.pbxConstrainedFactorFingerprints.Size = New System.Drawing.Size(970, 618)
        Me.pbxConstrainedFactorFingerprints.TabIndex = 3
        Me.pbxConstrainedFactorFingerprints.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxConstrainedFactorFingerprints, "Right-click for graph menu.")
        '
        'tpgConstrainedGSpacePlot
        '
        Me.tpgConstrainedGSpacePlot.AccessibleDescription = "Constrained G-Space Plot"
        Me.tpgConstrainedGSpacePlot.AccessibleName = "Constrained G-Space Plot"
        Me.tpgConstrainedGSpacePlot.Controls.Add(Me.scRT_C_GSP)
        Me.tpgConstrainedGSpacePlot.Controls.Add(Me.tspConstrainedGSScatterPlot)
        Me.tpgConstrainedGSpacePlot.Location = New System.Drawing.Point(4, 25)
        Me.tpgConstrainedGSpacePlot.Name = "tpgConstrainedGSpacePlot"
        Me.tpgConstrainedGSpacePlot.Size = New System.Drawing.Size(974, 635)
        Me.tpgConstrainedGSpacePlot.TabIndex = 2
        Me.tpgConstrainedGSpacePlot.Text = "G-Space Plot"
        Me.tpgConstrainedGSpacePlot.ToolTipText = "Constrained G-Space Plot"
        Me.tpgConstrainedGSpacePlot.UseVisualStyleBackColor = True
        '
        'scRT_C_GSP
        '
        Me.scRT_C_GSP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.scRT_C_GSP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.scRT_C_GSP.Location = New System.Drawing.Point(0, 0)
        Me.scRT_C_GSP.Name = "scRT_C_GSP"
        '
        'scRT_C_GSP.Panel1
        '
        Me.scRT_C_GSP.Panel1.Controls.Add(Me.GroupBox13)
        '
        'scRT_C_GSP.Panel2
        '
        Me.scRT_C_GSP.Panel2.Controls.Add(Me.GroupBox14)
        Me.scRT_C_GSP.Size = New System.Drawing.Size(975, 607)
        Me.scRT_C_GSP.SplitterDistance = 370
        Me.scRT_C_GSP.TabIndex = 42
        '
        'GroupBox13
        '
        Me.GroupBox13.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox13.Controls.Add(Me.SplitContainer18)
        Me.GroupBox13.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(360, 595)
        Me.GroupBox13.TabIndex = 0
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Select Factors"
        '
        'SplitContainer18
        '
        Me.SplitContainer18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer18.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer18.Name = "SplitContainer18"
        Me.SplitContainer18.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer18.Panel1
        '
        Me.SplitContainer18.Panel1.Controls.Add(Me.Label20)
        Me.SplitContainer18.Panel1.Controls.Add(Me.lstConstrainedGSSPYAxis)
        '
        'SplitContainer18.Panel2
        '
        Me.SplitContainer18.Panel2.Controls.Add(Me.Label26)
        Me.SplitContainer18.Panel2.Controls.Add(Me.lstConstrainedGSSPXAxis)
        Me.SplitContainer18.Size = New System.Drawing.Size(354, 576)
        Me.SplitContainer18.SplitterDistance = 286
        Me.SplitContainer18.TabIndex = 3
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(3, 3)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(36, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Y Axis"
        '
        'lstConstrainedGSSPYAxis
        '
        Me.lstConstrainedGSSPYAxis.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstConstrainedGSSPYAxis.FormattingEnabled = True
        Me.lstConstrainedGSSPYAxis.Location = New System.Drawing.Point(3, 19)
        Me.lstConstrainedGSSPYAxis.Name = "lstConstrainedGSSPYAxis"
        Me.lstConstrainedGSSPYAxis.Size = New System.Drawing.Size(344, 264)
        Me.lstConstrainedGSSPYAxis.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstConstrainedGSSPYAxis, "Select factor to plot on the Y axis.")
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(3, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(36, 13)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "X Axis"
        '
        'lstConstrainedGSSPXAxis
        '
        Me.lstConstrainedGSSPXAxis.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstConstrainedGSSPXAxis.FormattingEnabled = True
        Me.lstConstrainedGSSPXAxis.Location = New System.Drawing.Point(3, 16)
        Me.lstConstrainedGSSPXAxis.Name = "lstConstrainedGSSPXAxis"
        Me.lstConstrainedGSSPXAxis.Size = New System.Drawing.Size(344, 264)
        Me.lstConstrainedGSSPXAxis.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstConstrainedGSSPXAxis, "Select factor to plot on the X axis.")
        '
        'GroupBox14
        '
        Me.GroupBox14.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox14.Controls.Add(Me.pbxConstrainedGSScatterPlot)
        Me.GroupBox14.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(593, 595)
        Me.GroupBox14.TabIndex = 0
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "G-Space Plot"
        '
        'pbxConstrainedGSScatterPlot
        '
        Me.pbxConstrainedGSScatterPlot.AccessibleDescription = "Concentration/Uncertainty Scatter Plot Graph"
        Me.pbxConstrainedGSScatterPlot.AccessibleName = "Concentration/Uncertainty Scatter Plot"
        Me.pbxConstrainedGSScatterPlot.BackColor = System.Drawing.Color.White
        Me.pbxConstrainedGSScatterPlot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxConstrainedGSScatterPlot.ContextMenuStrip = Me.cmsGraph
        Me.pbxConstrainedGSScatterPlot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxConstrainedGSScatterPlot.Location = New System.Drawing.Point(3, 16)
        Me.pbxConstrainedGSScatterPlot.Name = "pbxConstrainedGSScatterPlot"
        Me.pbxConstrainedGSScatterPlot.Size = New System.Drawing.Size(587, 576)
        Me.pbxConstrainedGSScatterPlot.TabIndex = 26
        Me.pbxConstrainedGSScatterPlot.TabStop = False
        '
        'tspConstrainedGSScatterPlot
        '
        Me.tspConstrainedGSScatterPlot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspConstrainedGSScatterPlot.AutoSize = False
        Me.tspConstrainedGSScatterPlot.Dock = System.Windows.Forms.DockStyle.None
        Me.tspConstrainedGSScatterPlot.Location = New System.Drawing.Point(0, 604)
        Me.tspConstrainedGSScatterPlot.Name = "tspConstrainedGSScatterPlot"
        Me.tspConstrainedGSScatterPlot.Size = New System.Drawing.Size(978, 21)
        Me.tspConstrainedGSScatterPlot.TabIndex = 0
        Me.tspConstrainedGSScatterPlot.TabStop = True
        Me.tspConstrainedGSScatterPlot.Text = "ToolStrip1"
        '
        'tpgConstrainedFactorContributions
        '
        Me.tpgConstrainedFactorContributions.Controls.Add(Me.pnlCFTimeSeries)
        Me.tpgConstrainedFactorContributions.Controls.Add(Me.SplitContainer21)
        Me.tpgConstrainedFactorContributions.Location = New System.Drawing.Point(4, 25)
        Me.tpgConstrainedFactorContributions.Name = "tpgConstrainedFactorContributions"
        Me.tpgConstrainedFactorContributions.Size = New System.Drawing.Size(974, 635)
        Me.tpgConstrainedFactorContributions.TabIndex = 4
        Me.tpgConstrainedFactorContributions.Text = "Factor Contributions"
        Me.tpgConstrainedFactorContributions.UseVisualStyleBackColor = True
        '
        'pnlCFTimeSeries
        '
        Me.pnlCFTimeSeries.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCFTimeSeries.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlCFTimeSeries.Controls.Add(Me.pbxCFTimeSeries)
        Me.pnlCFTimeSeries.Location = New System.Drawing.Point(0, 308)
        Me.pnlCFTimeSeries.Name = "pnlCFTimeSeries"
        Me.pnlCFTimeSeries.Size = New System.Drawing.Size(973, 313)
        Me.pnlCFTimeSeries.TabIndex = 3
        '
        'pbxCFTimeSeries
        '
        Me.pbxCFTimeSeries.BackColor = System.Drawing.SystemColors.Window
        Me.pbxCFTimeSeries.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxCFTimeSeries.ContextMenuStrip = Me.cmsGraph
        Me.pbxCFTimeSeries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxCFTimeSeries.Location = New System.Drawing.Point(0, 0)
        Me.pbxCFTimeSeries.Name = "pbxCFTimeSeries"
        Me.pbxCFTimeSeries.Size = New System.Drawing.Size(969, 309)
        Me.pbxCFTimeSeries.TabIndex = 0
        Me.pbxCFTimeSeries.TabStop = False
        '
        'SplitContainer21
        '
        Me.SplitContainer21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer21.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer21.Name = "SplitContainer21"
        '
        'SplitContainer21.Panel1
        '
        Me.SplitContainer21.Panel1.Controls.Add(Me.dgvCPieChart)
        '
        'SplitContainer21.Panel2
        '
        Me.SplitContainer21.Panel2.Controls.Add(Me.pbxCPieChart)
        Me.SplitContainer21.Size = New System.Drawing.Size(975, 302)
        Me.SplitContainer21.SplitterDistance = 278
        Me.SplitContainer21.TabIndex = 1
        '
        'dgvCPieChart
        '
        Me.dgvCPieChart.AllowUserToAddRows = False
        Me.dgvCPieChart.AllowUserToDeleteRows = False
        Me.dgvCPieChart.AllowUserToResizeRows = False
        Me.dgvCPieChart.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvCPieChart.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvCPieChart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    End Sub
End Class
