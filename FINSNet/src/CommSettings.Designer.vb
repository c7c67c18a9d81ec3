<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CommSettings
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
        Me.CommPortBox = New System.Windows.Forms.ComboBox
        Me.BaudRateBox = New System.Windows.Forms.ComboBox
        Me.BitsBox = New System.Windows.Forms.ComboBox
        Me.ParityBox = New System.Windows.Forms.ComboBox
        Me.StopBitBox = New System.Windows.Forms.ComboBox
        Me.FlowControlBox = New System.Windows.Forms.ComboBox
        Me.DTRBox = New System.Windows.Forms.CheckBox
        Me.RTSBox = New System.Windows.Forms.CheckBox
        Me.OKBtn = New System.Windows.Forms.Button
        Me.CancelBtn = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'CommPortBox
        '
        Me.CommPortBox.Location = New System.Drawing.Point(12, 12)
        Me.CommPortBox.Name = "CommPortBox"
        Me.CommPortBox.Size = New System.Drawing.Size(160, 21)
        Me.CommPortBox.TabIndex = 0
        '
        'BaudRateBox
        '
        Me.BaudRateBox.Location = New System.Drawing.Point(12, 39)
        Me.BaudRateBox.Name = "BaudRateBox"
        Me.BaudRateBox.Size = New System.Drawing.Size(160, 21)
        Me.BaudRateBox.TabIndex = 1
        '
        'BitsBox
        '
        Me.BitsBox.Location = New System.Drawing.Point(12, 66)
        Me.BitsBox.Name = "BitsBox"
        Me.BitsBox.Size = New System.Drawing.Size(160, 21)
        Me.BitsBox.TabIndex = 2
        '
        'ParityBox
        '
        Me.ParityBox.Location = New System.Drawing.Point(12, 93)
        Me.ParityBox.Name = "ParityBox"
        Me.ParityBox.Size = New System.Drawing.Size(160, 21)
        Me.ParityBox.TabIndex = 3
        '
        'StopBitBox
        '
        Me.StopBitBox.Location = New System.Drawing.Point(12, 120)
        Me.StopBitBox.Name = "StopBitBox"
        Me.StopBitBox.Size = New System.Drawing.Size(160, 21)
        Me.StopBitBox.TabIndex = 4
        '
        'FlowControlBox
        '
        Me.FlowControlBox.Location = New System.Drawing.Point(12, 147)
        Me.FlowControlBox.Name = "FlowControlBox"
        Me.FlowControlBox.Size = New System.Drawing.Size(160, 21)
        Me.FlowControlBox.TabIndex = 5
        '
        'DTRBox
        '
        Me.DTRBox.Location = New System.Drawing.Point(12, 174)
        Me.DTRBox.Name = "DTRBox"
        Me.DTRBox.Size = New System.Drawing.Size(70, 17)
        Me.DTRBox.TabIndex = 6
        Me.DTRBox.Text = "DTR"
        Me.DTRBox.UseVisualStyleBackColor = True
        '
        'RTSBox
        '
        Me.RTSBox.Location = New System.Drawing.Point(102, 174)
        Me.RTSBox.Name = "RTSBox"
        Me.RTSBox.Size = New System.Drawing.Size(70, 17)
        Me.RTSBox.TabIndex = 7
        Me.RTSBox.Text = "RTS"
        Me.RTSBox.UseVisualStyleBackColor = True
        '
        'OKBtn
        '
        Me.OKBtn.Location = New System.Drawing.Point(12, 201)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(70, 23)
        Me.OKBtn.TabIndex = 8
        Me.OKBtn.Text = "OK"
        Me.OKBtn.UseVisualStyleBackColor = True
        '
        'CancelBtn
        '
        Me.CancelBtn.Location = New System.Drawing.Point(102, 201)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(70, 23)
        Me.CancelBtn.TabIndex = 9
        Me.CancelBtn.Text = "Cancel"
        Me.CancelBtn.UseVisualStyleBackColor = True
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'CommSettings
        '
        Me.AcceptButton = Me.OKBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(184, 236)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.OKBtn)
        Me.Controls.Add(Me.RTSBox)
        Me.Controls.Add(Me.DTRBox)
        Me.Controls.Add(Me.FlowControlBox)
        Me.Controls.Add(Me.StopBitBox)
        Me.Controls.Add(Me.ParityBox)
        Me.Controls.Add(Me.BitsBox)
        Me.Controls.Add(Me.BaudRateBox)
        Me.Controls.Add(Me.CommPortBox)
        Me.Name = "CommSettings"
        Me.Text = "CommSettings"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CommPortBox As System.Windows.Forms.ComboBox
    Friend WithEvents BaudRateBox As System.Windows.Forms.ComboBox
    Friend WithEvents BitsBox As System.Windows.Forms.ComboBox
    Friend WithEvents ParityBox As System.Windows.Forms.ComboBox
    Friend WithEvents StopBitBox As System.Windows.Forms.ComboBox
    Friend WithEvents FlowControlBox As System.Windows.Forms.ComboBox
    Friend WithEvents DTRBox As System.Windows.Forms.CheckBox
    Friend WithEvents RTSBox As System.Windows.Forms.CheckBox
    Friend WithEvents OKBtn As System.Windows.Forms.Button
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
End Class
