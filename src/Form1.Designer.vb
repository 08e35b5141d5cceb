<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.btn_Start = New System.Windows.Forms.Button()
        Me.dlg_OpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbx_Path = New System.Windows.Forms.TextBox()
        Me.btn_OpenFile = New System.Windows.Forms.Button()
        Me.rb_Schedules = New System.Windows.Forms.RadioButton()
        Me.rb_Calendars = New System.Windows.Forms.RadioButton()
        Me.rb_All = New System.Windows.Forms.RadioButton()
        Me.chk_AzbilMigration = New System.Windows.Forms.CheckBox()
        Me.tbx_AzbilFilePath = New System.Windows.Forms.TextBox()
        Me.btn_AzbilOpenFile = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rtb_Logs = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'btn_Start
        '
        Me.btn_Start.Location = New System.Drawing.Point(154, 166)
        Me.btn_Start.Name = "btn_Start"
        Me.btn_Start.Size = New System.Drawing.Size(75, 23)
        Me.btn_Start.TabIndex = 0
        Me.btn_Start.Text = "START"
        Me.btn_Start.UseVisualStyleBackColor = True
        '
        'dlg_OpenFile
        '
        Me.dlg_OpenFile.FileName = "OpenFileDialog1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Schedules.dat path"
        '
        'tbx_Path
        '
        Me.tbx_Path.Location = New System.Drawing.Point(16, 30)
        Me.tbx_Path.Name = "tbx_Path"
        Me.tbx_Path.Size = New System.Drawing.Size(340, 20)
        Me.tbx_Path.TabIndex = 2
        '
        'btn_OpenFile
        '
        Me.btn_OpenFile.Location = New System.Drawing.Point(362, 28)
        Me.btn_OpenFile.Name = "btn_OpenFile"
        Me.btn_OpenFile.Size = New System.Drawing.Size(28, 23)
        Me.btn_OpenFile.TabIndex = 3
        Me.btn_OpenFile.Text = "..."
        Me.btn_OpenFile.UseVisualStyleBackColor = True
        '
        'rb_Schedules
        '
        Me.rb_Schedules.AutoSize = True
        Me.rb_Schedules.Location = New System.Drawing.Point(16, 133)
        Me.rb_Schedules.Name = "rb_Schedules"
        Me.rb_Schedules.Size = New System.Drawing.Size(97, 17)
        Me.rb_Schedules.TabIndex = 4
        Me.rb_Schedules.TabStop = True
        Me.rb_Schedules.Text = "Schedules only"
        Me.rb_Schedules.UseVisualStyleBackColor = True
        '
        'rb_Calendars
        '
        Me.rb_Calendars.AutoSize = True
        Me.rb_Calendars.Location = New System.Drawing.Point(135, 133)
        Me.rb_Calendars.Name = "rb_Calendars"
        Me.rb_Calendars.Size = New System.Drawing.Size(94, 17)
        Me.rb_Calendars.TabIndex = 5
        Me.rb_Calendars.TabStop = True
        Me.rb_Calendars.Text = "Calendars only"
        Me.rb_Calendars.UseVisualStyleBackColor = True
        '
        'rb_All
        '
        Me.rb_All.AutoSize = True
        Me.rb_All.Checked = True
        Me.rb_All.Location = New System.Drawing.Point(247, 133)
        Me.rb_All.Name = "rb_All"
        Me.rb_All.Size = New System.Drawing.Size(36, 17)
        Me.rb_All.TabIndex = 6
        Me.rb_All.TabStop = True
        Me.rb_All.Text = "All"
        Me.rb_All.UseVisualStyleBackColor = True
        '
        'chk_AzbilMigration
        '
        Me.chk_AzbilMigration.AutoSize = True
        Me.chk_AzbilMigration.Location = New System.Drawing.Point(16, 69)
        Me.chk_AzbilMigration.Name = "chk_AzbilMigration"
        Me.chk_AzbilMigration.Size = New System.Drawing.Size(121, 17)
        Me.chk_AzbilMigration.TabIndex = 7
        Me.chk_AzbilMigration.Text = "Migrate Azbil project"
        Me.chk_AzbilMigration.UseVisualStyleBackColor = True
        '
        'tbx_AzbilFilePath
        '
        Me.tbx_AzbilFilePath.Location = New System.Drawing.Point(16, 86)
        Me.tbx_AzbilFilePath.Name = "tbx_AzbilFilePath"
        Me.tbx_AzbilFilePath.Size = New System.Drawing.Size(340, 20)
        Me.tbx_AzbilFilePath.TabIndex = 2
        Me.tbx_AzbilFilePath.Visible = False
        '
        'btn_AzbilOpenFile
        '
        Me.btn_AzbilOpenFile.Location = New System.Drawing.Point(362, 85)
        Me.btn_AzbilOpenFile.Name = "btn_AzbilOpenFile"
        Me.btn_AzbilOpenFile.Size = New System.Drawing.Size(28, 23)
        Me.btn_AzbilOpenFile.TabIndex = 3
        Me.btn_AzbilOpenFile.Text = "..."
        Me.btn_AzbilOpenFile.UseVisualStyleBackColor = True
        Me.btn_AzbilOpenFile.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 204)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Error Logs"
        '
        'rtb_Logs
        '
        Me.rtb_Logs.Location = New System.Drawing.Point(16, 220)
        Me.rtb_Logs.Name = "rtb_Logs"
        Me.rtb_Logs.Size = New System.Drawing.Size(541, 218)
        Me.rtb_Logs.TabIndex = 9
        Me.rtb_Logs.Text = ""
        Me.rtb_Logs.WordWrap = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(569, 450)
        Me.Controls.Add(Me.rtb_Logs)
        Me.Controls.Add(Me.chk_AzbilMigration)
        Me.Controls.Add(Me.rb_All)
        Me.Controls.Add(Me.rb_Calendars)
        Me.Controls.Add(Me.rb_Schedules)
        Me.Controls.Add(Me.btn_AzbilOpenFile)
        Me.Controls.Add(Me.btn_OpenFile)
        Me.Controls.Add(Me.tbx_AzbilFilePath)
        Me.Controls.Add(Me.tbx_Path)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btn_Start)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Text = "Convert BACnet schedules to 11.2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_Start As Button
    Friend WithEvents dlg_OpenFile As OpenFileDialog
    Friend WithEvents Label1 As Label
    Friend WithEvents tbx_Path As TextBox
    Friend WithEvents btn_OpenFile As Button
    Friend WithEvents rb_Schedules As RadioButton
    Friend WithEvents rb_Calendars As RadioButton
    Friend WithEvents rb_All As RadioButton
    Friend WithEvents chk_AzbilMigration As CheckBox
    Friend WithEvents tbx_AzbilFilePath As TextBox
    Friend WithEvents btn_AzbilOpenFile As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents rtb_Logs As RichTextBox
End Class
