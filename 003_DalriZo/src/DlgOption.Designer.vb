<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgOption
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpIndex = New System.Windows.Forms.GroupBox
        Me.lblIndexedFiles = New System.Windows.Forms.Label
        Me.lblIndexer = New System.Windows.Forms.Label
        Me.lblLanguage = New System.Windows.Forms.Label
        Me.cboLanguage = New System.Windows.Forms.ComboBox
        Me.lblConnections = New System.Windows.Forms.Label
        Me.nudConnections = New System.Windows.Forms.NumericUpDown
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.grpIndex.SuspendLayout()
        CType(Me.nudConnections, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpIndex
        '
        Me.grpIndex.Controls.Add(Me.lblIndexedFiles)
        Me.grpIndex.Controls.Add(Me.lblIndexer)
        Me.grpIndex.Location = New System.Drawing.Point(12, 12)
        Me.grpIndex.Name = "grpIndex"
        Me.grpIndex.Size = New System.Drawing.Size(320, 66)
        Me.grpIndex.Text = "Index"
        '
        'lblIndexedFiles
        '
        Me.lblIndexedFiles.Location = New System.Drawing.Point(10, 20)
        Me.lblIndexedFiles.Name = "lblIndexedFiles"
        Me.lblIndexedFiles.Size = New System.Drawing.Size(300, 18)
        '
        'lblIndexer
        '
        Me.lblIndexer.Location = New System.Drawing.Point(10, 40)
        Me.lblIndexer.Name = "lblIndexer"
        Me.lblIndexer.Size = New System.Drawing.Size(300, 18)
        '
        'lblLanguage
        '
        Me.lblLanguage.AutoSize = True
        Me.lblLanguage.Location = New System.Drawing.Point(12, 93)
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblLanguage.Text = "Language:"
        '
        'cboLanguage
        '
        Me.cboLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLanguage.Location = New System.Drawing.Point(180, 90)
        Me.cboLanguage.Name = "cboLanguage"
        Me.cboLanguage.Size = New System.Drawing.Size(152, 21)
        Me.cboLanguage.TabIndex = 0
        '
        'lblConnections
        '
        Me.lblConnections.AutoSize = True
        Me.lblConnections.Location = New System.Drawing.Point(12, 123)
        Me.lblConnections.Name = "lblConnections"
        Me.lblConnections.Text = "Connections per download:"
        '
        'nudConnections
        '
        Me.nudConnections.Location = New System.Drawing.Point(180, 121)
        Me.nudConnections.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudConnections.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudConnections.Name = "nudConnections"
        Me.nudConnections.Size = New System.Drawing.Size(60, 20)
        Me.nudConnections.TabIndex = 1
        Me.nudConnections.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(166, 156)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 25)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(252, 156)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 25)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'DlgOption
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(344, 193)
        Me.Controls.Add(Me.grpIndex)
        Me.Controls.Add(Me.lblLanguage)
        Me.Controls.Add(Me.cboLanguage)
        Me.Controls.Add(Me.lblConnections)
        Me.Controls.Add(Me.nudConnections)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgOption"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.grpIndex.ResumeLayout(False)
        CType(Me.nudConnections, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpIndex As System.Windows.Forms.GroupBox
    Friend WithEvents lblIndexedFiles As System.Windows.Forms.Label
    Friend WithEvents lblIndexer As System.Windows.Forms.Label
    Friend WithEvents lblLanguage As System.Windows.Forms.Label
    Friend WithEvents cboLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents lblConnections As System.Windows.Forms.Label
    Friend WithEvents nudConnections As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
