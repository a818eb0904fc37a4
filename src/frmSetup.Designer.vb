Option Strict Off
Option Explicit On
Partial Class frmSetup
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public Sub New()
    MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		
	End Sub
	
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
	
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Friend WithEvents udNumOfUFOs As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button2 As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
	Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents udUFOBullets As System.Windows.Forms.NumericUpDown
    Friend WithEvents udTankBullets As System.Windows.Forms.NumericUpDown
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.udNumOfUFOs = New System.Windows.Forms.NumericUpDown
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.udUFOBullets = New System.Windows.Forms.NumericUpDown
        Me.udTankBullets = New System.Windows.Forms.NumericUpDown
        CType(Me.udNumOfUFOs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udUFOBullets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udTankBullets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'udNumOfUFOs
        '
        Me.udNumOfUFOs.Font = New System.Drawing.Font("Bookman Old Style", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udNumOfUFOs.Location = New System.Drawing.Point(312, 8)
        Me.udNumOfUFOs.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.udNumOfUFOs.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udNumOfUFOs.Name = "udNumOfUFOs"
        Me.udNumOfUFOs.Size = New System.Drawing.Size(40, 30)
        Me.udNumOfUFOs.TabIndex = 0
        Me.udNumOfUFOs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udNumOfUFOs.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Font = New System.Drawing.Font("Bookman Old Style", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(376, 8)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Font = New System.Drawing.Font("Bookman Old Style", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(376, 40)
        Me.Button2.Name = "Button2"
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "CANCEL"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Bookman Old Style", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(179, 26)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Number of UFOs:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Bookman Old Style", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(286, 26)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Number of Bullets Per UFO:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Bookman Old Style", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(289, 26)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Number of Bullets for Tank:"
        '
        'udUFOBullets
        '
        Me.udUFOBullets.Font = New System.Drawing.Font("Bookman Old Style", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udUFOBullets.Location = New System.Drawing.Point(312, 56)
        Me.udUFOBullets.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.udUFOBullets.Name = "udUFOBullets"
        Me.udUFOBullets.Size = New System.Drawing.Size(40, 30)
        Me.udUFOBullets.TabIndex = 6
        Me.udUFOBullets.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udUFOBullets.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'udTankBullets
        '
        Me.udTankBullets.Font = New System.Drawing.Font("Bookman Old Style", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udTankBullets.Location = New System.Drawing.Point(312, 104)
        Me.udTankBullets.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.udTankBullets.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udTankBullets.Name = "udTankBullets"
        Me.udTankBullets.Size = New System.Drawing.Size(40, 30)
        Me.udTankBullets.TabIndex = 7
        Me.udTankBullets.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udTankBullets.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'frmSetup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(464, 144)
        Me.Controls.Add(Me.udTankBullets)
        Me.Controls.Add(Me.udUFOBullets)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.udNumOfUFOs)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tank VS UFO: SETUP"
        CType(Me.udNumOfUFOs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udUFOBullets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udTankBullets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents cmdOK As System.Windows.Forms.Button
#End Region
End Class
