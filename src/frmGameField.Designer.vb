Option Strict Off
Option Explicit On
Partial Class frmGameField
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
    Friend WithEvents picGameField As System.Windows.Forms.PictureBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents lblUFO As System.Windows.Forms.Label
    Friend WithEvents lblUFOScore As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTANKScore As System.Windows.Forms.Label
    Friend WithEvents lblScore As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmGameField))
        Me.picGameField = New System.Windows.Forms.PictureBox
        Me.lblUFO = New System.Windows.Forms.Label
        Me.lblUFOScore = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTANKScore = New System.Windows.Forms.Label
        Me.lblScore = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'picGameField
        '
        Me.picGameField.BackgroundImage = CType(resources.GetObject("picGameField.BackgroundImage"), System.Drawing.Image)
        Me.picGameField.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picGameField.Image = CType(resources.GetObject("picGameField.Image"), System.Drawing.Image)
        Me.picGameField.Location = New System.Drawing.Point(8, 40)
        Me.picGameField.Name = "picGameField"
        Me.picGameField.Size = New System.Drawing.Size(544, 464)
        Me.picGameField.TabIndex = 0
        Me.picGameField.TabStop = False
        '
        'lblUFO
        '
        Me.lblUFO.Font = New System.Drawing.Font("Bookman Old Style", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUFO.ForeColor = System.Drawing.Color.Blue
        Me.lblUFO.Location = New System.Drawing.Point(8, 8)
        Me.lblUFO.Name = "lblUFO"
        Me.lblUFO.Size = New System.Drawing.Size(64, 24)
        Me.lblUFO.TabIndex = 2
        Me.lblUFO.Text = "UFO:"
        '
        'lblUFOScore
        '
        Me.lblUFOScore.Font = New System.Drawing.Font("Bookman Old Style", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUFOScore.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblUFOScore.Location = New System.Drawing.Point(72, 8)
        Me.lblUFOScore.Name = "lblUFOScore"
        Me.lblUFOScore.Size = New System.Drawing.Size(56, 24)
        Me.lblUFOScore.TabIndex = 3
        Me.lblUFOScore.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Bookman Old Style", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(416, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 24)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "TANK:"
        '
        'lblTANKScore
        '
        Me.lblTANKScore.Font = New System.Drawing.Font("Bookman Old Style", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTANKScore.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblTANKScore.Location = New System.Drawing.Point(496, 8)
        Me.lblTANKScore.Name = "lblTANKScore"
        Me.lblTANKScore.Size = New System.Drawing.Size(56, 24)
        Me.lblTANKScore.TabIndex = 5
        Me.lblTANKScore.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblScore
        '
        Me.lblScore.BackColor = System.Drawing.Color.Transparent
        Me.lblScore.Font = New System.Drawing.Font("Bookman Old Style", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScore.ForeColor = System.Drawing.Color.Red
        Me.lblScore.Location = New System.Drawing.Point(136, 8)
        Me.lblScore.Name = "lblScore"
        Me.lblScore.Size = New System.Drawing.Size(272, 24)
        Me.lblScore.TabIndex = 6
        Me.lblScore.Text = "SCORES"
        Me.lblScore.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmGameField
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(559, 512)
        Me.Controls.Add(Me.lblScore)
        Me.Controls.Add(Me.lblTANKScore)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblUFOScore)
        Me.Controls.Add(Me.lblUFO)
        Me.Controls.Add(Me.picGameField)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmGameField"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TANK vs UFO"
        Me.ResumeLayout(False)

    End Sub
#End Region


End Class
