<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRmdyDoc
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
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRmdyDoc))
    Me.RTxtDoc = New System.Windows.Forms.RichTextBox
    Me.LstTitles = New System.Windows.Forms.ListBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.TxtCount = New System.Windows.Forms.TextBox
    Me.BtnRdDoc = New System.Windows.Forms.Button
    Me.BtnExit = New System.Windows.Forms.Button
    Me.Label3 = New System.Windows.Forms.Label
    Me.TxtSite = New System.Windows.Forms.TextBox
    Me.TxtRmdy = New System.Windows.Forms.TextBox
    Me.LstWrters = New System.Windows.Forms.ListBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.BtnFindDocs = New System.Windows.Forms.Button
    Me.Label4 = New System.Windows.Forms.Label
    Me.Label5 = New System.Windows.Forms.Label
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.BtnSelect = New System.Windows.Forms.Button
    Me.Label6 = New System.Windows.Forms.Label
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.TxtRmdy2 = New System.Windows.Forms.TextBox
    Me.RBtnBgn = New System.Windows.Forms.RadioButton
    Me.RBtnInto = New System.Windows.Forms.RadioButton
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'RTxtDoc
    '
    resources.ApplyResources(Me.RTxtDoc, "RTxtDoc")
    Me.RTxtDoc.Name = "RTxtDoc"
    Me.RTxtDoc.ReadOnly = True
    Me.RTxtDoc.ShortcutsEnabled = False
    Me.ToolTip1.SetToolTip(Me.RTxtDoc, resources.GetString("RTxtDoc.ToolTip"))
    '
    'LstTitles
    '
    resources.ApplyResources(Me.LstTitles, "LstTitles")
    Me.LstTitles.BackColor = System.Drawing.Color.Moccasin
    Me.LstTitles.FormattingEnabled = True
    Me.LstTitles.Name = "LstTitles"
    Me.LstTitles.Sorted = True
    Me.ToolTip1.SetToolTip(Me.LstTitles, resources.GetString("LstTitles.ToolTip"))
    '
    'Label1
    '
    resources.ApplyResources(Me.Label1, "Label1")
    Me.Label1.Name = "Label1"
    Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
    '
    'TxtCount
    '
    resources.ApplyResources(Me.TxtCount, "TxtCount")
    Me.TxtCount.Name = "TxtCount"
    Me.TxtCount.ReadOnly = True
    Me.ToolTip1.SetToolTip(Me.TxtCount, resources.GetString("TxtCount.ToolTip"))
    '
    'BtnRdDoc
    '
    resources.ApplyResources(Me.BtnRdDoc, "BtnRdDoc")
    Me.BtnRdDoc.Name = "BtnRdDoc"
    Me.ToolTip1.SetToolTip(Me.BtnRdDoc, resources.GetString("BtnRdDoc.ToolTip"))
    Me.BtnRdDoc.UseVisualStyleBackColor = True
    '
    'BtnExit
    '
    resources.ApplyResources(Me.BtnExit, "BtnExit")
    Me.BtnExit.Name = "BtnExit"
    Me.ToolTip1.SetToolTip(Me.BtnExit, resources.GetString("BtnExit.ToolTip"))
    Me.BtnExit.UseVisualStyleBackColor = True
    '
    'Label3
    '
    resources.ApplyResources(Me.Label3, "Label3")
    Me.Label3.Name = "Label3"
    Me.ToolTip1.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
    '
    'TxtSite
    '
    resources.ApplyResources(Me.TxtSite, "TxtSite")
    Me.TxtSite.Name = "TxtSite"
    Me.TxtSite.ReadOnly = True
    Me.ToolTip1.SetToolTip(Me.TxtSite, resources.GetString("TxtSite.ToolTip"))
    '
    'TxtRmdy
    '
    resources.ApplyResources(Me.TxtRmdy, "TxtRmdy")
    Me.TxtRmdy.Name = "TxtRmdy"
    Me.ToolTip1.SetToolTip(Me.TxtRmdy, resources.GetString("TxtRmdy.ToolTip"))
    '
    'LstWrters
    '
    resources.ApplyResources(Me.LstWrters, "LstWrters")
    Me.LstWrters.BackColor = System.Drawing.Color.Moccasin
    Me.LstWrters.FormattingEnabled = True
    Me.LstWrters.Name = "LstWrters"
    Me.ToolTip1.SetToolTip(Me.LstWrters, resources.GetString("LstWrters.ToolTip"))
    '
    'Label2
    '
    resources.ApplyResources(Me.Label2, "Label2")
    Me.Label2.Name = "Label2"
    Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
    '
    'BtnFindDocs
    '
    resources.ApplyResources(Me.BtnFindDocs, "BtnFindDocs")
    Me.BtnFindDocs.Name = "BtnFindDocs"
    Me.ToolTip1.SetToolTip(Me.BtnFindDocs, resources.GetString("BtnFindDocs.ToolTip"))
    Me.BtnFindDocs.UseVisualStyleBackColor = True
    '
    'Label4
    '
    resources.ApplyResources(Me.Label4, "Label4")
    Me.Label4.Name = "Label4"
    Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
    '
    'Label5
    '
    resources.ApplyResources(Me.Label5, "Label5")
    Me.Label5.Name = "Label5"
    Me.ToolTip1.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
    Me.ToolTip1.IsBalloon = True
    Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
    Me.ToolTip1.ToolTipTitle = "Ευρετήριο Βιβλιογραφίας"
    '
    'BtnSelect
    '
    resources.ApplyResources(Me.BtnSelect, "BtnSelect")
    Me.BtnSelect.Name = "BtnSelect"
    Me.ToolTip1.SetToolTip(Me.BtnSelect, resources.GetString("BtnSelect.ToolTip"))
    Me.BtnSelect.UseVisualStyleBackColor = True
    '
    'Label6
    '
    resources.ApplyResources(Me.Label6, "Label6")
    Me.Label6.Name = "Label6"
    Me.ToolTip1.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
    '
    'GroupBox1
    '
    resources.ApplyResources(Me.GroupBox1, "GroupBox1")
    Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
    Me.GroupBox1.Controls.Add(Me.TxtRmdy2)
    Me.GroupBox1.Controls.Add(Me.BtnSelect)
    Me.GroupBox1.Controls.Add(Me.RBtnBgn)
    Me.GroupBox1.Controls.Add(Me.RBtnInto)
    Me.GroupBox1.ForeColor = System.Drawing.Color.Blue
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.TabStop = False
    Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
    '
    'TxtRmdy2
    '
    resources.ApplyResources(Me.TxtRmdy2, "TxtRmdy2")
    Me.TxtRmdy2.Name = "TxtRmdy2"
    Me.TxtRmdy2.ReadOnly = True
    Me.TxtRmdy2.TabStop = False
    Me.ToolTip1.SetToolTip(Me.TxtRmdy2, resources.GetString("TxtRmdy2.ToolTip"))
    '
    'RBtnBgn
    '
    resources.ApplyResources(Me.RBtnBgn, "RBtnBgn")
    Me.RBtnBgn.ForeColor = System.Drawing.Color.Black
    Me.RBtnBgn.Name = "RBtnBgn"
    Me.RBtnBgn.TabStop = True
    Me.ToolTip1.SetToolTip(Me.RBtnBgn, resources.GetString("RBtnBgn.ToolTip"))
    Me.RBtnBgn.UseVisualStyleBackColor = True
    '
    'RBtnInto
    '
    resources.ApplyResources(Me.RBtnInto, "RBtnInto")
    Me.RBtnInto.ForeColor = System.Drawing.Color.Black
    Me.RBtnInto.Name = "RBtnInto"
    Me.RBtnInto.TabStop = True
    Me.ToolTip1.SetToolTip(Me.RBtnInto, resources.GetString("RBtnInto.ToolTip"))
    Me.RBtnInto.UseVisualStyleBackColor = True
    '
    'FrmRmdyDoc
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.BtnFindDocs)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.LstWrters)
    Me.Controls.Add(Me.TxtRmdy)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.TxtSite)
    Me.Controls.Add(Me.BtnRdDoc)
    Me.Controls.Add(Me.BtnExit)
    Me.Controls.Add(Me.LstTitles)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.TxtCount)
    Me.Controls.Add(Me.RTxtDoc)
    Me.Name = "FrmRmdyDoc"
    Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents RTxtDoc As System.Windows.Forms.RichTextBox
  Friend WithEvents LstTitles As System.Windows.Forms.ListBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents TxtCount As System.Windows.Forms.TextBox
  Friend WithEvents BtnRdDoc As System.Windows.Forms.Button
  Friend WithEvents BtnExit As System.Windows.Forms.Button
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents TxtSite As System.Windows.Forms.TextBox
  Friend WithEvents TxtRmdy As System.Windows.Forms.TextBox
  Friend WithEvents LstWrters As System.Windows.Forms.ListBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents BtnFindDocs As System.Windows.Forms.Button
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents TxtRmdy2 As System.Windows.Forms.TextBox
  Friend WithEvents BtnSelect As System.Windows.Forms.Button
  Friend WithEvents RBtnBgn As System.Windows.Forms.RadioButton
  Friend WithEvents RBtnInto As System.Windows.Forms.RadioButton
End Class
