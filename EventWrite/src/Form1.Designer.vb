<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents SelectFileDLG As System.Windows.Forms.OpenFileDialog

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents SelTXT As System.Windows.Forms.TextBox
    Friend WithEvents CntLBL2 As System.Windows.Forms.Label
    Friend WithEvents CBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents EvtSelectionBTN As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents afailCB As System.Windows.Forms.CheckBox
    Friend WithEvents warnCB As System.Windows.Forms.CheckBox
    Friend WithEvents aokCB As System.Windows.Forms.CheckBox
    Friend WithEvents errCB As System.Windows.Forms.CheckBox
    Friend WithEvents infoCB As System.Windows.Forms.CheckBox
    Friend WithEvents allCB As System.Windows.Forms.CheckBox
    Friend WithEvents FileSelectBTN As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents DescendRB As System.Windows.Forms.RadioButton
    Friend WithEvents AscendRB As System.Windows.Forms.RadioButton
    Friend WithEvents InitTimer As System.Windows.Forms.Timer
    Friend WithEvents CurrentEvtLogCBox As System.Windows.Forms.ComboBox
    Friend WithEvents ListBox As System.Windows.Forms.ListBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents EvtList As AxQuadetro.AxMList
    Friend WithEvents ResultList As AxQuadetro.AxMList
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDLG As System.Windows.Forms.OpenFileDialog

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.SelectFileDLG = New System.Windows.Forms.OpenFileDialog
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.EvtSelectionBTN = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.DescendRB = New System.Windows.Forms.RadioButton
        Me.AscendRB = New System.Windows.Forms.RadioButton
        Me.afailCB = New System.Windows.Forms.CheckBox
        Me.warnCB = New System.Windows.Forms.CheckBox
        Me.aokCB = New System.Windows.Forms.CheckBox
        Me.errCB = New System.Windows.Forms.CheckBox
        Me.infoCB = New System.Windows.Forms.CheckBox
        Me.allCB = New System.Windows.Forms.CheckBox
        Me.FileSelectBTN = New System.Windows.Forms.Button
        Me.EvtList = New AxQuadetro.AxMList
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label4 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.SelTXT = New System.Windows.Forms.TextBox
        Me.CntLBL2 = New System.Windows.Forms.Label
        Me.CBox2 = New System.Windows.Forms.ComboBox
        Me.ResultList = New AxQuadetro.AxMList
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.ListBox = New System.Windows.Forms.ListBox
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.ListBox3 = New System.Windows.Forms.ListBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.OpenFileDLG = New System.Windows.Forms.OpenFileDialog
        Me.InitTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CurrentEvtLogCBox = New System.Windows.Forms.ComboBox
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.EvtList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.ResultList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(1, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(718, 435)
        Me.TabControl1.TabIndex = 11
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.CurrentEvtLogCBox)
        Me.TabPage1.Controls.Add(Me.EvtSelectionBTN)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.FileSelectBTN)
        Me.TabPage1.Controls.Add(Me.EvtList)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(710, 409)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Full Event Log Listing"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'EvtSelectionBTN
        '
        Me.EvtSelectionBTN.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EvtSelectionBTN.Location = New System.Drawing.Point(197, 381)
        Me.EvtSelectionBTN.Name = "EvtSelectionBTN"
        Me.EvtSelectionBTN.Size = New System.Drawing.Size(182, 26)
        Me.EvtSelectionBTN.TabIndex = 19
        Me.EvtSelectionBTN.Text = "Load Selected Current Event Log"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.DescendRB)
        Me.GroupBox1.Controls.Add(Me.AscendRB)
        Me.GroupBox1.Controls.Add(Me.afailCB)
        Me.GroupBox1.Controls.Add(Me.warnCB)
        Me.GroupBox1.Controls.Add(Me.aokCB)
        Me.GroupBox1.Controls.Add(Me.errCB)
        Me.GroupBox1.Controls.Add(Me.infoCB)
        Me.GroupBox1.Controls.Add(Me.allCB)
        Me.GroupBox1.Location = New System.Drawing.Point(385, 353)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(322, 54)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Load Event Type and Sort Order"
        '
        'DescendRB
        '
        Me.DescendRB.AutoSize = True
        Me.DescendRB.Location = New System.Drawing.Point(230, 31)
        Me.DescendRB.Name = "DescendRB"
        Me.DescendRB.Size = New System.Drawing.Size(82, 17)
        Me.DescendRB.TabIndex = 7
        Me.DescendRB.Text = "Descending"
        Me.DescendRB.UseVisualStyleBackColor = True
        '
        'AscendRB
        '
        Me.AscendRB.AutoSize = True
        Me.AscendRB.Checked = True
        Me.AscendRB.Location = New System.Drawing.Point(230, 15)
        Me.AscendRB.Name = "AscendRB"
        Me.AscendRB.Size = New System.Drawing.Size(75, 17)
        Me.AscendRB.TabIndex = 6
        Me.AscendRB.TabStop = True
        Me.AscendRB.Text = "Ascending"
        Me.AscendRB.UseVisualStyleBackColor = True
        '
        'afailCB
        '
        Me.afailCB.Location = New System.Drawing.Point(152, 32)
        Me.afailCB.Name = "afailCB"
        Me.afailCB.Size = New System.Drawing.Size(72, 16)
        Me.afailCB.TabIndex = 5
        Me.afailCB.Text = "Audit Fail"
        '
        'warnCB
        '
        Me.warnCB.Location = New System.Drawing.Point(152, 16)
        Me.warnCB.Name = "warnCB"
        Me.warnCB.Size = New System.Drawing.Size(72, 16)
        Me.warnCB.TabIndex = 4
        Me.warnCB.Text = "Warning"
        '
        'aokCB
        '
        Me.aokCB.Location = New System.Drawing.Point(80, 32)
        Me.aokCB.Name = "aokCB"
        Me.aokCB.Size = New System.Drawing.Size(72, 16)
        Me.aokCB.TabIndex = 3
        Me.aokCB.Text = "Audit OK"
        '
        'errCB
        '
        Me.errCB.Location = New System.Drawing.Point(80, 16)
        Me.errCB.Name = "errCB"
        Me.errCB.Size = New System.Drawing.Size(64, 16)
        Me.errCB.TabIndex = 2
        Me.errCB.Text = "Error"
        '
        'infoCB
        '
        Me.infoCB.Location = New System.Drawing.Point(16, 32)
        Me.infoCB.Name = "infoCB"
        Me.infoCB.Size = New System.Drawing.Size(56, 16)
        Me.infoCB.TabIndex = 1
        Me.infoCB.Text = "Info"
        '
        'allCB
        '
        Me.allCB.Checked = True
        Me.allCB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.allCB.Location = New System.Drawing.Point(16, 16)
        Me.allCB.Name = "allCB"
        Me.allCB.Size = New System.Drawing.Size(56, 16)
        Me.allCB.TabIndex = 0
        Me.allCB.Text = "All"
        '
        'FileSelectBTN
        '
        Me.FileSelectBTN.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FileSelectBTN.Location = New System.Drawing.Point(7, 353)
        Me.FileSelectBTN.Name = "FileSelectBTN"
        Me.FileSelectBTN.Size = New System.Drawing.Size(372, 26)
        Me.FileSelectBTN.TabIndex = 17
        Me.FileSelectBTN.Text = "Load A Saved Event Log File Selection (*.evt)"
        '
        'EvtList
        '
        Me.EvtList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EvtList.Location = New System.Drawing.Point(3, 3)
        Me.EvtList.Name = "EvtList"
        Me.EvtList.OcxState = CType(resources.GetObject("EvtList.OcxState"), AxQuadetro.AxMList.State)
        Me.EvtList.Size = New System.Drawing.Size(704, 344)
        Me.EvtList.TabIndex = 1
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Button1)
        Me.TabPage2.Controls.Add(Me.SelTXT)
        Me.TabPage2.Controls.Add(Me.CntLBL2)
        Me.TabPage2.Controls.Add(Me.CBox2)
        Me.TabPage2.Controls.Add(Me.ResultList)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(710, 409)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Event Log Search"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Source Names"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(10, 27)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(74, 20)
        Me.Button1.TabIndex = 21
        Me.Button1.Text = "Search >>>"
        '
        'SelTXT
        '
        Me.SelTXT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelTXT.Location = New System.Drawing.Point(90, 27)
        Me.SelTXT.MaxLength = 100
        Me.SelTXT.Name = "SelTXT"
        Me.SelTXT.Size = New System.Drawing.Size(557, 20)
        Me.SelTXT.TabIndex = 20
        '
        'CntLBL2
        '
        Me.CntLBL2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CntLBL2.Location = New System.Drawing.Point(653, 6)
        Me.CntLBL2.Name = "CntLBL2"
        Me.CntLBL2.Size = New System.Drawing.Size(54, 16)
        Me.CntLBL2.TabIndex = 17
        Me.CntLBL2.Text = "0"
        '
        'CBox2
        '
        Me.CBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CBox2.Location = New System.Drawing.Point(90, 3)
        Me.CBox2.MaxDropDownItems = 20
        Me.CBox2.Name = "CBox2"
        Me.CBox2.Size = New System.Drawing.Size(557, 21)
        Me.CBox2.TabIndex = 15
        '
        'ResultList
        '
        Me.ResultList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultList.Location = New System.Drawing.Point(3, 53)
        Me.ResultList.Name = "ResultList"
        Me.ResultList.OcxState = CType(resources.GetObject("ResultList.OcxState"), AxQuadetro.AxMList.State)
        Me.ResultList.Size = New System.Drawing.Size(704, 353)
        Me.ResultList.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.ListBox)
        Me.TabPage3.Controls.Add(Me.ListBox2)
        Me.TabPage3.Controls.Add(Me.ListBox3)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(710, 409)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Source Name - Event Code Summary"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'ListBox
        '
        Me.ListBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListBox.FormattingEnabled = True
        Me.ListBox.Location = New System.Drawing.Point(7, 27)
        Me.ListBox.Name = "ListBox"
        Me.ListBox.Size = New System.Drawing.Size(198, 381)
        Me.ListBox.TabIndex = 12
        '
        'ListBox2
        '
        Me.ListBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(211, 27)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(54, 381)
        Me.ListBox2.TabIndex = 11
        '
        'ListBox3
        '
        Me.ListBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox3.FormattingEnabled = True
        Me.ListBox3.Location = New System.Drawing.Point(265, 27)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.ListBox3.Size = New System.Drawing.Size(442, 381)
        Me.ListBox3.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(281, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(268, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Description from Event #  ( 1 of possibly many )"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(217, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Code"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Source Name"
        '
        'InitTimer
        '
        Me.InitTimer.Enabled = True
        Me.InitTimer.Interval = 200
        '
        'CurrentEvtLogCBox
        '
        Me.CurrentEvtLogCBox.FormattingEnabled = True
        Me.CurrentEvtLogCBox.Items.AddRange(New Object() {"Application", "System", "Security", "Internet Explorer", "or enter any other event log name "})
        Me.CurrentEvtLogCBox.Location = New System.Drawing.Point(9, 383)
        Me.CurrentEvtLogCBox.Name = "CurrentEvtLogCBox"
        Me.CurrentEvtLogCBox.Size = New System.Drawing.Size(188, 21)
        Me.CurrentEvtLogCBox.TabIndex = 20
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(720, 442)
        Me.Controls.Add(Me.TabControl1)
        Me.MinimumSize = New System.Drawing.Size(728, 476)
        Me.Name = "Form1"
        Me.Text = "EventLog EZ-Viewer "
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.EvtList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.ResultList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
