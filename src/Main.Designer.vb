<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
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
        Me.btnDisplay = New System.Windows.Forms.Button()
        Me.txtFilename = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.lstMain = New System.Windows.Forms.ListBox()
        Me.lstExtra = New System.Windows.Forms.ListBox()
        Me.lstSide = New System.Windows.Forms.ListBox()
        Me.lblMain = New System.Windows.Forms.Label()
        Me.lblExtra = New System.Windows.Forms.Label()
        Me.lblSide = New System.Windows.Forms.Label()
        Me.btnConvertTxt = New System.Windows.Forms.Button()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.btnConvertWrd = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnDisplay
        '
        Me.btnDisplay.Enabled = False
        Me.btnDisplay.Location = New System.Drawing.Point(957, 15)
        Me.btnDisplay.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnDisplay.Name = "btnDisplay"
        Me.btnDisplay.Size = New System.Drawing.Size(100, 28)
        Me.btnDisplay.TabIndex = 0
        Me.btnDisplay.Text = "Display"
        Me.btnDisplay.UseVisualStyleBackColor = True
        '
        'txtFilename
        '
        Me.txtFilename.Location = New System.Drawing.Point(59, 17)
        Me.txtFilename.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.Size = New System.Drawing.Size(781, 22)
        Me.txtFilename.TabIndex = 1
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(849, 15)
        Me.btnBrowse.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(100, 28)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'lstMain
        '
        Me.lstMain.FormattingEnabled = True
        Me.lstMain.ItemHeight = 16
        Me.lstMain.Location = New System.Drawing.Point(16, 78)
        Me.lstMain.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lstMain.Name = "lstMain"
        Me.lstMain.Size = New System.Drawing.Size(399, 452)
        Me.lstMain.Sorted = True
        Me.lstMain.TabIndex = 3
        '
        'lstExtra
        '
        Me.lstExtra.FormattingEnabled = True
        Me.lstExtra.ItemHeight = 16
        Me.lstExtra.Location = New System.Drawing.Point(424, 78)
        Me.lstExtra.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lstExtra.Name = "lstExtra"
        Me.lstExtra.Size = New System.Drawing.Size(399, 452)
        Me.lstExtra.Sorted = True
        Me.lstExtra.TabIndex = 4
        '
        'lstSide
        '
        Me.lstSide.FormattingEnabled = True
        Me.lstSide.ItemHeight = 16
        Me.lstSide.Location = New System.Drawing.Point(832, 78)
        Me.lstSide.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lstSide.Name = "lstSide"
        Me.lstSide.Size = New System.Drawing.Size(399, 452)
        Me.lstSide.Sorted = True
        Me.lstSide.TabIndex = 5
        '
        'lblMain
        '
        Me.lblMain.AutoSize = True
        Me.lblMain.Location = New System.Drawing.Point(16, 58)
        Me.lblMain.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMain.Name = "lblMain"
        Me.lblMain.Size = New System.Drawing.Size(42, 17)
        Me.lblMain.TabIndex = 6
        Me.lblMain.Text = "Main:"
        '
        'lblExtra
        '
        Me.lblExtra.AutoSize = True
        Me.lblExtra.Location = New System.Drawing.Point(420, 58)
        Me.lblExtra.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblExtra.Name = "lblExtra"
        Me.lblExtra.Size = New System.Drawing.Size(40, 17)
        Me.lblExtra.TabIndex = 7
        Me.lblExtra.Text = "Extra"
        '
        'lblSide
        '
        Me.lblSide.AutoSize = True
        Me.lblSide.Location = New System.Drawing.Point(828, 58)
        Me.lblSide.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSide.Name = "lblSide"
        Me.lblSide.Size = New System.Drawing.Size(40, 17)
        Me.lblSide.TabIndex = 8
        Me.lblSide.Text = "Side:"
        '
        'btnConvertTxt
        '
        Me.btnConvertTxt.Enabled = False
        Me.btnConvertTxt.Location = New System.Drawing.Point(1063, 15)
        Me.btnConvertTxt.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnConvertTxt.Name = "btnConvertTxt"
        Me.btnConvertTxt.Size = New System.Drawing.Size(169, 28)
        Me.btnConvertTxt.TabIndex = 9
        Me.btnConvertTxt.Text = "Convert to txt"
        Me.btnConvertTxt.UseVisualStyleBackColor = True
        '
        'lblFile
        '
        Me.lblFile.AutoSize = True
        Me.lblFile.Location = New System.Drawing.Point(16, 21)
        Me.lblFile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(34, 17)
        Me.lblFile.TabIndex = 10
        Me.lblFile.Text = "File:"
        '
        'btnConvertWrd
        '
        Me.btnConvertWrd.Enabled = False
        Me.btnConvertWrd.Location = New System.Drawing.Point(1063, 46)
        Me.btnConvertWrd.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnConvertWrd.Name = "btnConvertWrd"
        Me.btnConvertWrd.Size = New System.Drawing.Size(168, 28)
        Me.btnConvertWrd.TabIndex = 11
        Me.btnConvertWrd.Text = "Convert to Word Doc"
        Me.btnConvertWrd.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Enabled = False
        Me.btnClear.Location = New System.Drawing.Point(957, 46)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(100, 28)
        Me.btnClear.TabIndex = 12
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1247, 543)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnConvertWrd)
        Me.Controls.Add(Me.lblFile)
        Me.Controls.Add(Me.btnConvertTxt)
        Me.Controls.Add(Me.lblSide)
        Me.Controls.Add(Me.lblExtra)
        Me.Controls.Add(Me.lblMain)
        Me.Controls.Add(Me.lstSide)
        Me.Controls.Add(Me.lstExtra)
        Me.Controls.Add(Me.lstMain)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtFilename)
        Me.Controls.Add(Me.btnDisplay)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "Main"
        Me.Text = ".ydk to Text Converter"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnDisplay As System.Windows.Forms.Button
    Friend WithEvents txtFilename As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents lstMain As System.Windows.Forms.ListBox
    Friend WithEvents lstExtra As System.Windows.Forms.ListBox
    Friend WithEvents lstSide As System.Windows.Forms.ListBox
    Friend WithEvents lblMain As System.Windows.Forms.Label
    Friend WithEvents lblExtra As System.Windows.Forms.Label
    Friend WithEvents lblSide As System.Windows.Forms.Label
    Friend WithEvents btnConvertTxt As System.Windows.Forms.Button
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents btnConvertWrd As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button

End Class
