Partial Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbRule As System.Windows.Forms.ComboBox
    Friend WithEvents bntSort As System.Windows.Forms.Button
    Friend WithEvents cmbFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbInputFile As System.Windows.Forms.TextBox
    Friend WithEvents tbOutputFile As System.Windows.Forms.TextBox
    Friend WithEvents chbNormalizedOutput As System.Windows.Forms.CheckBox
    Friend WithEvents rbAscending As System.Windows.Forms.RadioButton
    Friend WithEvents rbDescending As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog
        Me.tbInputFile = New System.Windows.Forms.TextBox
        Me.tbOutputFile = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbRule = New System.Windows.Forms.ComboBox
        Me.bntSort = New System.Windows.Forms.Button
        Me.cmbFormat = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.chbNormalizedOutput = New System.Windows.Forms.CheckBox
        Me.rbAscending = New System.Windows.Forms.RadioButton
        Me.rbDescending = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(31, 69)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(185, 16)
        Me.label1.TabIndex = 3
        Me.label1.Text = "Input text file to sort"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(31, 133)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(177, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Output sorted file"
        '
        'tbInputFile
        '
        Me.tbInputFile.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbInputFile.Location = New System.Drawing.Point(31, 90)
        Me.tbInputFile.Name = "tbInputFile"
        Me.tbInputFile.Size = New System.Drawing.Size(393, 21)
        Me.tbInputFile.TabIndex = 12
        Me.tbInputFile.Text = ""
        '
        'tbOutputFile
        '
        Me.tbOutputFile.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbOutputFile.Location = New System.Drawing.Point(31, 154)
        Me.tbOutputFile.Name = "tbOutputFile"
        Me.tbOutputFile.Size = New System.Drawing.Size(393, 21)
        Me.tbOutputFile.TabIndex = 13
        Me.tbOutputFile.Text = ""
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(438, 90)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 23)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Browse"
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(438, 154)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(60, 23)
        Me.Button2.TabIndex = 15
        Me.Button2.Text = "Save to"
        '
        'Button3
        '
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(424, 256)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(72, 24)
        Me.Button3.TabIndex = 16
        Me.Button3.Text = "&Quit"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(29, 208)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 23)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Choose Rule"
        '
        'cmbRule
        '
        Me.cmbRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRule.Location = New System.Drawing.Point(124, 204)
        Me.cmbRule.Name = "cmbRule"
        Me.cmbRule.Size = New System.Drawing.Size(156, 24)
        Me.cmbRule.TabIndex = 18
        Me.cmbRule.Text = "Chuon Nath Dictionary"
        '
        'bntSort
        '
        Me.bntSort.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bntSort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bntSort.Location = New System.Drawing.Point(424, 216)
        Me.bntSort.Name = "bntSort"
        Me.bntSort.Size = New System.Drawing.Size(72, 24)
        Me.bntSort.TabIndex = 2
        Me.bntSort.Text = "Sort"
        '
        'cmbFormat
        '
        Me.cmbFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFormat.Location = New System.Drawing.Point(124, 256)
        Me.cmbFormat.Name = "cmbFormat"
        Me.cmbFormat.Size = New System.Drawing.Size(156, 24)
        Me.cmbFormat.TabIndex = 20
        Me.cmbFormat.Text = "Text"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(28, 256)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 23)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Format"
        '
        'chbNormalizedOutput
        '
        Me.chbNormalizedOutput.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chbNormalizedOutput.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chbNormalizedOutput.Location = New System.Drawing.Point(296, 256)
        Me.chbNormalizedOutput.Name = "chbNormalizedOutput"
        Me.chbNormalizedOutput.Size = New System.Drawing.Size(107, 24)
        Me.chbNormalizedOutput.TabIndex = 23
        Me.chbNormalizedOutput.Text = "Normalized Output"
        '
        'rbAscending
        '
        Me.rbAscending.Checked = True
        Me.rbAscending.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAscending.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAscending.Location = New System.Drawing.Point(296, 200)
        Me.rbAscending.Name = "rbAscending"
        Me.rbAscending.TabIndex = 22
        Me.rbAscending.TabStop = True
        Me.rbAscending.Text = "Ascending"
        '
        'rbDescending
        '
        Me.rbDescending.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbDescending.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDescending.Location = New System.Drawing.Point(296, 224)
        Me.rbDescending.Name = "rbDescending"
        Me.rbDescending.TabIndex = 21
        Me.rbDescending.Text = "Descending"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label3.Location = New System.Drawing.Point(49, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(424, 30)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Khmer Unicode Sorting"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(13, 31)
        Me.ClientSize = New System.Drawing.Size(522, 312)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chbNormalizedOutput)
        Me.Controls.Add(Me.rbAscending)
        Me.Controls.Add(Me.rbDescending)
        Me.Controls.Add(Me.cmbFormat)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbRule)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.tbOutputFile)
        Me.Controls.Add(Me.tbInputFile)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.bntSort)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Example Language Lab"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
