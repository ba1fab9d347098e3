<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTable
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btnInsertTable = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.udNumCol = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.udWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.udNumCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnInsertTable
        '
        Me.btnInsertTable.Location = New System.Drawing.Point(178, 92)
        Me.btnInsertTable.Margin = New System.Windows.Forms.Padding(2)
        Me.btnInsertTable.Name = "btnInsertTable"
        Me.btnInsertTable.Size = New System.Drawing.Size(105, 28)
        Me.btnInsertTable.TabIndex = 0
        Me.btnInsertTable.Text = "&Insert Table"
        Me.btnInsertTable.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(9, 93)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 28)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'udNumCol
        '
        Me.udNumCol.Location = New System.Drawing.Point(118, 12)
        Me.udNumCol.Margin = New System.Windows.Forms.Padding(2)
        Me.udNumCol.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.udNumCol.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udNumCol.Name = "udNumCol"
        Me.udNumCol.Size = New System.Drawing.Size(40, 20)
        Me.udNumCol.TabIndex = 2
        Me.udNumCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udNumCol.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 14)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Number of columns"
        '
        'udWidth
        '
        Me.udWidth.Location = New System.Drawing.Point(243, 12)
        Me.udWidth.Margin = New System.Windows.Forms.Padding(2)
        Me.udWidth.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.udWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udWidth.Name = "udWidth"
        Me.udWidth.Size = New System.Drawing.Size(40, 20)
        Me.udWidth.TabIndex = 4
        Me.udWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udWidth.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(170, 12)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Column width"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(34, 44)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(206, 33)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Message"
        '
        'frmTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(294, 131)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.udWidth)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.udNumCol)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnInsertTable)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmTable"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Table properties"
        CType(Me.udNumCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnInsertTable As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents udNumCol As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents udWidth As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
End Class
