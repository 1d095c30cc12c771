<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PolForm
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
        Me.LAPosBox = New System.Windows.Forms.GroupBox()
        Me.OPibandLbl = New System.Windows.Forms.Label()
        Me.OPvbandLbl = New System.Windows.Forms.Label()
        Me.OPopenLbl = New System.Windows.Forms.Label()
        Me.VHwpPosBox = New System.Windows.Forms.GroupBox()
        Me.VHwpPosThirdLbl = New System.Windows.Forms.Label()
        Me.VHwpPosSecondLbl = New System.Windows.Forms.Label()
        Me.VHwpPosHomeLbl = New System.Windows.Forms.Label()
        Me.VHwpPosFirstLbl = New System.Windows.Forms.Label()
        Me.IHwpPosBox = New System.Windows.Forms.GroupBox()
        Me.IHwpPosThirdLbl = New System.Windows.Forms.Label()
        Me.IHwpPosSecondLbl = New System.Windows.Forms.Label()
        Me.IHwpPosHomeLbl = New System.Windows.Forms.Label()
        Me.IHwpPosFirstLbl = New System.Windows.Forms.Label()
        Me.SerialMonitor = New System.Windows.Forms.RichTextBox()
        Me.OutputWorker = New System.ComponentModel.BackgroundWorker()
        Me.CommandsWorker = New System.ComponentModel.BackgroundWorker()
        Me.MonitorWorker = New System.ComponentModel.BackgroundWorker()
        Me.MessageWorker = New System.ComponentModel.BackgroundWorker()
        Me.LAPosBox.SuspendLayout()
        Me.VHwpPosBox.SuspendLayout()
        Me.IHwpPosBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'LAPosBox
        '
        Me.LAPosBox.Controls.Add(Me.OPibandLbl)
        Me.LAPosBox.Controls.Add(Me.OPvbandLbl)
        Me.LAPosBox.Controls.Add(Me.OPopenLbl)
        Me.LAPosBox.Location = New System.Drawing.Point(24, 23)
        Me.LAPosBox.Margin = New System.Windows.Forms.Padding(6)
        Me.LAPosBox.Name = "LAPosBox"
        Me.LAPosBox.Padding = New System.Windows.Forms.Padding(6)
        Me.LAPosBox.Size = New System.Drawing.Size(178, 227)
        Me.LAPosBox.TabIndex = 0
        Me.LAPosBox.TabStop = False
        Me.LAPosBox.Text = "Optical Path"
        '
        'OPibandLbl
        '
        Me.OPibandLbl.AutoSize = True
        Me.OPibandLbl.Location = New System.Drawing.Point(12, 171)
        Me.OPibandLbl.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.OPibandLbl.Name = "OPibandLbl"
        Me.OPibandLbl.Size = New System.Drawing.Size(138, 25)
        Me.OPibandLbl.TabIndex = 2
        Me.OPibandLbl.Text = "I Band Tower"
        '
        'OPvbandLbl
        '
        Me.OPvbandLbl.AutoSize = True
        Me.OPvbandLbl.Location = New System.Drawing.Point(12, 50)
        Me.OPvbandLbl.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.OPvbandLbl.Name = "OPvbandLbl"
        Me.OPvbandLbl.Size = New System.Drawing.Size(147, 25)
        Me.OPvbandLbl.TabIndex = 1
        Me.OPvbandLbl.Text = "V Band Tower"
        '
        'OPopenLbl
        '
        Me.OPopenLbl.AutoSize = True
        Me.OPopenLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OPopenLbl.Location = New System.Drawing.Point(88, 110)
        Me.OPopenLbl.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.OPopenLbl.Name = "OPopenLbl"
        Me.OPopenLbl.Size = New System.Drawing.Size(66, 27)
        Me.OPopenLbl.TabIndex = 0
        Me.OPopenLbl.Text = "Open"
        '
        'VHwpPosBox
        '
        Me.VHwpPosBox.Controls.Add(Me.VHwpPosThirdLbl)
        Me.VHwpPosBox.Controls.Add(Me.VHwpPosSecondLbl)
        Me.VHwpPosBox.Controls.Add(Me.VHwpPosHomeLbl)
        Me.VHwpPosBox.Controls.Add(Me.VHwpPosFirstLbl)
        Me.VHwpPosBox.Location = New System.Drawing.Point(24, 262)
        Me.VHwpPosBox.Margin = New System.Windows.Forms.Padding(6)
        Me.VHwpPosBox.Name = "VHwpPosBox"
        Me.VHwpPosBox.Padding = New System.Windows.Forms.Padding(6)
        Me.VHwpPosBox.Size = New System.Drawing.Size(306, 196)
        Me.VHwpPosBox.TabIndex = 3
        Me.VHwpPosBox.TabStop = False
        Me.VHwpPosBox.Text = "V Half Wave Plate Rotation"
        '
        'VHwpPosThirdLbl
        '
        Me.VHwpPosThirdLbl.AutoSize = True
        Me.VHwpPosThirdLbl.Location = New System.Drawing.Point(82, 152)
        Me.VHwpPosThirdLbl.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.VHwpPosThirdLbl.Name = "VHwpPosThirdLbl"
        Me.VHwpPosThirdLbl.Size = New System.Drawing.Size(141, 25)
        Me.VHwpPosThirdLbl.TabIndex = 3
        Me.VHwpPosThirdLbl.Text = "67.5 Degrees"
        '
        'VHwpPosSecondLbl
        '
        Me.VHwpPosSecondLbl.AutoSize = True
        Me.VHwpPosSecondLbl.Location = New System.Drawing.Point(82, 113)
        Me.VHwpPosSecondLbl.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.VHwpPosSecondLbl.Name = "VHwpPosSecondLbl"
        Me.VHwpPosSecondLbl.Size = New System.Drawing.Size(123, 25)
        Me.VHwpPosSecondLbl.TabIndex = 2
        Me.VHwpPosSecondLbl.Text = "45 Degrees"
        '
        'VHwpPosHomeLbl
        '
        Me.VHwpPosHomeLbl.AutoSize = True
        Me.VHwpPosHomeLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.VHwpPosHomeLbl.Location = New System.Drawing.Point(90, 46)
        Me.VHwpPosHomeLbl.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.VHwpPosHomeLbl.Name = "VHwpPosHomeLbl"
        Me.VHwpPosHomeLbl.Size = New System.Drawing.Size(113, 27)
        Me.VHwpPosHomeLbl.TabIndex = 1
        Me.VHwpPosHomeLbl.Text = "0 Degrees"
        '
        'VHwpPosFirstLbl
        '
        Me.VHwpPosFirstLbl.AutoSize = True
        Me.VHwpPosFirstLbl.Location = New System.Drawing.Point(64, 79)
        Me.VHwpPosFirstLbl.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.VHwpPosFirstLbl.Name = "VHwpPosFirstLbl"
        Me.VHwpPosFirstLbl.Size = New System.Drawing.Size(141, 25)
        Me.VHwpPosFirstLbl.TabIndex = 0
        Me.VHwpPosFirstLbl.Text = "22.5 Degrees"
        '
        'IHwpPosBox
        '
        Me.IHwpPosBox.Controls.Add(Me.IHwpPosThirdLbl)
        Me.IHwpPosBox.Controls.Add(Me.IHwpPosSecondLbl)
        Me.IHwpPosBox.Controls.Add(Me.IHwpPosHomeLbl)
        Me.IHwpPosBox.Controls.Add(Me.IHwpPosFirstLbl)
        Me.IHwpPosBox.Location = New System.Drawing.Point(342, 262)
        Me.IHwpPosBox.Margin = New System.Windows.Forms.Padding(6)
        Me.IHwpPosBox.Name = "IHwpPosBox"
        Me.IHwpPosBox.Padding = New System.Windows.Forms.Padding(6)
        Me.IHwpPosBox.Size = New System.Drawing.Size(306, 196)
        Me.IHwpPosBox.TabIndex = 4
        Me.IHwpPosBox.TabStop = False
        Me.IHwpPosBox.Text = "I Half Wave Plate Rotation"
        '
        'IHwpPosThirdLbl
        '
        Me.IHwpPosThirdLbl.AutoSize = True
        Me.IHwpPosThirdLbl.Location = New System.Drawing.Point(82, 152)
        Me.IHwpPosThirdLbl.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.IHwpPosThirdLbl.Name = "IHwpPosThirdLbl"
        Me.IHwpPosThirdLbl.Size = New System.Drawing.Size(141, 25)
        Me.IHwpPosThirdLbl.TabIndex = 3
        Me.IHwpPosThirdLbl.Text = "67.5 Degrees"
        '
        'IHwpPosSecondLbl
        '
        Me.IHwpPosSecondLbl.AutoSize = True
        Me.IHwpPosSecondLbl.Location = New System.Drawing.Point(82, 113)
        Me.IHwpPosSecondLbl.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.IHwpPosSecondLbl.Name = "IHwpPosSecondLbl"
        Me.IHwpPosSecondLbl.Size = New System.Drawing.Size(123, 25)
        Me.IHwpPosSecondLbl.TabIndex = 2
        Me.IHwpPosSecondLbl.Text = "45 Degrees"
        '
        'IHwpPosHomeLbl
        '
        Me.IHwpPosHomeLbl.AutoSize = True
        Me.IHwpPosHomeLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IHwpPosHomeLbl.Location = New System.Drawing.Point(90, 46)
        Me.IHwpPosHomeLbl.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.IHwpPosHomeLbl.Name = "IHwpPosHomeLbl"
        Me.IHwpPosHomeLbl.Size = New System.Drawing.Size(113, 27)
        Me.IHwpPosHomeLbl.TabIndex = 1
        Me.IHwpPosHomeLbl.Text = "0 Degrees"
        '
        'IHwpPosFirstLbl
        '
        Me.IHwpPosFirstLbl.AutoSize = True
        Me.IHwpPosFirstLbl.Location = New System.Drawing.Point(64, 79)
        Me.IHwpPosFirstLbl.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.IHwpPosFirstLbl.Name = "IHwpPosFirstLbl"
        Me.IHwpPosFirstLbl.Size = New System.Drawing.Size(141, 25)
        Me.IHwpPosFirstLbl.TabIndex = 0
        Me.IHwpPosFirstLbl.Text = "22.5 Degrees"
        '
        'SerialMonitor
        '
        Me.SerialMonitor.Location = New System.Drawing.Point(260, 40)
        Me.SerialMonitor.Margin = New System.Windows.Forms.Padding(6)
        Me.SerialMonitor.Name = "SerialMonitor"
        Me.SerialMonitor.ReadOnly = True
        Me.SerialMonitor.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.SerialMonitor.Size = New System.Drawing.Size(376, 179)
        Me.SerialMonitor.TabIndex = 5
        Me.SerialMonitor.Text = ""
        '
        'OutputWorker
        '
        Me.OutputWorker.WorkerSupportsCancellation = True
        '
        'CommandsWorker
        '
        Me.CommandsWorker.WorkerSupportsCancellation = True
        '
        'MonitorWorker
        '
        Me.MonitorWorker.WorkerSupportsCancellation = True
        '
        'MessageWorker
        '
        Me.MessageWorker.WorkerSupportsCancellation = True
        '
        'PolForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(676, 487)
        Me.Controls.Add(Me.SerialMonitor)
        Me.Controls.Add(Me.IHwpPosBox)
        Me.Controls.Add(Me.VHwpPosBox)
        Me.Controls.Add(Me.LAPosBox)
        Me.Margin = New System.Windows.Forms.Padding(6)
        Me.Name = "PolForm"
        Me.Text = "Polarimeter Sim"
        Me.LAPosBox.ResumeLayout(False)
        Me.LAPosBox.PerformLayout()
        Me.VHwpPosBox.ResumeLayout(False)
        Me.VHwpPosBox.PerformLayout()
        Me.IHwpPosBox.ResumeLayout(False)
        Me.IHwpPosBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LAPosBox As GroupBox
    Friend WithEvents OPibandLbl As Label
    Friend WithEvents OPvbandLbl As Label
    Friend WithEvents OPopenLbl As Label
    Friend WithEvents VHwpPosBox As GroupBox
    Friend WithEvents VHwpPosThirdLbl As Label
    Friend WithEvents VHwpPosSecondLbl As Label
    Friend WithEvents VHwpPosHomeLbl As Label
    Friend WithEvents VHwpPosFirstLbl As Label
    Friend WithEvents IHwpPosBox As GroupBox
    Friend WithEvents IHwpPosThirdLbl As Label
    Friend WithEvents IHwpPosSecondLbl As Label
    Friend WithEvents IHwpPosHomeLbl As Label
    Friend WithEvents IHwpPosFirstLbl As Label
    Friend WithEvents SerialMonitor As RichTextBox
    Friend WithEvents OutputWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents CommandsWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents MonitorWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents MessageWorker As System.ComponentModel.BackgroundWorker
End Class
