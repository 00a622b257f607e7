<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblWait = New System.Windows.Forms.Label()
        Me.lblSernum = New System.Windows.Forms.Label()
        Me.chkDHCP = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtGateway = New System.Windows.Forms.MaskedTextBox()
        Me.txtMask = New System.Windows.Forms.MaskedTextBox()
        Me.txtIP = New System.Windows.Forms.MaskedTextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblHint = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(103, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Search devices"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'ListView1
        '
        Me.ListView1.Location = New System.Drawing.Point(12, 48)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(553, 187)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblWait)
        Me.Panel1.Controls.Add(Me.lblSernum)
        Me.Panel1.Controls.Add(Me.chkDHCP)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtGateway)
        Me.Panel1.Controls.Add(Me.txtMask)
        Me.Panel1.Controls.Add(Me.txtIP)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Location = New System.Drawing.Point(12, 251)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(552, 111)
        Me.Panel1.TabIndex = 2
        '
        'lblWait
        '
        Me.lblWait.AutoSize = True
        Me.lblWait.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWait.ForeColor = System.Drawing.Color.Red
        Me.lblWait.Location = New System.Drawing.Point(365, 47)
        Me.lblWait.Name = "lblWait"
        Me.lblWait.Size = New System.Drawing.Size(107, 18)
        Me.lblWait.TabIndex = 10
        Me.lblWait.Text = "please wait..."
        Me.lblWait.Visible = False
        '
        'lblSernum
        '
        Me.lblSernum.AutoSize = True
        Me.lblSernum.Location = New System.Drawing.Point(3, 88)
        Me.lblSernum.Name = "lblSernum"
        Me.lblSernum.Size = New System.Drawing.Size(53, 13)
        Me.lblSernum.TabIndex = 9
        Me.lblSernum.Text = "lblSernum"
        Me.lblSernum.Visible = False
        '
        'chkDHCP
        '
        Me.chkDHCP.AutoSize = True
        Me.chkDHCP.Location = New System.Drawing.Point(17, 35)
        Me.chkDHCP.Name = "chkDHCP"
        Me.chkDHCP.Size = New System.Drawing.Size(76, 17)
        Me.chkDHCP.TabIndex = 8
        Me.chkDHCP.Text = "use DHCP"
        Me.chkDHCP.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(161, 18)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "IP-Configuration for:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(134, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Gateway"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(150, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Mask"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(134, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "IP-Adress"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'txtGateway
        '
        Me.txtGateway.Location = New System.Drawing.Point(192, 84)
        Me.txtGateway.Mask = "##0\.##0\.##0\.##0"
        Me.txtGateway.Name = "txtGateway"
        Me.txtGateway.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtGateway.Size = New System.Drawing.Size(102, 20)
        Me.txtGateway.TabIndex = 3
        '
        'txtMask
        '
        Me.txtMask.Location = New System.Drawing.Point(192, 58)
        Me.txtMask.Mask = "##0\.##0\.##0\.##0"
        Me.txtMask.Name = "txtMask"
        Me.txtMask.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtMask.Size = New System.Drawing.Size(102, 20)
        Me.txtMask.TabIndex = 2
        '
        'txtIP
        '
        Me.txtIP.Location = New System.Drawing.Point(192, 32)
        Me.txtIP.Mask = "##0\.##0\.##0\.##0"
        Me.txtIP.Name = "txtIP"
        Me.txtIP.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtIP.Size = New System.Drawing.Size(102, 20)
        Me.txtIP.TabIndex = 1
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(476, 85)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(59, 19)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "OK"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(305, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(259, 30)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'lblHint
        '
        Me.lblHint.AutoSize = True
        Me.lblHint.Location = New System.Drawing.Point(34, 259)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(36, 13)
        Me.lblHint.TabIndex = 4
        Me.lblHint.Text = "lblHint"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 374)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblHint)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Text = "IP Configuration Tool"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtIP As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtGateway As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtMask As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkDHCP As System.Windows.Forms.CheckBox
    Friend WithEvents lblSernum As System.Windows.Forms.Label
    Friend WithEvents lblWait As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblHint As System.Windows.Forms.Label

End Class
