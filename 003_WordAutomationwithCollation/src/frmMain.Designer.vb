<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents groupBoxMyListHas As System.Windows.Forms.GroupBox
    Friend WithEvents groupBoxSortBy As System.Windows.Forms.GroupBox
    Friend WithEvents cmbChooseRule As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSortBy As System.Windows.Forms.ComboBox
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents rbAscending As System.Windows.Forms.RadioButton
    Friend WithEvents rbDescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbHeaderRow As System.Windows.Forms.RadioButton
    Friend WithEvents rbNoHeaderRow As System.Windows.Forms.RadioButton
    Friend WithEvents bntOK As System.Windows.Forms.Button
    Friend WithEvents bntCancel As System.Windows.Forms.Button
    Friend WithEvents chbNormalizedOutput As System.Windows.Forms.CheckBox

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.groupBoxSortBy = New System.Windows.Forms.GroupBox
        Me.chbNormalizedOutput = New System.Windows.Forms.CheckBox
        Me.cmbChooseRule = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.rbAscending = New System.Windows.Forms.RadioButton
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbSortBy = New System.Windows.Forms.ComboBox
        Me.rbDescending = New System.Windows.Forms.RadioButton
        Me.groupBoxMyListHas = New System.Windows.Forms.GroupBox
        Me.rbHeaderRow = New System.Windows.Forms.RadioButton
        Me.rbNoHeaderRow = New System.Windows.Forms.RadioButton
        Me.bntOK = New System.Windows.Forms.Button
        Me.bntCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.groupBoxSortBy.SuspendLayout()
        Me.groupBoxMyListHas.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupBoxSortBy
        '
        Me.groupBoxSortBy.BackColor = System.Drawing.SystemColors.Control
        Me.groupBoxSortBy.Controls.Add(Me.chbNormalizedOutput)
        Me.groupBoxSortBy.Controls.Add(Me.cmbChooseRule)
        Me.groupBoxSortBy.Controls.Add(Me.Label3)
        Me.groupBoxSortBy.Controls.Add(Me.rbAscending)
        Me.groupBoxSortBy.Controls.Add(Me.cmbType)
        Me.groupBoxSortBy.Controls.Add(Me.Label2)
        Me.groupBoxSortBy.Controls.Add(Me.cmbSortBy)
        Me.groupBoxSortBy.Controls.Add(Me.rbDescending)
        Me.groupBoxSortBy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupBoxSortBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupBoxSortBy.Location = New System.Drawing.Point(14, 64)
        Me.groupBoxSortBy.Name = "groupBoxSortBy"
        Me.groupBoxSortBy.Size = New System.Drawing.Size(301, 136)
        Me.groupBoxSortBy.TabIndex = 1
        Me.groupBoxSortBy.TabStop = False
        Me.groupBoxSortBy.Text = "Sort By"
        '
        'chbNormalizedOutput
        '
        Me.chbNormalizedOutput.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chbNormalizedOutput.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chbNormalizedOutput.Location = New System.Drawing.Point(184, 104)
        Me.chbNormalizedOutput.Name = "chbNormalizedOutput"
        Me.chbNormalizedOutput.Size = New System.Drawing.Size(107, 24)
        Me.chbNormalizedOutput.TabIndex = 6
        Me.chbNormalizedOutput.Text = "Normalized Output"
        '
        'cmbChooseRule
        '
        Me.cmbChooseRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbChooseRule.Location = New System.Drawing.Point(12, 90)
        Me.cmbChooseRule.Name = "cmbChooseRule"
        Me.cmbChooseRule.Size = New System.Drawing.Size(140, 21)
        Me.cmbChooseRule.TabIndex = 5
        Me.cmbChooseRule.Text = "Chuon Nath Dictionary"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Choose Rule"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbAscending
        '
        Me.rbAscending.Checked = True
        Me.rbAscending.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAscending.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAscending.Location = New System.Drawing.Point(184, 61)
        Me.rbAscending.Name = "rbAscending"
        Me.rbAscending.TabIndex = 3
        Me.rbAscending.TabStop = True
        Me.rbAscending.Text = "Ascending"
        '
        'cmbType
        '
        Me.cmbType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbType.Location = New System.Drawing.Point(183, 26)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(105, 21)
        Me.cmbType.TabIndex = 2
        Me.cmbType.Text = "Text"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(147, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Type"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbSortBy
        '
        Me.cmbSortBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSortBy.Location = New System.Drawing.Point(12, 26)
        Me.cmbSortBy.Name = "cmbSortBy"
        Me.cmbSortBy.Size = New System.Drawing.Size(128, 21)
        Me.cmbSortBy.TabIndex = 0
        Me.cmbSortBy.Text = "Paragraph"
        '
        'rbDescending
        '
        Me.rbDescending.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbDescending.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDescending.Location = New System.Drawing.Point(184, 81)
        Me.rbDescending.Name = "rbDescending"
        Me.rbDescending.TabIndex = 3
        Me.rbDescending.Text = "Descending"
        '
        'groupBoxMyListHas
        '
        Me.groupBoxMyListHas.BackColor = System.Drawing.SystemColors.Control
        Me.groupBoxMyListHas.Controls.Add(Me.rbHeaderRow)
        Me.groupBoxMyListHas.Controls.Add(Me.rbNoHeaderRow)
        Me.groupBoxMyListHas.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupBoxMyListHas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupBoxMyListHas.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.groupBoxMyListHas.Location = New System.Drawing.Point(320, 64)
        Me.groupBoxMyListHas.Name = "groupBoxMyListHas"
        Me.groupBoxMyListHas.Size = New System.Drawing.Size(128, 136)
        Me.groupBoxMyListHas.TabIndex = 2
        Me.groupBoxMyListHas.TabStop = False
        Me.groupBoxMyListHas.Text = "My list has"
        '
        'rbHeaderRow
        '
        Me.rbHeaderRow.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbHeaderRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbHeaderRow.Location = New System.Drawing.Point(16, 56)
        Me.rbHeaderRow.Name = "rbHeaderRow"
        Me.rbHeaderRow.Size = New System.Drawing.Size(80, 24)
        Me.rbHeaderRow.TabIndex = 0
        Me.rbHeaderRow.Text = "Header Row"
        '
        'rbNoHeaderRow
        '
        Me.rbNoHeaderRow.Checked = True
        Me.rbNoHeaderRow.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbNoHeaderRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbNoHeaderRow.Location = New System.Drawing.Point(16, 32)
        Me.rbNoHeaderRow.Name = "rbNoHeaderRow"
        Me.rbNoHeaderRow.TabIndex = 0
        Me.rbNoHeaderRow.TabStop = True
        Me.rbNoHeaderRow.Text = "No Header Row"
        '
        'bntOK
        '
        Me.bntOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bntOK.Location = New System.Drawing.Point(144, 224)
        Me.bntOK.Name = "bntOK"
        Me.bntOK.Size = New System.Drawing.Size(96, 29)
        Me.bntOK.TabIndex = 3
        Me.bntOK.Text = "OK"
        '
        'bntCancel
        '
        Me.bntCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bntCancel.Location = New System.Drawing.Point(248, 224)
        Me.bntCancel.Name = "bntCancel"
        Me.bntCancel.Size = New System.Drawing.Size(92, 29)
        Me.bntCancel.TabIndex = 3
        Me.bntCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(424, 30)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Khmer Unicode Sorting - Word Automation"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(464, 270)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bntOK)
        Me.Controls.Add(Me.groupBoxMyListHas)
        Me.Controls.Add(Me.groupBoxSortBy)
        Me.Controls.Add(Me.bntCancel)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Contoso Language Lab (CLL) of Fabrikam Foundation"
        Me.groupBoxSortBy.ResumeLayout(False)
        Me.groupBoxMyListHas.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
