Partial Class Frm_main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_TagNameFile As System.Windows.Forms.TextBox
    Friend WithEvents But_FileName As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents But_Add As System.Windows.Forms.Button
    Friend WithEvents But_Del As System.Windows.Forms.Button
    Friend WithEvents But_OK As System.Windows.Forms.Button
    Friend WithEvents But_Convert As System.Windows.Forms.Button
    Friend WithEvents But_Exit As System.Windows.Forms.Button
    Friend WithEvents OFD_TagName As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LV_OrgTag As System.Windows.Forms.ListView
    Friend WithEvents LV_NewTag As System.Windows.Forms.ListView
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.But_OK = New System.Windows.Forms.Button
        Me.But_FileName = New System.Windows.Forms.Button
        Me.txt_TagNameFile = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.LV_NewTag = New System.Windows.Forms.ListView
        Me.LV_OrgTag = New System.Windows.Forms.ListView
        Me.But_Del = New System.Windows.Forms.Button
        Me.But_Add = New System.Windows.Forms.Button
        Me.But_Convert = New System.Windows.Forms.Button
        Me.But_Exit = New System.Windows.Forms.Button
        Me.OFD_TagName = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.But_OK)
        Me.GroupBox1.Controls.Add(Me.But_FileName)
        Me.GroupBox1.Controls.Add(Me.txt_TagNameFile)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(680, 48)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "DataLog TagName File"
        '
        'But_OK
        '
        Me.But_OK.Location = New System.Drawing.Point(432, 16)
        Me.But_OK.Name = "But_OK"
        Me.But_OK.Size = New System.Drawing.Size(72, 24)
        Me.But_OK.TabIndex = 2
        Me.But_OK.Text = "OK"
        '
        'But_FileName
        '
        Me.But_FileName.Location = New System.Drawing.Point(392, 16)
        Me.But_FileName.Name = "But_FileName"
        Me.But_FileName.Size = New System.Drawing.Size(24, 24)
        Me.But_FileName.TabIndex = 1
        Me.But_FileName.Text = "..."
        '
        'txt_TagNameFile
        '
        Me.txt_TagNameFile.Location = New System.Drawing.Point(8, 16)
        Me.txt_TagNameFile.Name = "txt_TagNameFile"
        Me.txt_TagNameFile.Size = New System.Drawing.Size(384, 20)
        Me.txt_TagNameFile.TabIndex = 0
        Me.txt_TagNameFile.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LV_NewTag)
        Me.GroupBox2.Controls.Add(Me.LV_OrgTag)
        Me.GroupBox2.Controls.Add(Me.But_Del)
        Me.GroupBox2.Controls.Add(Me.But_Add)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 64)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(680, 440)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tagname Selection"
        '
        'LV_NewTag
        '
        Me.LV_NewTag.FullRowSelect = True
        Me.LV_NewTag.GridLines = True
        Me.LV_NewTag.Location = New System.Drawing.Point(368, 24)
        Me.LV_NewTag.MultiSelect = False
        Me.LV_NewTag.Name = "LV_NewTag"
        Me.LV_NewTag.Size = New System.Drawing.Size(304, 408)
        Me.LV_NewTag.TabIndex = 5
        Me.LV_NewTag.View = System.Windows.Forms.View.List
        '
        'LV_OrgTag
        '
        Me.LV_OrgTag.FullRowSelect = True
        Me.LV_OrgTag.GridLines = True
        Me.LV_OrgTag.HideSelection = False
        Me.LV_OrgTag.Location = New System.Drawing.Point(16, 24)
        Me.LV_OrgTag.MultiSelect = False
        Me.LV_OrgTag.Name = "LV_OrgTag"
        Me.LV_OrgTag.Size = New System.Drawing.Size(296, 408)
        Me.LV_OrgTag.TabIndex = 4
        Me.LV_OrgTag.View = System.Windows.Forms.View.List
        '
        'But_Del
        '
        Me.But_Del.Location = New System.Drawing.Point(320, 192)
        Me.But_Del.Name = "But_Del"
        Me.But_Del.Size = New System.Drawing.Size(40, 24)
        Me.But_Del.TabIndex = 3
        Me.But_Del.Text = "<"
        '
        'But_Add
        '
        Me.But_Add.Location = New System.Drawing.Point(320, 152)
        Me.But_Add.Name = "But_Add"
        Me.But_Add.Size = New System.Drawing.Size(40, 24)
        Me.But_Add.TabIndex = 2
        Me.But_Add.Text = ">"
        '
        'But_Convert
        '
        Me.But_Convert.Location = New System.Drawing.Point(8, 512)
        Me.But_Convert.Name = "But_Convert"
        Me.But_Convert.Size = New System.Drawing.Size(80, 24)
        Me.But_Convert.TabIndex = 2
        Me.But_Convert.Text = "Convert"
        '
        'But_Exit
        '
        Me.But_Exit.Location = New System.Drawing.Point(608, 512)
        Me.But_Exit.Name = "But_Exit"
        Me.But_Exit.Size = New System.Drawing.Size(80, 24)
        Me.But_Exit.TabIndex = 3
        Me.But_Exit.Text = "Exit"
        '
        'OFD_TagName
        '
        Me.OFD_TagName.DefaultExt = "(TagName).dbf"
        '
        'Frm_main
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(704, 541)
        Me.Controls.Add(Me.But_Exit)
        Me.Controls.Add(Me.But_Convert)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.Name = "Frm_main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DBF2CVS"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
