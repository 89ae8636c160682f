<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OrgAnaLite_Menu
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OrgAnaLite_Menu))
        Me.GrpBxInfo = New System.Windows.Forms.GroupBox()
        Me.LblPasient = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblDT = New System.Windows.Forms.Label()
        Me.LblUser = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.MenuItem_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_14a = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_17_Suggestions = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_18_Info = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_18Lex = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem_19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_40 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_42 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_44 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_45 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_45Reg = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_45UpDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeyBox = New System.Windows.Forms.ToolStripTextBox()
        Me.MenuItem_46 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_47 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_50_GR = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_50_EN = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_105 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_106 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_107 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_110 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_24 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_70 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerStatus = New System.Windows.Forms.Timer(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GrpBxInfo.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpBxInfo
        '
        Me.GrpBxInfo.Controls.Add(Me.LblPasient)
        Me.GrpBxInfo.Controls.Add(Me.Label1)
        Me.GrpBxInfo.Controls.Add(Me.LblDT)
        Me.GrpBxInfo.Controls.Add(Me.LblUser)
        Me.GrpBxInfo.Controls.Add(Me.Label5)
        resources.ApplyResources(Me.GrpBxInfo, "GrpBxInfo")
        Me.GrpBxInfo.Name = "GrpBxInfo"
        Me.GrpBxInfo.TabStop = False
        '
        'LblPasient
        '
        resources.ApplyResources(Me.LblPasient, "LblPasient")
        Me.LblPasient.Name = "LblPasient"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'LblDT
        '
        resources.ApplyResources(Me.LblDT, "LblDT")
        Me.LblDT.Name = "LblDT"
        '
        'LblUser
        '
        resources.ApplyResources(Me.LblUser, "LblUser")
        Me.LblUser.Name = "LblUser"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_10, Me.MenuItem_40, Me.MenuItem_50, Me.MenuItem_100, Me.MenuItem_20, Me.MenuItem_70})
        resources.ApplyResources(Me.MenuStrip, "MenuStrip")
        Me.MenuStrip.Name = "MenuStrip"
        '
        'MenuItem_10
        '
        Me.MenuItem_10.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_14, Me.MenuItem_14a, Me.MenuItem_11, Me.MenuItem_16, Me.MenuItem_17_Suggestions, Me.MenuItem_18_Info, Me.MenuItem_18Lex, Me.ToolStripSeparator1, Me.MenuItem_19})
        resources.ApplyResources(Me.MenuItem_10, "MenuItem_10")
        Me.MenuItem_10.Name = "MenuItem_10"
        '
        'MenuItem_14
        '
        Me.MenuItem_14.Name = "MenuItem_14"
        resources.ApplyResources(Me.MenuItem_14, "MenuItem_14")
        '
        'MenuItem_14a
        '
        Me.MenuItem_14a.Name = "MenuItem_14a"
        resources.ApplyResources(Me.MenuItem_14a, "MenuItem_14a")
        '
        'MenuItem_11
        '
        Me.MenuItem_11.Name = "MenuItem_11"
        resources.ApplyResources(Me.MenuItem_11, "MenuItem_11")
        '
        'MenuItem_16
        '
        Me.MenuItem_16.Name = "MenuItem_16"
        resources.ApplyResources(Me.MenuItem_16, "MenuItem_16")
        '
        'MenuItem_17_Suggestions
        '
        Me.MenuItem_17_Suggestions.Name = "MenuItem_17_Suggestions"
        resources.ApplyResources(Me.MenuItem_17_Suggestions, "MenuItem_17_Suggestions")
        '
        'MenuItem_18_Info
        '
        Me.MenuItem_18_Info.Name = "MenuItem_18_Info"
        resources.ApplyResources(Me.MenuItem_18_Info, "MenuItem_18_Info")
        '
        'MenuItem_18Lex
        '
        Me.MenuItem_18Lex.Name = "MenuItem_18Lex"
        resources.ApplyResources(Me.MenuItem_18Lex, "MenuItem_18Lex")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'MenuItem_19
        '
        Me.MenuItem_19.Name = "MenuItem_19"
        resources.ApplyResources(Me.MenuItem_19, "MenuItem_19")
        '
        'MenuItem_40
        '
        Me.MenuItem_40.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_42, Me.MenuItem_44, Me.MenuItem_45, Me.MenuItem_45Reg, Me.MenuItem_45UpDate, Me.KeyBox, Me.MenuItem_46, Me.MenuItem_47})
        resources.ApplyResources(Me.MenuItem_40, "MenuItem_40")
        Me.MenuItem_40.Name = "MenuItem_40"
        '
        'MenuItem_42
        '
        Me.MenuItem_42.Name = "MenuItem_42"
        resources.ApplyResources(Me.MenuItem_42, "MenuItem_42")
        '
        'MenuItem_44
        '
        Me.MenuItem_44.Name = "MenuItem_44"
        resources.ApplyResources(Me.MenuItem_44, "MenuItem_44")
        '
        'MenuItem_45
        '
        Me.MenuItem_45.Name = "MenuItem_45"
        resources.ApplyResources(Me.MenuItem_45, "MenuItem_45")
        '
        'MenuItem_45Reg
        '
        Me.MenuItem_45Reg.Name = "MenuItem_45Reg"
        resources.ApplyResources(Me.MenuItem_45Reg, "MenuItem_45Reg")
        '
        'MenuItem_45UpDate
        '
        Me.MenuItem_45UpDate.Name = "MenuItem_45UpDate"
        resources.ApplyResources(Me.MenuItem_45UpDate, "MenuItem_45UpDate")
        '
        'KeyBox
        '
        resources.ApplyResources(Me.KeyBox, "KeyBox")
        Me.KeyBox.Name = "KeyBox"
        '
        'MenuItem_46
        '
        Me.MenuItem_46.Checked = True
        Me.MenuItem_46.CheckOnClick = True
        Me.MenuItem_46.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuItem_46.Name = "MenuItem_46"
        resources.ApplyResources(Me.MenuItem_46, "MenuItem_46")
        '
        'MenuItem_47
        '
        Me.MenuItem_47.Checked = True
        Me.MenuItem_47.CheckOnClick = True
        Me.MenuItem_47.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuItem_47.Name = "MenuItem_47"
        resources.ApplyResources(Me.MenuItem_47, "MenuItem_47")
        '
        'MenuItem_50
        '
        Me.MenuItem_50.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_50_GR, Me.MenuItem_50_EN})
        resources.ApplyResources(Me.MenuItem_50, "MenuItem_50")
        Me.MenuItem_50.Name = "MenuItem_50"
        '
        'MenuItem_50_GR
        '
        Me.MenuItem_50_GR.Name = "MenuItem_50_GR"
        resources.ApplyResources(Me.MenuItem_50_GR, "MenuItem_50_GR")
        '
        'MenuItem_50_EN
        '
        Me.MenuItem_50_EN.Name = "MenuItem_50_EN"
        resources.ApplyResources(Me.MenuItem_50_EN, "MenuItem_50_EN")
        '
        'MenuItem_100
        '
        Me.MenuItem_100.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_105, Me.MenuItem_106, Me.MenuItem_107, Me.MenuItem_110})
        resources.ApplyResources(Me.MenuItem_100, "MenuItem_100")
        Me.MenuItem_100.Name = "MenuItem_100"
        '
        'MenuItem_105
        '
        Me.MenuItem_105.Name = "MenuItem_105"
        resources.ApplyResources(Me.MenuItem_105, "MenuItem_105")
        '
        'MenuItem_106
        '
        Me.MenuItem_106.Name = "MenuItem_106"
        resources.ApplyResources(Me.MenuItem_106, "MenuItem_106")
        '
        'MenuItem_107
        '
        Me.MenuItem_107.Name = "MenuItem_107"
        resources.ApplyResources(Me.MenuItem_107, "MenuItem_107")
        '
        'MenuItem_110
        '
        Me.MenuItem_110.Name = "MenuItem_110"
        resources.ApplyResources(Me.MenuItem_110, "MenuItem_110")
        '
        'MenuItem_20
        '
        Me.MenuItem_20.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_22, Me.MenuItem_24})
        resources.ApplyResources(Me.MenuItem_20, "MenuItem_20")
        Me.MenuItem_20.Name = "MenuItem_20"
        '
        'MenuItem_22
        '
        resources.ApplyResources(Me.MenuItem_22, "MenuItem_22")
        Me.MenuItem_22.Name = "MenuItem_22"
        '
        'MenuItem_24
        '
        Me.MenuItem_24.Name = "MenuItem_24"
        resources.ApplyResources(Me.MenuItem_24, "MenuItem_24")
        '
        'MenuItem_70
        '
        resources.ApplyResources(Me.MenuItem_70, "MenuItem_70")
        Me.MenuItem_70.Name = "MenuItem_70"
        '
        'TimerStatus
        '
        Me.TimerStatus.Interval = 1000
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Name = "Label9"
        '
        'OrgAnaLite_Menu
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.GrpBxInfo)
        Me.IsMdiContainer = True
        Me.Name = "OrgAnaLite_Menu"
        Me.GrpBxInfo.ResumeLayout(False)
        Me.GrpBxInfo.PerformLayout()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GrpBxInfo As System.Windows.Forms.GroupBox
    Friend WithEvents LblDT As System.Windows.Forms.Label
    Friend WithEvents LblUser As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuItem_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem_19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_24 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_40 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_42 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_44 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_45 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_45Reg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_46 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_47 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_70 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_110 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TimerStatus As System.Windows.Forms.Timer
    Friend WithEvents LblPasient As System.Windows.Forms.Label
    Friend WithEvents MenuItem_14a As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_45UpDate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_18Lex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_105 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeyBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents MenuItem_50_GR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_50_EN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_107 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_18_Info As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_106 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_17_Suggestions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents MenuItem_16 As System.Windows.Forms.ToolStripMenuItem
End Class
