<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReferenceLayersMessage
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReferenceLayersMessage))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Label123 = New System.Windows.Forms.Label()
        Me.Label4A = New System.Windows.Forms.Label()
        Me.Label4B = New System.Windows.Forms.Label()
        Me.Label5A = New System.Windows.Forms.Label()
        Me.Label5B = New System.Windows.Forms.Label()
        Me.Label6A = New System.Windows.Forms.Label()
        Me.Label6BC = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label4C = New System.Windows.Forms.Label()
        Me.Label5C = New System.Windows.Forms.Label()
        Me.Label_GREEN1 = New System.Windows.Forms.Label()
        Me.Label_GREEN2 = New System.Windows.Forms.Label()
        Me.Label_RED1 = New System.Windows.Forms.Label()
        Me.Label_RED2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'Label123
        '
        Me.Label123.BackColor = System.Drawing.Color.White
        Me.Label123.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label123.Location = New System.Drawing.Point(12, 9)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(655, 165)
        Me.Label123.TabIndex = 2
        Me.Label123.Text = "Label123"
        '
        'Label4A
        '
        Me.Label4A.BackColor = System.Drawing.Color.DimGray
        Me.Label4A.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4A.Location = New System.Drawing.Point(12, 174)
        Me.Label4A.Name = "Label4A"
        Me.Label4A.Size = New System.Drawing.Size(655, 24)
        Me.Label4A.TabIndex = 3
        Me.Label4A.Text = "Label4A"
        '
        'Label4B
        '
        Me.Label4B.BackColor = System.Drawing.Color.White
        Me.Label4B.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4B.Location = New System.Drawing.Point(36, 198)
        Me.Label4B.Name = "Label4B"
        Me.Label4B.Size = New System.Drawing.Size(631, 24)
        Me.Label4B.TabIndex = 4
        Me.Label4B.Text = "Label4B"
        Me.Label4B.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5A
        '
        Me.Label5A.BackColor = System.Drawing.Color.DimGray
        Me.Label5A.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5A.Location = New System.Drawing.Point(12, 265)
        Me.Label5A.Name = "Label5A"
        Me.Label5A.Size = New System.Drawing.Size(655, 24)
        Me.Label5A.TabIndex = 5
        Me.Label5A.Text = "Label5A"
        '
        'Label5B
        '
        Me.Label5B.BackColor = System.Drawing.Color.White
        Me.Label5B.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5B.Location = New System.Drawing.Point(36, 289)
        Me.Label5B.Name = "Label5B"
        Me.Label5B.Size = New System.Drawing.Size(631, 24)
        Me.Label5B.TabIndex = 6
        Me.Label5B.Text = "Label5B"
        Me.Label5B.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6A
        '
        Me.Label6A.BackColor = System.Drawing.Color.White
        Me.Label6A.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6A.Location = New System.Drawing.Point(12, 356)
        Me.Label6A.Name = "Label6A"
        Me.Label6A.Size = New System.Drawing.Size(911, 24)
        Me.Label6A.TabIndex = 7
        Me.Label6A.Text = "Label6"
        '
        'Label6BC
        '
        Me.Label6BC.BackColor = System.Drawing.Color.White
        Me.Label6BC.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6BC.Location = New System.Drawing.Point(12, 380)
        Me.Label6BC.Name = "Label6BC"
        Me.Label6BC.Size = New System.Drawing.Size(911, 200)
        Me.Label6BC.TabIndex = 8
        Me.Label6BC.Text = "Label7"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(673, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(254, 141)
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox2.ErrorImage = Nothing
        Me.PictureBox2.InitialImage = Nothing
        Me.PictureBox2.Location = New System.Drawing.Point(673, 159)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(254, 141)
        Me.PictureBox2.TabIndex = 10
        Me.PictureBox2.TabStop = False
        '
        'Label4C
        '
        Me.Label4C.BackColor = System.Drawing.Color.White
        Me.Label4C.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4C.Location = New System.Drawing.Point(36, 222)
        Me.Label4C.Name = "Label4C"
        Me.Label4C.Size = New System.Drawing.Size(631, 24)
        Me.Label4C.TabIndex = 11
        Me.Label4C.Text = "Label4C"
        Me.Label4C.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5C
        '
        Me.Label5C.BackColor = System.Drawing.Color.White
        Me.Label5C.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5C.Location = New System.Drawing.Point(36, 313)
        Me.Label5C.Name = "Label5C"
        Me.Label5C.Size = New System.Drawing.Size(631, 24)
        Me.Label5C.TabIndex = 12
        Me.Label5C.Text = "Label5C"
        Me.Label5C.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_GREEN1
        '
        Me.Label_GREEN1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label_GREEN1.Enabled = False
        Me.Label_GREEN1.Location = New System.Drawing.Point(12, 198)
        Me.Label_GREEN1.Name = "Label_GREEN1"
        Me.Label_GREEN1.Size = New System.Drawing.Size(24, 24)
        Me.Label_GREEN1.TabIndex = 13
        '
        'Label_GREEN2
        '
        Me.Label_GREEN2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label_GREEN2.Enabled = False
        Me.Label_GREEN2.Location = New System.Drawing.Point(12, 289)
        Me.Label_GREEN2.Name = "Label_GREEN2"
        Me.Label_GREEN2.Size = New System.Drawing.Size(24, 24)
        Me.Label_GREEN2.TabIndex = 14
        '
        'Label_RED1
        '
        Me.Label_RED1.BackColor = System.Drawing.Color.Red
        Me.Label_RED1.Enabled = False
        Me.Label_RED1.Location = New System.Drawing.Point(12, 222)
        Me.Label_RED1.Name = "Label_RED1"
        Me.Label_RED1.Size = New System.Drawing.Size(24, 24)
        Me.Label_RED1.TabIndex = 15
        '
        'Label_RED2
        '
        Me.Label_RED2.BackColor = System.Drawing.Color.Red
        Me.Label_RED2.Enabled = False
        Me.Label_RED2.Location = New System.Drawing.Point(12, 313)
        Me.Label_RED2.Name = "Label_RED2"
        Me.Label_RED2.Size = New System.Drawing.Size(24, 24)
        Me.Label_RED2.TabIndex = 16
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.Location = New System.Drawing.Point(866, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(74, 28)
        Me.Button1.TabIndex = 17
        Me.Button1.Text = "Close"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Location = New System.Drawing.Point(-13, 583)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(978, 37)
        Me.Panel1.TabIndex = 18
        '
        'frmReferenceLayersMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Button1
        Me.ClientSize = New System.Drawing.Size(935, 623)
        Me.Controls.Add(Me.Label_RED2)
        Me.Controls.Add(Me.Label_RED1)
        Me.Controls.Add(Me.Label_GREEN2)
        Me.Controls.Add(Me.Label_GREEN1)
        Me.Controls.Add(Me.Label5C)
        Me.Controls.Add(Me.Label4C)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label6BC)
        Me.Controls.Add(Me.Label6A)
        Me.Controls.Add(Me.Label5B)
        Me.Controls.Add(Me.Label5A)
        Me.Controls.Add(Me.Label4B)
        Me.Controls.Add(Me.Label4A)
        Me.Controls.Add(Me.Label123)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReferenceLayersMessage"
        Me.Text = "Reference Layers Information"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents Label4A As System.Windows.Forms.Label
    Friend WithEvents Label4B As System.Windows.Forms.Label
    Friend WithEvents Label5A As System.Windows.Forms.Label
    Friend WithEvents Label5B As System.Windows.Forms.Label
    Friend WithEvents Label6A As System.Windows.Forms.Label
    Friend WithEvents Label6BC As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4C As System.Windows.Forms.Label
    Friend WithEvents Label5C As System.Windows.Forms.Label
    Friend WithEvents Label_GREEN1 As System.Windows.Forms.Label
    Friend WithEvents Label_GREEN2 As System.Windows.Forms.Label
    Friend WithEvents Label_RED1 As System.Windows.Forms.Label
    Friend WithEvents Label_RED2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
