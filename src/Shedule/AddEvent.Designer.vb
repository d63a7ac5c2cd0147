Namespace Shedule
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddEvent
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me._Title = New System.Windows.Forms.Label
        Me._Time = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me._R_Popup = New System.Windows.Forms.RadioButton
        Me._R_Run_Popup = New System.Windows.Forms.RadioButton
        Me.Button1 = New System.Windows.Forms.Button
        Me._Exec = New System.Windows.Forms.TextBox
        Me._R_Run = New System.Windows.Forms.RadioButton
        Me._R_Logoff = New System.Windows.Forms.RadioButton
        Me._R_ShutDown = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me._EachCombo = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me._EachEnd = New System.Windows.Forms.DateTimePicker
        Me._R_Repeat = New System.Windows.Forms.RadioButton
        Me._R_OneTime = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me._Desctiption = New System.Windows.Forms.TextBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(88, 356)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Annuler"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me._Title)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(246, 29)
        Me.Panel1.TabIndex = 1
        '
        '_Title
        '
        Me._Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Title.Location = New System.Drawing.Point(1, 0)
        Me._Title.Name = "_Title"
        Me._Title.Size = New System.Drawing.Size(242, 23)
        Me._Title.TabIndex = 0
        Me._Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Time
        '
        Me._Time.CustomFormat = "HH:mm"
        Me._Time.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me._Time.Location = New System.Drawing.Point(42, 12)
        Me._Time.Name = "_Time"
        Me._Time.ShowUpDown = True
        Me._Time.Size = New System.Drawing.Size(78, 20)
        Me._Time.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Time"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me._R_Popup)
        Me.GroupBox1.Controls.Add(Me._R_Run_Popup)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me._Exec)
        Me.GroupBox1.Controls.Add(Me._R_Run)
        Me.GroupBox1.Controls.Add(Me._R_Logoff)
        Me.GroupBox1.Controls.Add(Me._R_ShutDown)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 203)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(219, 147)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Event Action"
        '
        '_R_Popup
        '
        Me._R_Popup.AutoSize = True
        Me._R_Popup.Checked = True
        Me._R_Popup.Location = New System.Drawing.Point(9, 114)
        Me._R_Popup.Name = "_R_Popup"
        Me._R_Popup.Size = New System.Drawing.Size(112, 17)
        Me._R_Popup.TabIndex = 6
        Me._R_Popup.TabStop = True
        Me._R_Popup.Text = "Popup Description"
        Me._R_Popup.UseVisualStyleBackColor = True
        '
        '_R_Run_Popup
        '
        Me._R_Run_Popup.AutoSize = True
        Me._R_Run_Popup.Location = New System.Drawing.Point(9, 97)
        Me._R_Run_Popup.Name = "_R_Run_Popup"
        Me._R_Run_Popup.Size = New System.Drawing.Size(170, 17)
        Me._R_Run_Popup.TabIndex = 5
        Me._R_Run_Popup.Text = "Run file and Popup description"
        Me._R_Run_Popup.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(187, 71)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(26, 20)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        '_Exec
        '
        Me._Exec.Enabled = False
        Me._Exec.Location = New System.Drawing.Point(19, 71)
        Me._Exec.Name = "_Exec"
        Me._Exec.Size = New System.Drawing.Size(162, 20)
        Me._Exec.TabIndex = 3
        '
        '_R_Run
        '
        Me._R_Run.AutoSize = True
        Me._R_Run.Location = New System.Drawing.Point(6, 48)
        Me._R_Run.Name = "_R_Run"
        Me._R_Run.Size = New System.Drawing.Size(61, 17)
        Me._R_Run.TabIndex = 2
        Me._R_Run.Text = "Run file"
        Me._R_Run.UseVisualStyleBackColor = True
        '
        '_R_Logoff
        '
        Me._R_Logoff.AutoSize = True
        Me._R_Logoff.Location = New System.Drawing.Point(6, 31)
        Me._R_Logoff.Name = "_R_Logoff"
        Me._R_Logoff.Size = New System.Drawing.Size(60, 17)
        Me._R_Logoff.TabIndex = 1
        Me._R_Logoff.Text = "Log-Off"
        Me._R_Logoff.UseVisualStyleBackColor = True
        '
        '_R_ShutDown
        '
        Me._R_ShutDown.AutoSize = True
        Me._R_ShutDown.Location = New System.Drawing.Point(6, 14)
        Me._R_ShutDown.Name = "_R_ShutDown"
        Me._R_ShutDown.Size = New System.Drawing.Size(75, 17)
        Me._R_ShutDown.TabIndex = 0
        Me._R_ShutDown.Text = "ShutDown"
        Me._R_ShutDown.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me._EachCombo)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me._EachEnd)
        Me.GroupBox2.Controls.Add(Me._R_Repeat)
        Me.GroupBox2.Controls.Add(Me._R_OneTime)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me._Desctiption)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me._Time)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 35)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(213, 162)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Event Property"
        '
        '_EachCombo
        '
        Me._EachCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._EachCombo.FormattingEnabled = True
        Me._EachCombo.Items.AddRange(New Object() {"each day", "each 2 day", "each week", "each 2 week", "each month", "each 2 month", "each 6 month", "each year"})
        Me._EachCombo.Location = New System.Drawing.Point(73, 109)
        Me._EachCombo.Name = "_EachCombo"
        Me._EachCombo.Size = New System.Drawing.Size(119, 21)
        Me._EachCombo.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(29, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Type :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(29, 140)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "End :"
        '
        '_EachEnd
        '
        Me._EachEnd.Enabled = False
        Me._EachEnd.Location = New System.Drawing.Point(72, 136)
        Me._EachEnd.MinDate = New Date(2007, 1, 1, 0, 0, 0, 0)
        Me._EachEnd.Name = "_EachEnd"
        Me._EachEnd.Size = New System.Drawing.Size(120, 20)
        Me._EachEnd.TabIndex = 9
        '
        '_R_Repeat
        '
        Me._R_Repeat.AutoSize = True
        Me._R_Repeat.Location = New System.Drawing.Point(9, 87)
        Me._R_Repeat.Name = "_R_Repeat"
        Me._R_Repeat.Size = New System.Drawing.Size(60, 17)
        Me._R_Repeat.TabIndex = 7
        Me._R_Repeat.Text = "Repeat"
        Me._R_Repeat.UseVisualStyleBackColor = True
        '
        '_R_OneTime
        '
        Me._R_OneTime.AutoSize = True
        Me._R_OneTime.Checked = True
        Me._R_OneTime.Location = New System.Drawing.Point(9, 64)
        Me._R_OneTime.Name = "_R_OneTime"
        Me._R_OneTime.Size = New System.Drawing.Size(71, 17)
        Me._R_OneTime.TabIndex = 6
        Me._R_OneTime.TabStop = True
        Me._R_OneTime.Text = "One Time"
        Me._R_OneTime.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Description"
        '
        '_Desctiption
        '
        Me._Desctiption.Location = New System.Drawing.Point(72, 38)
        Me._Desctiption.Name = "_Desctiption"
        Me._Desctiption.Size = New System.Drawing.Size(134, 20)
        Me._Desctiption.TabIndex = 4
        '
        'AddEvent
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(246, 397)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddEvent"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add New Event"
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents _Title As System.Windows.Forms.Label
    Public WithEvents _Time As System.Windows.Forms.DateTimePicker
    Public WithEvents _Exec As System.Windows.Forms.TextBox
    Public WithEvents _R_Run As System.Windows.Forms.RadioButton
    Public WithEvents _R_Logoff As System.Windows.Forms.RadioButton
    Public WithEvents _R_ShutDown As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents _Desctiption As System.Windows.Forms.TextBox
    Public WithEvents _EachEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents _R_OneTime As System.Windows.Forms.RadioButton
    Public WithEvents _R_Repeat As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents _EachCombo As System.Windows.Forms.ComboBox
    Public WithEvents _R_Popup As System.Windows.Forms.RadioButton
    Public WithEvents _R_Run_Popup As System.Windows.Forms.RadioButton
End Class
End Namespace
