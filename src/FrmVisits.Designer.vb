<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmVisits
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmVisits))
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtFName = New System.Windows.Forms.TextBox()
        Me.TxtLName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnSxolia = New System.Windows.Forms.Button()
        Me.TxtSxolio = New System.Windows.Forms.TextBox()
        Me.BtnDel = New System.Windows.Forms.Button()
        Me.BtnUpDt = New System.Windows.Forms.Button()
        Me.BtnIns = New System.Windows.Forms.Button()
        Me.BtnExit = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LstVisits = New System.Windows.Forms.ListBox()
        Me.TxtVstCnt = New System.Windows.Forms.TextBox()
        Me.LstPrescription = New System.Windows.Forms.ListBox()
        Me.LstSymptoms = New System.Windows.Forms.ListBox()
        Me.BtnAddPrsc = New System.Windows.Forms.Button()
        Me.BtnAddSmptm = New System.Windows.Forms.Button()
        Me.TxtDate = New System.Windows.Forms.TextBox()
        Me.BtnSubPrsc = New System.Windows.Forms.Button()
        Me.BtnSubSmptm = New System.Windows.Forms.Button()
        Me.TxtCntSmpt = New System.Windows.Forms.TextBox()
        Me.TxtCntPrsc = New System.Windows.Forms.TextBox()
        Me.BtnCnsl = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnStorVisit = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'TxtFName
        '
        resources.ApplyResources(Me.TxtFName, "TxtFName")
        Me.TxtFName.Name = "TxtFName"
        '
        'TxtLName
        '
        resources.ApplyResources(Me.TxtLName, "TxtLName")
        Me.TxtLName.Name = "TxtLName"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'BtnSxolia
        '
        Me.BtnSxolia.BackColor = System.Drawing.Color.MediumAquamarine
        resources.ApplyResources(Me.BtnSxolia, "BtnSxolia")
        Me.BtnSxolia.ForeColor = System.Drawing.Color.Black
        Me.BtnSxolia.Name = "BtnSxolia"
        Me.ToolTip1.SetToolTip(Me.BtnSxolia, resources.GetString("BtnSxolia.ToolTip"))
        Me.BtnSxolia.UseVisualStyleBackColor = False
        '
        'TxtSxolio
        '
        Me.TxtSxolio.AcceptsReturn = True
        resources.ApplyResources(Me.TxtSxolio, "TxtSxolio")
        Me.TxtSxolio.Name = "TxtSxolio"
        '
        'BtnDel
        '
        resources.ApplyResources(Me.BtnDel, "BtnDel")
        Me.BtnDel.ForeColor = System.Drawing.Color.Black
        Me.BtnDel.Name = "BtnDel"
        Me.ToolTip1.SetToolTip(Me.BtnDel, resources.GetString("BtnDel.ToolTip"))
        Me.BtnDel.UseVisualStyleBackColor = True
        '
        'BtnUpDt
        '
        resources.ApplyResources(Me.BtnUpDt, "BtnUpDt")
        Me.BtnUpDt.ForeColor = System.Drawing.Color.Black
        Me.BtnUpDt.Name = "BtnUpDt"
        Me.ToolTip1.SetToolTip(Me.BtnUpDt, resources.GetString("BtnUpDt.ToolTip"))
        Me.BtnUpDt.UseVisualStyleBackColor = True
        '
        'BtnIns
        '
        resources.ApplyResources(Me.BtnIns, "BtnIns")
        Me.BtnIns.ForeColor = System.Drawing.Color.Black
        Me.BtnIns.Name = "BtnIns"
        Me.ToolTip1.SetToolTip(Me.BtnIns, resources.GetString("BtnIns.ToolTip"))
        Me.BtnIns.UseVisualStyleBackColor = True
        '
        'BtnExit
        '
        resources.ApplyResources(Me.BtnExit, "BtnExit")
        Me.BtnExit.ForeColor = System.Drawing.Color.Black
        Me.BtnExit.Name = "BtnExit"
        Me.ToolTip1.SetToolTip(Me.BtnExit, resources.GetString("BtnExit.ToolTip"))
        Me.BtnExit.UseVisualStyleBackColor = True
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'LstVisits
        '
        Me.LstVisits.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LstVisits.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.LstVisits, "LstVisits")
        Me.LstVisits.FormattingEnabled = True
        Me.LstVisits.Name = "LstVisits"
        '
        'TxtVstCnt
        '
        resources.ApplyResources(Me.TxtVstCnt, "TxtVstCnt")
        Me.TxtVstCnt.Name = "TxtVstCnt"
        Me.TxtVstCnt.ReadOnly = True
        '
        'LstPrescription
        '
        Me.LstPrescription.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LstPrescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.LstPrescription, "LstPrescription")
        Me.LstPrescription.FormattingEnabled = True
        Me.LstPrescription.Name = "LstPrescription"
        Me.LstPrescription.Sorted = True
        '
        'LstSymptoms
        '
        Me.LstSymptoms.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LstSymptoms.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.LstSymptoms, "LstSymptoms")
        Me.LstSymptoms.FormattingEnabled = True
        Me.LstSymptoms.Name = "LstSymptoms"
        Me.LstSymptoms.Sorted = True
        '
        'BtnAddPrsc
        '
        Me.BtnAddPrsc.BackColor = System.Drawing.Color.MediumAquamarine
        resources.ApplyResources(Me.BtnAddPrsc, "BtnAddPrsc")
        Me.BtnAddPrsc.ForeColor = System.Drawing.Color.Black
        Me.BtnAddPrsc.Name = "BtnAddPrsc"
        Me.ToolTip1.SetToolTip(Me.BtnAddPrsc, resources.GetString("BtnAddPrsc.ToolTip"))
        Me.BtnAddPrsc.UseVisualStyleBackColor = False
        '
        'BtnAddSmptm
        '
        Me.BtnAddSmptm.BackColor = System.Drawing.Color.MediumAquamarine
        resources.ApplyResources(Me.BtnAddSmptm, "BtnAddSmptm")
        Me.BtnAddSmptm.ForeColor = System.Drawing.Color.Black
        Me.BtnAddSmptm.Name = "BtnAddSmptm"
        Me.ToolTip1.SetToolTip(Me.BtnAddSmptm, resources.GetString("BtnAddSmptm.ToolTip"))
        Me.BtnAddSmptm.UseVisualStyleBackColor = False
        '
        'TxtDate
        '
        resources.ApplyResources(Me.TxtDate, "TxtDate")
        Me.TxtDate.Name = "TxtDate"
        Me.TxtDate.ReadOnly = True
        '
        'BtnSubPrsc
        '
        Me.BtnSubPrsc.BackColor = System.Drawing.Color.Tomato
        resources.ApplyResources(Me.BtnSubPrsc, "BtnSubPrsc")
        Me.BtnSubPrsc.ForeColor = System.Drawing.Color.Black
        Me.BtnSubPrsc.Name = "BtnSubPrsc"
        Me.ToolTip1.SetToolTip(Me.BtnSubPrsc, resources.GetString("BtnSubPrsc.ToolTip"))
        Me.BtnSubPrsc.UseVisualStyleBackColor = False
        '
        'BtnSubSmptm
        '
        Me.BtnSubSmptm.BackColor = System.Drawing.Color.Tomato
        resources.ApplyResources(Me.BtnSubSmptm, "BtnSubSmptm")
        Me.BtnSubSmptm.ForeColor = System.Drawing.Color.Black
        Me.BtnSubSmptm.Name = "BtnSubSmptm"
        Me.ToolTip1.SetToolTip(Me.BtnSubSmptm, resources.GetString("BtnSubSmptm.ToolTip"))
        Me.BtnSubSmptm.UseVisualStyleBackColor = False
        '
        'TxtCntSmpt
        '
        resources.ApplyResources(Me.TxtCntSmpt, "TxtCntSmpt")
        Me.TxtCntSmpt.Name = "TxtCntSmpt"
        Me.TxtCntSmpt.ReadOnly = True
        '
        'TxtCntPrsc
        '
        resources.ApplyResources(Me.TxtCntPrsc, "TxtCntPrsc")
        Me.TxtCntPrsc.Name = "TxtCntPrsc"
        Me.TxtCntPrsc.ReadOnly = True
        '
        'BtnCnsl
        '
        resources.ApplyResources(Me.BtnCnsl, "BtnCnsl")
        Me.BtnCnsl.ForeColor = System.Drawing.Color.Black
        Me.BtnCnsl.Name = "BtnCnsl"
        Me.ToolTip1.SetToolTip(Me.BtnCnsl, resources.GetString("BtnCnsl.ToolTip"))
        Me.BtnCnsl.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Επισκέψεις"
        '
        'BtnStorVisit
        '
        resources.ApplyResources(Me.BtnStorVisit, "BtnStorVisit")
        Me.BtnStorVisit.Name = "BtnStorVisit"
        Me.ToolTip1.SetToolTip(Me.BtnStorVisit, resources.GetString("BtnStorVisit.ToolTip"))
        Me.BtnStorVisit.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'FrmVisits
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BtnStorVisit)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtnCnsl)
        Me.Controls.Add(Me.TxtCntPrsc)
        Me.Controls.Add(Me.TxtCntSmpt)
        Me.Controls.Add(Me.BtnSubSmptm)
        Me.Controls.Add(Me.BtnSubPrsc)
        Me.Controls.Add(Me.TxtDate)
        Me.Controls.Add(Me.BtnAddSmptm)
        Me.Controls.Add(Me.BtnAddPrsc)
        Me.Controls.Add(Me.LstSymptoms)
        Me.Controls.Add(Me.LstPrescription)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.LstVisits)
        Me.Controls.Add(Me.TxtVstCnt)
        Me.Controls.Add(Me.BtnDel)
        Me.Controls.Add(Me.BtnUpDt)
        Me.Controls.Add(Me.BtnIns)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.BtnSxolia)
        Me.Controls.Add(Me.TxtSxolio)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TxtFName)
        Me.Controls.Add(Me.TxtLName)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FrmVisits"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtFName As System.Windows.Forms.TextBox
    Friend WithEvents TxtLName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnSxolia As System.Windows.Forms.Button
    Friend WithEvents TxtSxolio As System.Windows.Forms.TextBox
    Friend WithEvents BtnDel As System.Windows.Forms.Button
    Friend WithEvents BtnUpDt As System.Windows.Forms.Button
    Friend WithEvents BtnIns As System.Windows.Forms.Button
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LstVisits As System.Windows.Forms.ListBox
    Friend WithEvents TxtVstCnt As System.Windows.Forms.TextBox
    Friend WithEvents LstPrescription As System.Windows.Forms.ListBox
    Friend WithEvents LstSymptoms As System.Windows.Forms.ListBox
    Friend WithEvents BtnAddPrsc As System.Windows.Forms.Button
    Friend WithEvents BtnAddSmptm As System.Windows.Forms.Button
    Friend WithEvents TxtDate As System.Windows.Forms.TextBox
    Friend WithEvents BtnSubPrsc As System.Windows.Forms.Button
    Friend WithEvents BtnSubSmptm As System.Windows.Forms.Button
    Friend WithEvents TxtCntSmpt As System.Windows.Forms.TextBox
    Friend WithEvents TxtCntPrsc As System.Windows.Forms.TextBox
    Friend WithEvents BtnCnsl As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BtnStorVisit As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
