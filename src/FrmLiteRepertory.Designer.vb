<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLiteRepertory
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLiteRepertory))
        Me.BtnExit = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnRmvMed = New System.Windows.Forms.Button()
        Me.BtnRmvSym = New System.Windows.Forms.Button()
        Me.BtnAddSym = New System.Windows.Forms.Button()
        Me.BtnAnalysi = New System.Windows.Forms.Button()
        Me.BtnBiblio = New System.Windows.Forms.Button()
        Me.BtnAddDrug = New System.Windows.Forms.Button()
        Me.ChkBxEng = New System.Windows.Forms.CheckBox()
        Me.ChkBxGrk = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.AllSymptms = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LstMedicin2Patient = New System.Windows.Forms.ListBox()
        Me.LstSymptom2Patient = New System.Windows.Forms.ListBox()
        Me.TxtCntSym = New System.Windows.Forms.TextBox()
        Me.TxtCntMed = New System.Windows.Forms.TextBox()
        Me.DGV1 = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtAnalCnt = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtRmdy = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnExit
        '
        resources.ApplyResources(Me.BtnExit, "BtnExit")
        Me.BtnExit.ForeColor = System.Drawing.Color.Black
        Me.BtnExit.Name = "BtnExit"
        Me.ToolTip1.SetToolTip(Me.BtnExit, resources.GetString("BtnExit.ToolTip"))
        Me.BtnExit.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Repertory"
        '
        'BtnRmvMed
        '
        resources.ApplyResources(Me.BtnRmvMed, "BtnRmvMed")
        Me.BtnRmvMed.ForeColor = System.Drawing.Color.Black
        Me.BtnRmvMed.Name = "BtnRmvMed"
        Me.ToolTip1.SetToolTip(Me.BtnRmvMed, resources.GetString("BtnRmvMed.ToolTip"))
        Me.BtnRmvMed.UseVisualStyleBackColor = True
        '
        'BtnRmvSym
        '
        resources.ApplyResources(Me.BtnRmvSym, "BtnRmvSym")
        Me.BtnRmvSym.ForeColor = System.Drawing.Color.Black
        Me.BtnRmvSym.Name = "BtnRmvSym"
        Me.ToolTip1.SetToolTip(Me.BtnRmvSym, resources.GetString("BtnRmvSym.ToolTip"))
        Me.BtnRmvSym.UseVisualStyleBackColor = True
        '
        'BtnAddSym
        '
        resources.ApplyResources(Me.BtnAddSym, "BtnAddSym")
        Me.BtnAddSym.ForeColor = System.Drawing.Color.Black
        Me.BtnAddSym.Name = "BtnAddSym"
        Me.ToolTip1.SetToolTip(Me.BtnAddSym, resources.GetString("BtnAddSym.ToolTip"))
        Me.BtnAddSym.UseVisualStyleBackColor = True
        '
        'BtnAnalysi
        '
        resources.ApplyResources(Me.BtnAnalysi, "BtnAnalysi")
        Me.BtnAnalysi.ForeColor = System.Drawing.Color.Black
        Me.BtnAnalysi.Name = "BtnAnalysi"
        Me.ToolTip1.SetToolTip(Me.BtnAnalysi, resources.GetString("BtnAnalysi.ToolTip"))
        Me.BtnAnalysi.UseVisualStyleBackColor = True
        '
        'BtnBiblio
        '
        resources.ApplyResources(Me.BtnBiblio, "BtnBiblio")
        Me.BtnBiblio.ForeColor = System.Drawing.Color.Black
        Me.BtnBiblio.Name = "BtnBiblio"
        Me.ToolTip1.SetToolTip(Me.BtnBiblio, resources.GetString("BtnBiblio.ToolTip"))
        Me.BtnBiblio.UseVisualStyleBackColor = True
        '
        'BtnAddDrug
        '
        resources.ApplyResources(Me.BtnAddDrug, "BtnAddDrug")
        Me.BtnAddDrug.ForeColor = System.Drawing.Color.Black
        Me.BtnAddDrug.Name = "BtnAddDrug"
        Me.ToolTip1.SetToolTip(Me.BtnAddDrug, resources.GetString("BtnAddDrug.ToolTip"))
        Me.BtnAddDrug.UseVisualStyleBackColor = True
        '
        'ChkBxEng
        '
        resources.ApplyResources(Me.ChkBxEng, "ChkBxEng")
        Me.ChkBxEng.ForeColor = System.Drawing.Color.Black
        Me.ChkBxEng.Name = "ChkBxEng"
        Me.ToolTip1.SetToolTip(Me.ChkBxEng, resources.GetString("ChkBxEng.ToolTip"))
        Me.ChkBxEng.UseVisualStyleBackColor = True
        '
        'ChkBxGrk
        '
        resources.ApplyResources(Me.ChkBxGrk, "ChkBxGrk")
        Me.ChkBxGrk.ForeColor = System.Drawing.Color.Black
        Me.ChkBxGrk.Name = "ChkBxGrk"
        Me.ToolTip1.SetToolTip(Me.ChkBxGrk, resources.GetString("ChkBxGrk.ToolTip"))
        Me.ChkBxGrk.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.ChkBxGrk)
        Me.GroupBox1.Controls.Add(Me.ChkBxEng)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Name = "Label6"
        Me.ToolTip1.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'AllSymptms
        '
        resources.ApplyResources(Me.AllSymptms, "AllSymptms")
        Me.AllSymptms.FormattingEnabled = True
        Me.AllSymptms.Name = "AllSymptms"
        Me.ToolTip1.SetToolTip(Me.AllSymptms, resources.GetString("AllSymptms.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Name = "Label1"
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'LstMedicin2Patient
        '
        resources.ApplyResources(Me.LstMedicin2Patient, "LstMedicin2Patient")
        Me.LstMedicin2Patient.FormattingEnabled = True
        Me.LstMedicin2Patient.Name = "LstMedicin2Patient"
        Me.ToolTip1.SetToolTip(Me.LstMedicin2Patient, resources.GetString("LstMedicin2Patient.ToolTip"))
        '
        'LstSymptom2Patient
        '
        resources.ApplyResources(Me.LstSymptom2Patient, "LstSymptom2Patient")
        Me.LstSymptom2Patient.FormattingEnabled = True
        Me.LstSymptom2Patient.Name = "LstSymptom2Patient"
        Me.ToolTip1.SetToolTip(Me.LstSymptom2Patient, resources.GetString("LstSymptom2Patient.ToolTip"))
        '
        'TxtCntSym
        '
        resources.ApplyResources(Me.TxtCntSym, "TxtCntSym")
        Me.TxtCntSym.Name = "TxtCntSym"
        Me.TxtCntSym.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.TxtCntSym, resources.GetString("TxtCntSym.ToolTip"))
        '
        'TxtCntMed
        '
        resources.ApplyResources(Me.TxtCntMed, "TxtCntMed")
        Me.TxtCntMed.Name = "TxtCntMed"
        Me.TxtCntMed.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.TxtCntMed, resources.GetString("TxtCntMed.ToolTip"))
        '
        'DGV1
        '
        resources.ApplyResources(Me.DGV1, "DGV1")
        Me.DGV1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV1.Name = "DGV1"
        Me.ToolTip1.SetToolTip(Me.DGV1, resources.GetString("DGV1.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Name = "Label3"
        Me.ToolTip1.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Name = "Label4"
        Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'TxtAnalCnt
        '
        resources.ApplyResources(Me.TxtAnalCnt, "TxtAnalCnt")
        Me.TxtAnalCnt.Name = "TxtAnalCnt"
        Me.TxtAnalCnt.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.TxtAnalCnt, resources.GetString("TxtAnalCnt.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Name = "Label5"
        Me.ToolTip1.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'TxtRmdy
        '
        resources.ApplyResources(Me.TxtRmdy, "TxtRmdy")
        Me.TxtRmdy.Name = "TxtRmdy"
        Me.ToolTip1.SetToolTip(Me.TxtRmdy, resources.GetString("TxtRmdy.ToolTip"))
        '
        'FrmLiteRepertory
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BtnAddDrug)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtRmdy)
        Me.Controls.Add(Me.BtnBiblio)
        Me.Controls.Add(Me.TxtAnalCnt)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BtnAnalysi)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DGV1)
        Me.Controls.Add(Me.TxtCntMed)
        Me.Controls.Add(Me.TxtCntSym)
        Me.Controls.Add(Me.BtnRmvMed)
        Me.Controls.Add(Me.BtnRmvSym)
        Me.Controls.Add(Me.BtnAddSym)
        Me.Controls.Add(Me.LstMedicin2Patient)
        Me.Controls.Add(Me.LstSymptom2Patient)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.AllSymptms)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtnExit)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "FrmLiteRepertory"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ChkBxEng As System.Windows.Forms.CheckBox
    Friend WithEvents ChkBxGrk As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents AllSymptms As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LstMedicin2Patient As System.Windows.Forms.ListBox
    Friend WithEvents LstSymptom2Patient As System.Windows.Forms.ListBox
    Friend WithEvents BtnRmvMed As System.Windows.Forms.Button
    Friend WithEvents BtnRmvSym As System.Windows.Forms.Button
    Friend WithEvents BtnAddSym As System.Windows.Forms.Button
    Friend WithEvents TxtCntSym As System.Windows.Forms.TextBox
    Friend WithEvents TxtCntMed As System.Windows.Forms.TextBox
    Friend WithEvents DGV1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnAnalysi As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtAnalCnt As System.Windows.Forms.TextBox
    Friend WithEvents BtnBiblio As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtRmdy As System.Windows.Forms.TextBox
    Friend WithEvents BtnAddDrug As System.Windows.Forms.Button
End Class
