<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPersons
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPersons))
        Me.ChkBxEnCrypt = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RBtn2 = New System.Windows.Forms.RadioButton()
        Me.RBtn1 = New System.Windows.Forms.RadioButton()
        Me.RBtn3 = New System.Windows.Forms.RadioButton()
        Me.BtnSxolia = New System.Windows.Forms.Button()
        Me.TxtSxolio = New System.Windows.Forms.TextBox()
        Me.TxtLastUpdate = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LstPersons = New System.Windows.Forms.ListBox()
        Me.BtnDel = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnUpDt = New System.Windows.Forms.Button()
        Me.BtnEpilogi = New System.Windows.Forms.Button()
        Me.TxtSlct = New System.Windows.Forms.TextBox()
        Me.TxtCnt = New System.Windows.Forms.TextBox()
        Me.RBtnFeMale = New System.Windows.Forms.RadioButton()
        Me.RBtnMale = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BtnIns = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmbDate = New System.Windows.Forms.ComboBox()
        Me.CmbMonth = New System.Windows.Forms.ComboBox()
        Me.CmbYear = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.BtnExit = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtHght = New System.Windows.Forms.TextBox()
        Me.TxtFName = New System.Windows.Forms.TextBox()
        Me.TxtWeight = New System.Windows.Forms.TextBox()
        Me.TxtLName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnVisits = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChkBxEnCrypt
        '
        resources.ApplyResources(Me.ChkBxEnCrypt, "ChkBxEnCrypt")
        Me.ChkBxEnCrypt.Name = "ChkBxEnCrypt"
        Me.ToolTip1.SetToolTip(Me.ChkBxEnCrypt, resources.GetString("ChkBxEnCrypt.ToolTip"))
        Me.ChkBxEnCrypt.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.RBtn2)
        Me.GroupBox1.Controls.Add(Me.RBtn1)
        Me.GroupBox1.Controls.Add(Me.RBtn3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'RBtn2
        '
        resources.ApplyResources(Me.RBtn2, "RBtn2")
        Me.RBtn2.Name = "RBtn2"
        Me.RBtn2.TabStop = True
        Me.ToolTip1.SetToolTip(Me.RBtn2, resources.GetString("RBtn2.ToolTip"))
        Me.RBtn2.UseVisualStyleBackColor = True
        '
        'RBtn1
        '
        resources.ApplyResources(Me.RBtn1, "RBtn1")
        Me.RBtn1.Name = "RBtn1"
        Me.RBtn1.TabStop = True
        Me.ToolTip1.SetToolTip(Me.RBtn1, resources.GetString("RBtn1.ToolTip"))
        Me.RBtn1.UseVisualStyleBackColor = True
        '
        'RBtn3
        '
        resources.ApplyResources(Me.RBtn3, "RBtn3")
        Me.RBtn3.Name = "RBtn3"
        Me.RBtn3.TabStop = True
        Me.ToolTip1.SetToolTip(Me.RBtn3, resources.GetString("RBtn3.ToolTip"))
        Me.RBtn3.UseVisualStyleBackColor = True
        '
        'BtnSxolia
        '
        resources.ApplyResources(Me.BtnSxolia, "BtnSxolia")
        Me.BtnSxolia.BackColor = System.Drawing.Color.MediumAquamarine
        Me.BtnSxolia.ForeColor = System.Drawing.Color.Black
        Me.BtnSxolia.Name = "BtnSxolia"
        Me.ToolTip1.SetToolTip(Me.BtnSxolia, resources.GetString("BtnSxolia.ToolTip"))
        Me.BtnSxolia.UseVisualStyleBackColor = False
        '
        'TxtSxolio
        '
        resources.ApplyResources(Me.TxtSxolio, "TxtSxolio")
        Me.TxtSxolio.Name = "TxtSxolio"
        Me.ToolTip1.SetToolTip(Me.TxtSxolio, resources.GetString("TxtSxolio.ToolTip"))
        '
        'TxtLastUpdate
        '
        resources.ApplyResources(Me.TxtLastUpdate, "TxtLastUpdate")
        Me.TxtLastUpdate.Name = "TxtLastUpdate"
        Me.TxtLastUpdate.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.TxtLastUpdate, resources.GetString("TxtLastUpdate.ToolTip"))
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        Me.ToolTip1.SetToolTip(Me.Label18, resources.GetString("Label18.ToolTip"))
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        Me.ToolTip1.SetToolTip(Me.Label13, resources.GetString("Label13.ToolTip"))
        '
        'LstPersons
        '
        resources.ApplyResources(Me.LstPersons, "LstPersons")
        Me.LstPersons.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LstPersons.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LstPersons.FormattingEnabled = True
        Me.LstPersons.Name = "LstPersons"
        Me.ToolTip1.SetToolTip(Me.LstPersons, resources.GetString("LstPersons.ToolTip"))
        '
        'BtnDel
        '
        resources.ApplyResources(Me.BtnDel, "BtnDel")
        Me.BtnDel.ForeColor = System.Drawing.Color.Black
        Me.BtnDel.Name = "BtnDel"
        Me.ToolTip1.SetToolTip(Me.BtnDel, resources.GetString("BtnDel.ToolTip"))
        Me.BtnDel.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        resources.ApplyResources(Me.BtnCancel, "BtnCancel")
        Me.BtnCancel.ForeColor = System.Drawing.Color.Black
        Me.BtnCancel.Name = "BtnCancel"
        Me.ToolTip1.SetToolTip(Me.BtnCancel, resources.GetString("BtnCancel.ToolTip"))
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnUpDt
        '
        resources.ApplyResources(Me.BtnUpDt, "BtnUpDt")
        Me.BtnUpDt.ForeColor = System.Drawing.Color.Black
        Me.BtnUpDt.Name = "BtnUpDt"
        Me.ToolTip1.SetToolTip(Me.BtnUpDt, resources.GetString("BtnUpDt.ToolTip"))
        Me.BtnUpDt.UseVisualStyleBackColor = True
        '
        'BtnEpilogi
        '
        resources.ApplyResources(Me.BtnEpilogi, "BtnEpilogi")
        Me.BtnEpilogi.BackColor = System.Drawing.Color.Tomato
        Me.BtnEpilogi.ForeColor = System.Drawing.Color.Black
        Me.BtnEpilogi.Name = "BtnEpilogi"
        Me.ToolTip1.SetToolTip(Me.BtnEpilogi, resources.GetString("BtnEpilogi.ToolTip"))
        Me.BtnEpilogi.UseVisualStyleBackColor = False
        '
        'TxtSlct
        '
        resources.ApplyResources(Me.TxtSlct, "TxtSlct")
        Me.TxtSlct.Name = "TxtSlct"
        Me.ToolTip1.SetToolTip(Me.TxtSlct, resources.GetString("TxtSlct.ToolTip"))
        '
        'TxtCnt
        '
        resources.ApplyResources(Me.TxtCnt, "TxtCnt")
        Me.TxtCnt.Name = "TxtCnt"
        Me.TxtCnt.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.TxtCnt, resources.GetString("TxtCnt.ToolTip"))
        '
        'RBtnFeMale
        '
        resources.ApplyResources(Me.RBtnFeMale, "RBtnFeMale")
        Me.RBtnFeMale.Name = "RBtnFeMale"
        Me.RBtnFeMale.TabStop = True
        Me.ToolTip1.SetToolTip(Me.RBtnFeMale, resources.GetString("RBtnFeMale.ToolTip"))
        Me.RBtnFeMale.UseVisualStyleBackColor = True
        '
        'RBtnMale
        '
        resources.ApplyResources(Me.RBtnMale, "RBtnMale")
        Me.RBtnMale.Name = "RBtnMale"
        Me.RBtnMale.TabStop = True
        Me.ToolTip1.SetToolTip(Me.RBtnMale, resources.GetString("RBtnMale.ToolTip"))
        Me.RBtnMale.UseVisualStyleBackColor = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.ToolTip1.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'BtnIns
        '
        resources.ApplyResources(Me.BtnIns, "BtnIns")
        Me.BtnIns.ForeColor = System.Drawing.Color.Black
        Me.BtnIns.Name = "BtnIns"
        Me.ToolTip1.SetToolTip(Me.BtnIns, resources.GetString("BtnIns.ToolTip"))
        Me.BtnIns.UseVisualStyleBackColor = True
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        Me.ToolTip1.SetToolTip(Me.Label11, resources.GetString("Label11.ToolTip"))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        Me.ToolTip1.SetToolTip(Me.Label10, resources.GetString("Label10.ToolTip"))
        '
        'CmbDate
        '
        resources.ApplyResources(Me.CmbDate, "CmbDate")
        Me.CmbDate.FormattingEnabled = True
        Me.CmbDate.Name = "CmbDate"
        Me.ToolTip1.SetToolTip(Me.CmbDate, resources.GetString("CmbDate.ToolTip"))
        '
        'CmbMonth
        '
        resources.ApplyResources(Me.CmbMonth, "CmbMonth")
        Me.CmbMonth.FormattingEnabled = True
        Me.CmbMonth.Name = "CmbMonth"
        Me.ToolTip1.SetToolTip(Me.CmbMonth, resources.GetString("CmbMonth.ToolTip"))
        '
        'CmbYear
        '
        resources.ApplyResources(Me.CmbYear, "CmbYear")
        Me.CmbYear.FormattingEnabled = True
        Me.CmbYear.Name = "CmbYear"
        Me.ToolTip1.SetToolTip(Me.CmbYear, resources.GetString("CmbYear.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.ToolTip1.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'BtnExit
        '
        resources.ApplyResources(Me.BtnExit, "BtnExit")
        Me.BtnExit.ForeColor = System.Drawing.Color.Black
        Me.BtnExit.Name = "BtnExit"
        Me.ToolTip1.SetToolTip(Me.BtnExit, resources.GetString("BtnExit.ToolTip"))
        Me.BtnExit.UseVisualStyleBackColor = True
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        Me.ToolTip1.SetToolTip(Me.Label17, resources.GetString("Label17.ToolTip"))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        Me.ToolTip1.SetToolTip(Me.Label16, resources.GetString("Label16.ToolTip"))
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        Me.ToolTip1.SetToolTip(Me.Label15, resources.GetString("Label15.ToolTip"))
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        Me.ToolTip1.SetToolTip(Me.Label14, resources.GetString("Label14.ToolTip"))
        '
        'TxtHght
        '
        resources.ApplyResources(Me.TxtHght, "TxtHght")
        Me.TxtHght.Name = "TxtHght"
        Me.ToolTip1.SetToolTip(Me.TxtHght, resources.GetString("TxtHght.ToolTip"))
        '
        'TxtFName
        '
        resources.ApplyResources(Me.TxtFName, "TxtFName")
        Me.TxtFName.Name = "TxtFName"
        Me.ToolTip1.SetToolTip(Me.TxtFName, resources.GetString("TxtFName.ToolTip"))
        '
        'TxtWeight
        '
        resources.ApplyResources(Me.TxtWeight, "TxtWeight")
        Me.TxtWeight.Name = "TxtWeight"
        Me.ToolTip1.SetToolTip(Me.TxtWeight, resources.GetString("TxtWeight.ToolTip"))
        '
        'TxtLName
        '
        resources.ApplyResources(Me.TxtLName, "TxtLName")
        Me.TxtLName.Name = "TxtLName"
        Me.ToolTip1.SetToolTip(Me.TxtLName, resources.GetString("TxtLName.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'BtnVisits
        '
        resources.ApplyResources(Me.BtnVisits, "BtnVisits")
        Me.BtnVisits.ForeColor = System.Drawing.Color.Black
        Me.BtnVisits.Name = "BtnVisits"
        Me.ToolTip1.SetToolTip(Me.BtnVisits, resources.GetString("BtnVisits.ToolTip"))
        Me.BtnVisits.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Ασθενείς"
        '
        'FrmPersons
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BtnVisits)
        Me.Controls.Add(Me.ChkBxEnCrypt)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtnSxolia)
        Me.Controls.Add(Me.TxtSxolio)
        Me.Controls.Add(Me.TxtLastUpdate)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.LstPersons)
        Me.Controls.Add(Me.BtnDel)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnUpDt)
        Me.Controls.Add(Me.BtnEpilogi)
        Me.Controls.Add(Me.TxtSlct)
        Me.Controls.Add(Me.TxtCnt)
        Me.Controls.Add(Me.RBtnFeMale)
        Me.Controls.Add(Me.RBtnMale)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.BtnIns)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.CmbDate)
        Me.Controls.Add(Me.CmbMonth)
        Me.Controls.Add(Me.CmbYear)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TxtHght)
        Me.Controls.Add(Me.TxtFName)
        Me.Controls.Add(Me.TxtWeight)
        Me.Controls.Add(Me.TxtLName)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FrmPersons"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChkBxEnCrypt As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RBtn2 As System.Windows.Forms.RadioButton
    Friend WithEvents RBtn1 As System.Windows.Forms.RadioButton
    Friend WithEvents RBtn3 As System.Windows.Forms.RadioButton
    Friend WithEvents BtnSxolia As System.Windows.Forms.Button
    Friend WithEvents TxtSxolio As System.Windows.Forms.TextBox
    Friend WithEvents TxtLastUpdate As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LstPersons As System.Windows.Forms.ListBox
    Friend WithEvents BtnDel As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnUpDt As System.Windows.Forms.Button
    Friend WithEvents BtnEpilogi As System.Windows.Forms.Button
    Friend WithEvents TxtSlct As System.Windows.Forms.TextBox
    Friend WithEvents TxtCnt As System.Windows.Forms.TextBox
    Friend WithEvents RBtnFeMale As System.Windows.Forms.RadioButton
    Friend WithEvents RBtnMale As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BtnIns As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CmbDate As System.Windows.Forms.ComboBox
    Friend WithEvents CmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents CmbYear As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtHght As System.Windows.Forms.TextBox
    Friend WithEvents TxtFName As System.Windows.Forms.TextBox
    Friend WithEvents TxtWeight As System.Windows.Forms.TextBox
    Friend WithEvents TxtLName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnVisits As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
