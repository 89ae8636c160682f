<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLexico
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLexico))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ChkBxEng = New System.Windows.Forms.CheckBox()
        Me.ChkBxGrk = New System.Windows.Forms.CheckBox()
        Me.TxtSelect = New System.Windows.Forms.TextBox()
        Me.BtnSelect = New System.Windows.Forms.Button()
        Me.RBtnBgn = New System.Windows.Forms.RadioButton()
        Me.RBtnAll = New System.Windows.Forms.RadioButton()
        Me.RBtnInto = New System.Windows.Forms.RadioButton()
        Me.TxtMedCnt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LstLexis = New System.Windows.Forms.ListBox()
        Me.BtnExit = New System.Windows.Forms.Button()
        Me.TxtLexis = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.ChkBxEng)
        Me.GroupBox1.Controls.Add(Me.ChkBxGrk)
        Me.GroupBox1.Controls.Add(Me.TxtSelect)
        Me.GroupBox1.Controls.Add(Me.BtnSelect)
        Me.GroupBox1.Controls.Add(Me.RBtnBgn)
        Me.GroupBox1.Controls.Add(Me.RBtnAll)
        Me.GroupBox1.Controls.Add(Me.RBtnInto)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'ChkBxEng
        '
        resources.ApplyResources(Me.ChkBxEng, "ChkBxEng")
        Me.ChkBxEng.Name = "ChkBxEng"
        Me.ChkBxEng.UseVisualStyleBackColor = True
        '
        'ChkBxGrk
        '
        resources.ApplyResources(Me.ChkBxGrk, "ChkBxGrk")
        Me.ChkBxGrk.Name = "ChkBxGrk"
        Me.ChkBxGrk.UseVisualStyleBackColor = True
        '
        'TxtSelect
        '
        resources.ApplyResources(Me.TxtSelect, "TxtSelect")
        Me.TxtSelect.Name = "TxtSelect"
        Me.TxtSelect.TabStop = False
        '
        'BtnSelect
        '
        resources.ApplyResources(Me.BtnSelect, "BtnSelect")
        Me.BtnSelect.Name = "BtnSelect"
        Me.BtnSelect.UseVisualStyleBackColor = True
        '
        'RBtnBgn
        '
        resources.ApplyResources(Me.RBtnBgn, "RBtnBgn")
        Me.RBtnBgn.ForeColor = System.Drawing.Color.Black
        Me.RBtnBgn.Name = "RBtnBgn"
        Me.RBtnBgn.TabStop = True
        Me.RBtnBgn.UseVisualStyleBackColor = True
        '
        'RBtnAll
        '
        resources.ApplyResources(Me.RBtnAll, "RBtnAll")
        Me.RBtnAll.ForeColor = System.Drawing.Color.Black
        Me.RBtnAll.Name = "RBtnAll"
        Me.RBtnAll.TabStop = True
        Me.RBtnAll.UseVisualStyleBackColor = True
        '
        'RBtnInto
        '
        resources.ApplyResources(Me.RBtnInto, "RBtnInto")
        Me.RBtnInto.ForeColor = System.Drawing.Color.Black
        Me.RBtnInto.Name = "RBtnInto"
        Me.RBtnInto.TabStop = True
        Me.RBtnInto.UseVisualStyleBackColor = True
        '
        'TxtMedCnt
        '
        resources.ApplyResources(Me.TxtMedCnt, "TxtMedCnt")
        Me.TxtMedCnt.Name = "TxtMedCnt"
        Me.TxtMedCnt.ReadOnly = True
        Me.TxtMedCnt.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'LstLexis
        '
        resources.ApplyResources(Me.LstLexis, "LstLexis")
        Me.LstLexis.BackColor = System.Drawing.Color.Moccasin
        Me.LstLexis.FormattingEnabled = True
        Me.LstLexis.Name = "LstLexis"
        '
        'BtnExit
        '
        resources.ApplyResources(Me.BtnExit, "BtnExit")
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.UseVisualStyleBackColor = True
        '
        'TxtLexis
        '
        resources.ApplyResources(Me.TxtLexis, "TxtLexis")
        Me.TxtLexis.Name = "TxtLexis"
        Me.TxtLexis.TabStop = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'FrmLexico
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtLexis)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TxtMedCnt)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LstLexis)
        Me.Name = "FrmLexico"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtSelect As System.Windows.Forms.TextBox
    Friend WithEvents BtnSelect As System.Windows.Forms.Button
    Friend WithEvents RBtnBgn As System.Windows.Forms.RadioButton
    Friend WithEvents RBtnAll As System.Windows.Forms.RadioButton
    Friend WithEvents RBtnInto As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMedCnt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LstLexis As System.Windows.Forms.ListBox
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents ChkBxEng As System.Windows.Forms.CheckBox
    Friend WithEvents ChkBxGrk As System.Windows.Forms.CheckBox
    Friend WithEvents TxtLexis As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
