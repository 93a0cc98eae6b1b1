<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.myGPSToolKit = New SciCom.GPSToolKit.GPSToolKit(Me.components)
        Me.txtStatus = New System.Windows.Forms.Label
        Me.FrameVelocity = New System.Windows.Forms.GroupBox
        Me.txtTrueCourse = New System.Windows.Forms.TextBox
        Me.txtSpeed = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.FrameLocation = New System.Windows.Forms.GroupBox
        Me.txtAlt = New System.Windows.Forms.TextBox
        Me.txtLon = New System.Windows.Forms.TextBox
        Me.txtLat = New System.Windows.Forms.TextBox
        Me.LabelLatitude = New System.Windows.Forms.Label
        Me.LabelLongitude = New System.Windows.Forms.Label
        Me.LabelAltitude = New System.Windows.Forms.Label
        Me.ComboPort = New System.Windows.Forms.ComboBox
        Me.cmdStart = New System.Windows.Forms.Button
        Me.labelPort = New System.Windows.Forms.Label
        Me.FrameVelocity.SuspendLayout()
        Me.FrameLocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtStatus
        '
        Me.txtStatus.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatus.Location = New System.Drawing.Point(12, 207)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(344, 32)
        Me.txtStatus.TabIndex = 101
        Me.txtStatus.Text = "پورت جی پی اس بسته است"
        Me.txtStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrameVelocity
        '
        Me.FrameVelocity.BackColor = System.Drawing.SystemColors.Control
        Me.FrameVelocity.Controls.Add(Me.txtTrueCourse)
        Me.FrameVelocity.Controls.Add(Me.txtSpeed)
        Me.FrameVelocity.Controls.Add(Me.Label6)
        Me.FrameVelocity.Controls.Add(Me.Label1)
        Me.FrameVelocity.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameVelocity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameVelocity.Location = New System.Drawing.Point(12, 128)
        Me.FrameVelocity.Name = "FrameVelocity"
        Me.FrameVelocity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameVelocity.Size = New System.Drawing.Size(345, 72)
        Me.FrameVelocity.TabIndex = 100
        Me.FrameVelocity.TabStop = False
        Me.FrameVelocity.Text = "سرعت و مسیر"
        '
        'txtTrueCourse
        '
        Me.txtTrueCourse.AcceptsReturn = True
        Me.txtTrueCourse.BackColor = System.Drawing.SystemColors.Control
        Me.txtTrueCourse.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTrueCourse.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTrueCourse.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTrueCourse.Location = New System.Drawing.Point(192, 43)
        Me.txtTrueCourse.MaxLength = 0
        Me.txtTrueCourse.Name = "txtTrueCourse"
        Me.txtTrueCourse.ReadOnly = True
        Me.txtTrueCourse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTrueCourse.Size = New System.Drawing.Size(97, 20)
        Me.txtTrueCourse.TabIndex = 20
        '
        'txtSpeed
        '
        Me.txtSpeed.AcceptsReturn = True
        Me.txtSpeed.BackColor = System.Drawing.SystemColors.Control
        Me.txtSpeed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSpeed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpeed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSpeed.Location = New System.Drawing.Point(48, 43)
        Me.txtSpeed.MaxLength = 0
        Me.txtSpeed.Name = "txtSpeed"
        Me.txtSpeed.ReadOnly = True
        Me.txtSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSpeed.Size = New System.Drawing.Size(97, 20)
        Me.txtSpeed.TabIndex = 19
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(192, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(94, 17)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "سمت (درجه)"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(87, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "سرعت"
        '
        'FrameLocation
        '
        Me.FrameLocation.BackColor = System.Drawing.SystemColors.Control
        Me.FrameLocation.Controls.Add(Me.txtAlt)
        Me.FrameLocation.Controls.Add(Me.txtLon)
        Me.FrameLocation.Controls.Add(Me.txtLat)
        Me.FrameLocation.Controls.Add(Me.LabelLatitude)
        Me.FrameLocation.Controls.Add(Me.LabelLongitude)
        Me.FrameLocation.Controls.Add(Me.LabelAltitude)
        Me.FrameLocation.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameLocation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameLocation.Location = New System.Drawing.Point(12, 51)
        Me.FrameLocation.Name = "FrameLocation"
        Me.FrameLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameLocation.Size = New System.Drawing.Size(345, 77)
        Me.FrameLocation.TabIndex = 99
        Me.FrameLocation.TabStop = False
        Me.FrameLocation.Text = "مکان :"
        '
        'txtAlt
        '
        Me.txtAlt.AcceptsReturn = True
        Me.txtAlt.BackColor = System.Drawing.SystemColors.Control
        Me.txtAlt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAlt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAlt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAlt.Location = New System.Drawing.Point(248, 48)
        Me.txtAlt.MaxLength = 0
        Me.txtAlt.Name = "txtAlt"
        Me.txtAlt.ReadOnly = True
        Me.txtAlt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAlt.Size = New System.Drawing.Size(88, 20)
        Me.txtAlt.TabIndex = 18
        '
        'txtLon
        '
        Me.txtLon.AcceptsReturn = True
        Me.txtLon.BackColor = System.Drawing.SystemColors.Control
        Me.txtLon.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLon.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLon.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLon.Location = New System.Drawing.Point(128, 48)
        Me.txtLon.MaxLength = 0
        Me.txtLon.Name = "txtLon"
        Me.txtLon.ReadOnly = True
        Me.txtLon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLon.Size = New System.Drawing.Size(105, 20)
        Me.txtLon.TabIndex = 17
        '
        'txtLat
        '
        Me.txtLat.AcceptsReturn = True
        Me.txtLat.BackColor = System.Drawing.SystemColors.Control
        Me.txtLat.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLat.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLat.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLat.Location = New System.Drawing.Point(8, 48)
        Me.txtLat.MaxLength = 0
        Me.txtLat.Name = "txtLat"
        Me.txtLat.ReadOnly = True
        Me.txtLat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLat.Size = New System.Drawing.Size(105, 20)
        Me.txtLat.TabIndex = 16
        '
        'LabelLatitude
        '
        Me.LabelLatitude.BackColor = System.Drawing.SystemColors.Control
        Me.LabelLatitude.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelLatitude.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLatitude.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelLatitude.Location = New System.Drawing.Point(8, 16)
        Me.LabelLatitude.Name = "LabelLatitude"
        Me.LabelLatitude.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelLatitude.Size = New System.Drawing.Size(105, 17)
        Me.LabelLatitude.TabIndex = 11
        Me.LabelLatitude.Text = "عرض جغرافیایی"
        Me.LabelLatitude.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelLongitude
        '
        Me.LabelLongitude.BackColor = System.Drawing.SystemColors.Control
        Me.LabelLongitude.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelLongitude.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLongitude.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelLongitude.Location = New System.Drawing.Point(128, 16)
        Me.LabelLongitude.Name = "LabelLongitude"
        Me.LabelLongitude.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelLongitude.Size = New System.Drawing.Size(98, 17)
        Me.LabelLongitude.TabIndex = 10
        Me.LabelLongitude.Text = "طول جغرافیایی"
        Me.LabelLongitude.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelAltitude
        '
        Me.LabelAltitude.BackColor = System.Drawing.SystemColors.Control
        Me.LabelAltitude.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelAltitude.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAltitude.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelAltitude.Location = New System.Drawing.Point(248, 16)
        Me.LabelAltitude.Name = "LabelAltitude"
        Me.LabelAltitude.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelAltitude.Size = New System.Drawing.Size(85, 17)
        Me.LabelAltitude.TabIndex = 9
        Me.LabelAltitude.Text = "ارتفاع"
        Me.LabelAltitude.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboPort
        '
        Me.ComboPort.BackColor = System.Drawing.SystemColors.Window
        Me.ComboPort.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPort.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboPort.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboPort.Items.AddRange(New Object() {"<auto>"})
        Me.ComboPort.Location = New System.Drawing.Point(12, 6)
        Me.ComboPort.Name = "ComboPort"
        Me.ComboPort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboPort.Size = New System.Drawing.Size(72, 22)
        Me.ComboPort.TabIndex = 98
        '
        'cmdStart
        '
        Me.cmdStart.BackColor = System.Drawing.SystemColors.Control
        Me.cmdStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStart.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStart.Location = New System.Drawing.Point(180, 15)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStart.Size = New System.Drawing.Size(96, 32)
        Me.cmdStart.TabIndex = 96
        Me.cmdStart.Text = "دریافت"
        Me.cmdStart.UseVisualStyleBackColor = False
        '
        'labelPort
        '
        Me.labelPort.BackColor = System.Drawing.SystemColors.Control
        Me.labelPort.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelPort.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelPort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelPort.Location = New System.Drawing.Point(92, 7)
        Me.labelPort.Name = "labelPort"
        Me.labelPort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelPort.Size = New System.Drawing.Size(56, 17)
        Me.labelPort.TabIndex = 97
        Me.labelPort.Text = "GPS Port"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(369, 243)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.FrameVelocity)
        Me.Controls.Add(Me.FrameLocation)
        Me.Controls.Add(Me.ComboPort)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.labelPort)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.FrameVelocity.ResumeLayout(False)
        Me.FrameVelocity.PerformLayout()
        Me.FrameLocation.ResumeLayout(False)
        Me.FrameLocation.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents myGPSToolKit As SciCom.GPSToolKit.GPSToolKit
    Friend WithEvents txtStatus As System.Windows.Forms.Label
    Public WithEvents FrameVelocity As System.Windows.Forms.GroupBox
    Public WithEvents txtTrueCourse As System.Windows.Forms.TextBox
    Public WithEvents txtSpeed As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents FrameLocation As System.Windows.Forms.GroupBox
    Public WithEvents txtAlt As System.Windows.Forms.TextBox
    Public WithEvents txtLon As System.Windows.Forms.TextBox
    Public WithEvents txtLat As System.Windows.Forms.TextBox
    Public WithEvents LabelLatitude As System.Windows.Forms.Label
    Public WithEvents LabelLongitude As System.Windows.Forms.Label
    Public WithEvents LabelAltitude As System.Windows.Forms.Label
    Public WithEvents ComboPort As System.Windows.Forms.ComboBox
    Public WithEvents cmdStart As System.Windows.Forms.Button
    Public WithEvents labelPort As System.Windows.Forms.Label

End Class
