Partial Class RegForm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents LinkLabelReadMore As System.Windows.Forms.LinkLabel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TBoxUser As System.Windows.Forms.TextBox
    Friend WithEvents TBoxCode As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabelMailUs As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabelRegNow As System.Windows.Forms.LinkLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RegForm))
        Me.Label3 = New System.Windows.Forms.Label
        Me.LinkLabelMailUs = New System.Windows.Forms.LinkLabel
        Me.LinkLabelReadMore = New System.Windows.Forms.LinkLabel
        Me.LinkLabelRegNow = New System.Windows.Forms.LinkLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.BtnOK = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.TBoxCode = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TBoxUser = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label3.Location = New System.Drawing.Point(209, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(132, 116)
        Me.Label3.TabIndex = 6
        '
        'LinkLabelMailUs
        '
        Me.LinkLabelMailUs.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LinkLabelMailUs.Location = New System.Drawing.Point(216, 80)
        Me.LinkLabelMailUs.Name = "LinkLabelMailUs"
        Me.LinkLabelMailUs.Size = New System.Drawing.Size(104, 24)
        Me.LinkLabelMailUs.TabIndex = 6
        Me.LinkLabelMailUs.TabStop = True
        Me.LinkLabelMailUs.Text = "Mail us"
        '
        'LinkLabelReadMore
        '
        Me.LinkLabelReadMore.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LinkLabelReadMore.Location = New System.Drawing.Point(216, 34)
        Me.LinkLabelReadMore.Name = "LinkLabelReadMore"
        Me.LinkLabelReadMore.Size = New System.Drawing.Size(120, 43)
        Me.LinkLabelReadMore.TabIndex = 5
        Me.LinkLabelReadMore.TabStop = True
        Me.LinkLabelReadMore.Text = "Read more about Converter"
        '
        'LinkLabelRegNow
        '
        Me.LinkLabelRegNow.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LinkLabelRegNow.Location = New System.Drawing.Point(216, 10)
        Me.LinkLabelRegNow.Name = "LinkLabelRegNow"
        Me.LinkLabelRegNow.Size = New System.Drawing.Size(104, 22)
        Me.LinkLabelRegNow.TabIndex = 4
        Me.LinkLabelRegNow.TabStop = True
        Me.LinkLabelRegNow.Text = "Order it now"
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(1, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(206, 116)
        Me.Label1.TabIndex = 12
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(148, 79)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(52, 23)
        Me.BtnCancel.TabIndex = 3
        Me.BtnCancel.Text = "Cancel"
        '
        'BtnOK
        '
        Me.BtnOK.Location = New System.Drawing.Point(88, 79)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(52, 23)
        Me.BtnOK.TabIndex = 2
        Me.BtnOK.Text = "OK"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Maroon
        Me.Label2.Location = New System.Drawing.Point(6, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 16)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Secure Code"
        '
        'TBoxCode
        '
        Me.TBoxCode.Location = New System.Drawing.Point(89, 47)
        Me.TBoxCode.Name = "TBoxCode"
        Me.TBoxCode.Size = New System.Drawing.Size(112, 20)
        Me.TBoxCode.TabIndex = 1
        Me.TBoxCode.Text = ""
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Maroon
        Me.Label4.Location = New System.Drawing.Point(9, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "User Name"
        '
        'TBoxUser
        '
        Me.TBoxUser.Location = New System.Drawing.Point(89, 15)
        Me.TBoxUser.Name = "TBoxUser"
        Me.TBoxUser.Size = New System.Drawing.Size(112, 20)
        Me.TBoxUser.TabIndex = 0
        Me.TBoxUser.Text = ""
        '
        'RegForm
        '
        Me.AcceptButton = Me.BtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(342, 117)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.BtnCancel, Me.BtnOK, Me.Label2, Me.TBoxCode, Me.Label4, Me.TBoxUser, Me.Label1, Me.LinkLabelMailUs, Me.LinkLabelReadMore, Me.LinkLabelRegNow, Me.Label3})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RegForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "    Please Register"
        Me.ResumeLayout(False)

    End Sub

End Class
