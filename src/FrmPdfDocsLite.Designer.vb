<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPdfDocsLite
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPdfDocsLite))
        Me.BtnExit = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtSite = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtCount = New System.Windows.Forms.TextBox
        Me.BtnTitles = New System.Windows.Forms.Button
        Me.LstTitles = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnAutoRead = New System.Windows.Forms.Button
        Me.TxtBxSearch = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.LblWait = New System.Windows.Forms.Label
        Me.BtnGoToPage = New System.Windows.Forms.Button
        Me.TxtGotoPage = New System.Windows.Forms.TextBox
        Me.BtnLastPage = New System.Windows.Forms.Button
        Me.TxtAllTitles = New System.Windows.Forms.TextBox
        Me.BtnFirstPage = New System.Windows.Forms.Button
        Me.BtnNextPage = New System.Windows.Forms.Button
        Me.BtnPageBfr = New System.Windows.Forms.Button
        Me.TxtPageNum = New System.Windows.Forms.TextBox
        Me.TxtBxTitle = New System.Windows.Forms.TextBox
        Me.PrgrBar = New System.Windows.Forms.ProgressBar
        Me.PictureBoxMatMed = New System.Windows.Forms.PictureBox
        Me.RtxtBxPromot = New System.Windows.Forms.RichTextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PictureBoxMatMed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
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
        'BtnTitles
        '
        resources.ApplyResources(Me.BtnTitles, "BtnTitles")
        Me.BtnTitles.Name = "BtnTitles"
        Me.ToolTip1.SetToolTip(Me.BtnTitles, resources.GetString("BtnTitles.ToolTip"))
        Me.BtnTitles.UseVisualStyleBackColor = True
        '
        'LstTitles
        '
        resources.ApplyResources(Me.LstTitles, "LstTitles")
        Me.LstTitles.BackColor = System.Drawing.Color.Moccasin
        Me.LstTitles.FormattingEnabled = True
        Me.LstTitles.Name = "LstTitles"
        Me.ToolTip1.SetToolTip(Me.LstTitles, resources.GetString("LstTitles.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Name = "Label2"
        Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.ToolTip1.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Βιβλιογραφία"
        '
        'BtnAutoRead
        '
        resources.ApplyResources(Me.BtnAutoRead, "BtnAutoRead")
        Me.BtnAutoRead.Name = "BtnAutoRead"
        Me.ToolTip1.SetToolTip(Me.BtnAutoRead, resources.GetString("BtnAutoRead.ToolTip"))
        Me.BtnAutoRead.UseVisualStyleBackColor = True
        '
        'TxtBxSearch
        '
        resources.ApplyResources(Me.TxtBxSearch, "TxtBxSearch")
        Me.TxtBxSearch.Name = "TxtBxSearch"
        Me.ToolTip1.SetToolTip(Me.TxtBxSearch, resources.GetString("TxtBxSearch.ToolTip"))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        Me.ToolTip1.SetToolTip(Me.Label7, resources.GetString("Label7.ToolTip"))
        '
        'LblWait
        '
        resources.ApplyResources(Me.LblWait, "LblWait")
        Me.LblWait.Name = "LblWait"
        Me.ToolTip1.SetToolTip(Me.LblWait, resources.GetString("LblWait.ToolTip"))
        '
        'BtnGoToPage
        '
        resources.ApplyResources(Me.BtnGoToPage, "BtnGoToPage")
        Me.BtnGoToPage.Name = "BtnGoToPage"
        Me.ToolTip1.SetToolTip(Me.BtnGoToPage, resources.GetString("BtnGoToPage.ToolTip"))
        Me.BtnGoToPage.UseVisualStyleBackColor = True
        '
        'TxtGotoPage
        '
        resources.ApplyResources(Me.TxtGotoPage, "TxtGotoPage")
        Me.TxtGotoPage.ForeColor = System.Drawing.Color.Blue
        Me.TxtGotoPage.Name = "TxtGotoPage"
        Me.ToolTip1.SetToolTip(Me.TxtGotoPage, resources.GetString("TxtGotoPage.ToolTip"))
        '
        'BtnLastPage
        '
        resources.ApplyResources(Me.BtnLastPage, "BtnLastPage")
        Me.BtnLastPage.Name = "BtnLastPage"
        Me.ToolTip1.SetToolTip(Me.BtnLastPage, resources.GetString("BtnLastPage.ToolTip"))
        Me.BtnLastPage.UseVisualStyleBackColor = True
        '
        'TxtAllTitles
        '
        resources.ApplyResources(Me.TxtAllTitles, "TxtAllTitles")
        Me.TxtAllTitles.ForeColor = System.Drawing.Color.Blue
        Me.TxtAllTitles.Name = "TxtAllTitles"
        Me.TxtAllTitles.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.TxtAllTitles, resources.GetString("TxtAllTitles.ToolTip"))
        '
        'BtnFirstPage
        '
        resources.ApplyResources(Me.BtnFirstPage, "BtnFirstPage")
        Me.BtnFirstPage.Name = "BtnFirstPage"
        Me.ToolTip1.SetToolTip(Me.BtnFirstPage, resources.GetString("BtnFirstPage.ToolTip"))
        Me.BtnFirstPage.UseVisualStyleBackColor = True
        '
        'BtnNextPage
        '
        resources.ApplyResources(Me.BtnNextPage, "BtnNextPage")
        Me.BtnNextPage.Name = "BtnNextPage"
        Me.ToolTip1.SetToolTip(Me.BtnNextPage, resources.GetString("BtnNextPage.ToolTip"))
        Me.BtnNextPage.UseVisualStyleBackColor = True
        '
        'BtnPageBfr
        '
        resources.ApplyResources(Me.BtnPageBfr, "BtnPageBfr")
        Me.BtnPageBfr.Name = "BtnPageBfr"
        Me.ToolTip1.SetToolTip(Me.BtnPageBfr, resources.GetString("BtnPageBfr.ToolTip"))
        Me.BtnPageBfr.UseVisualStyleBackColor = True
        '
        'TxtPageNum
        '
        resources.ApplyResources(Me.TxtPageNum, "TxtPageNum")
        Me.TxtPageNum.ForeColor = System.Drawing.Color.Blue
        Me.TxtPageNum.Name = "TxtPageNum"
        Me.TxtPageNum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.TxtPageNum, resources.GetString("TxtPageNum.ToolTip"))
        '
        'TxtBxTitle
        '
        resources.ApplyResources(Me.TxtBxTitle, "TxtBxTitle")
        Me.TxtBxTitle.Name = "TxtBxTitle"
        Me.TxtBxTitle.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.TxtBxTitle, resources.GetString("TxtBxTitle.ToolTip"))
        '
        'PrgrBar
        '
        resources.ApplyResources(Me.PrgrBar, "PrgrBar")
        Me.PrgrBar.MarqueeAnimationSpeed = 0
        Me.PrgrBar.Maximum = 60
        Me.PrgrBar.Name = "PrgrBar"
        Me.PrgrBar.Step = 1
        Me.ToolTip1.SetToolTip(Me.PrgrBar, resources.GetString("PrgrBar.ToolTip"))
        '
        'PictureBoxMatMed
        '
        resources.ApplyResources(Me.PictureBoxMatMed, "PictureBoxMatMed")
        Me.PictureBoxMatMed.Image = My.Resources.Resources.MateriaMedica
        Me.PictureBoxMatMed.Name = "PictureBoxMatMed"
        Me.PictureBoxMatMed.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxMatMed, resources.GetString("PictureBoxMatMed.ToolTip"))
        '
        'RtxtBxPromot
        '
        resources.ApplyResources(Me.RtxtBxPromot, "RtxtBxPromot")
        Me.RtxtBxPromot.Name = "RtxtBxPromot"
        Me.RtxtBxPromot.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.RtxtBxPromot, resources.GetString("RtxtBxPromot.ToolTip"))
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.BtnGoToPage)
        Me.GroupBox1.Controls.Add(Me.TxtGotoPage)
        Me.GroupBox1.Controls.Add(Me.BtnLastPage)
        Me.GroupBox1.Controls.Add(Me.TxtAllTitles)
        Me.GroupBox1.Controls.Add(Me.BtnFirstPage)
        Me.GroupBox1.Controls.Add(Me.BtnNextPage)
        Me.GroupBox1.Controls.Add(Me.BtnPageBfr)
        Me.GroupBox1.Controls.Add(Me.TxtPageNum)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'FrmPdfDocsLite
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.RtxtBxPromot)
        Me.Controls.Add(Me.LblWait)
        Me.Controls.Add(Me.PictureBoxMatMed)
        Me.Controls.Add(Me.PrgrBar)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.BtnAutoRead)
        Me.Controls.Add(Me.TxtBxSearch)
        Me.Controls.Add(Me.TxtBxTitle)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LstTitles)
        Me.Controls.Add(Me.BtnTitles)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtCount)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtSite)
        Me.Controls.Add(Me.BtnExit)
        Me.Name = "FrmPdfDocsLite"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        CType(Me.PictureBoxMatMed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtSite As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCount As System.Windows.Forms.TextBox
    Friend WithEvents BtnTitles As System.Windows.Forms.Button
    Friend WithEvents LstTitles As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TxtBxTitle As System.Windows.Forms.TextBox
    Friend WithEvents TxtBxSearch As System.Windows.Forms.TextBox
    Friend WithEvents BtnAutoRead As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PrgrBar As System.Windows.Forms.ProgressBar
    Friend WithEvents PictureBoxMatMed As System.Windows.Forms.PictureBox
    Friend WithEvents LblWait As System.Windows.Forms.Label
    Friend WithEvents RtxtBxPromot As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnGoToPage As System.Windows.Forms.Button
    Friend WithEvents TxtGotoPage As System.Windows.Forms.TextBox
    Friend WithEvents BtnLastPage As System.Windows.Forms.Button
    Friend WithEvents TxtAllTitles As System.Windows.Forms.TextBox
    Friend WithEvents BtnFirstPage As System.Windows.Forms.Button
    Friend WithEvents BtnNextPage As System.Windows.Forms.Button
    Friend WithEvents BtnPageBfr As System.Windows.Forms.Button
    Friend WithEvents TxtPageNum As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
