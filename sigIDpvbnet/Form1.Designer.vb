Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents AxSigIDp1 As AxSIGIDPLib.AxSigIDp
    Friend WithEvents cmdInit As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdJpg As System.Windows.Forms.Button
    Friend WithEvents cmdTif As System.Windows.Forms.Button
    Friend WithEvents cmdBmp As System.Windows.Forms.Button
    Friend WithEvents cmdDelay As System.Windows.Forms.Button
    Friend WithEvents Combo1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkLowRes As System.Windows.Forms.CheckBox
    Friend WithEvents cmdBmpBuffer As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.lblStatus = New System.Windows.Forms.Label
        Me.AxSigIDp1 = New AxSIGIDPLib.AxSigIDp
        Me.cmdInit = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdJpg = New System.Windows.Forms.Button
        Me.cmdTif = New System.Windows.Forms.Button
        Me.cmdBmp = New System.Windows.Forms.Button
        Me.cmdDelay = New System.Windows.Forms.Button
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkLowRes = New System.Windows.Forms.CheckBox
        Me.cmdBmpBuffer = New System.Windows.Forms.Button
        CType(Me.AxSigIDp1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.SystemColors.Control
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(0, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(56, 16)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "STATUS"
        '
        'AxSigIDp1
        '
        Me.AxSigIDp1.Enabled = True
        Me.AxSigIDp1.Location = New System.Drawing.Point(64, 8)
        Me.AxSigIDp1.Name = "AxSigIDp1"
        Me.AxSigIDp1.OcxState = CType(resources.GetObject("AxSigIDp1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxSigIDp1.Size = New System.Drawing.Size(32, 24)
        Me.AxSigIDp1.TabIndex = 1
        '
        'cmdInit
        '
        Me.cmdInit.Location = New System.Drawing.Point(8, 40)
        Me.cmdInit.Name = "cmdInit"
        Me.cmdInit.Size = New System.Drawing.Size(112, 24)
        Me.cmdInit.TabIndex = 2
        Me.cmdInit.Text = "&INITIALIZE"
        '
        'cmdClose
        '
        Me.cmdClose.Enabled = False
        Me.cmdClose.Location = New System.Drawing.Point(8, 64)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(112, 24)
        Me.cmdClose.TabIndex = 3
        Me.cmdClose.Text = "&CLOSE SENSOR"
        '
        'cmdJpg
        '
        Me.cmdJpg.Enabled = False
        Me.cmdJpg.Location = New System.Drawing.Point(8, 112)
        Me.cmdJpg.Name = "cmdJpg"
        Me.cmdJpg.Size = New System.Drawing.Size(56, 24)
        Me.cmdJpg.TabIndex = 4
        Me.cmdJpg.Text = "&JPG"
        '
        'cmdTif
        '
        Me.cmdTif.Enabled = False
        Me.cmdTif.Location = New System.Drawing.Point(64, 112)
        Me.cmdTif.Name = "cmdTif"
        Me.cmdTif.Size = New System.Drawing.Size(56, 24)
        Me.cmdTif.TabIndex = 5
        Me.cmdTif.Text = "&TIF"
        '
        'cmdBmp
        '
        Me.cmdBmp.Enabled = False
        Me.cmdBmp.Location = New System.Drawing.Point(120, 112)
        Me.cmdBmp.Name = "cmdBmp"
        Me.cmdBmp.Size = New System.Drawing.Size(56, 24)
        Me.cmdBmp.TabIndex = 6
        Me.cmdBmp.Text = "&BMP"
        '
        'cmdDelay
        '
        Me.cmdDelay.Enabled = False
        Me.cmdDelay.Location = New System.Drawing.Point(128, 64)
        Me.cmdDelay.Name = "cmdDelay"
        Me.cmdDelay.Size = New System.Drawing.Size(136, 24)
        Me.cmdDelay.TabIndex = 7
        Me.cmdDelay.Text = "Current &Delay"
        '
        'Combo1
        '
        Me.Combo1.Items.AddRange(New Object() {"0", "500", "1000", "1500", "2000", "2500", "3000"})
        Me.Combo1.Location = New System.Drawing.Point(128, 40)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.Size = New System.Drawing.Size(136, 21)
        Me.Combo1.TabIndex = 8
        Me.Combo1.Text = "2000"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(128, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 16)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Dialog Delay (milliseconds)"
        '
        'chkLowRes
        '
        Me.chkLowRes.Enabled = False
        Me.chkLowRes.Location = New System.Drawing.Point(128, 88)
        Me.chkLowRes.Name = "chkLowRes"
        Me.chkLowRes.Size = New System.Drawing.Size(112, 16)
        Me.chkLowRes.TabIndex = 10
        Me.chkLowRes.Text = "Include Low Res"
        '
        'cmdBmpBuffer
        '
        Me.cmdBmpBuffer.Enabled = False
        Me.cmdBmpBuffer.Location = New System.Drawing.Point(176, 112)
        Me.cmdBmpBuffer.Name = "cmdBmpBuffer"
        Me.cmdBmpBuffer.Size = New System.Drawing.Size(88, 24)
        Me.cmdBmpBuffer.TabIndex = 11
        Me.cmdBmpBuffer.Text = "BMP BUFFER"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(272, 142)
        Me.Controls.Add(Me.cmdBmpBuffer)
        Me.Controls.Add(Me.chkLowRes)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Combo1)
        Me.Controls.Add(Me.cmdDelay)
        Me.Controls.Add(Me.cmdBmp)
        Me.Controls.Add(Me.cmdTif)
        Me.Controls.Add(Me.cmdJpg)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdInit)
        Me.Controls.Add(Me.AxSigIDp1)
        Me.Controls.Add(Me.lblStatus)
        Me.Name = "Form1"
        Me.Text = "SigPrint Client"
        CType(Me.AxSigIDp1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
