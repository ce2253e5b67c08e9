<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScheduleType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScheduleType))
        Me.FinishDateAndTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.StartDateAndTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ChartTypeList = New System.Windows.Forms.ComboBox()
        Me.picture2 = New System.Windows.Forms.PictureBox()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.OLFolderList = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Finish = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Description2 = New System.Windows.Forms.Label()
        Me.Description1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Start = New System.Windows.Forms.Label()
        Me.Picture4 = New System.Windows.Forms.Panel()
        CType(Me.picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Picture4.SuspendLayout()
        Me.SuspendLayout()
        '
        'FinishDateAndTimePicker
        '
        Me.FinishDateAndTimePicker.Location = New System.Drawing.Point(331, 83)
        Me.FinishDateAndTimePicker.Name = "FinishDateAndTimePicker"
        Me.FinishDateAndTimePicker.Size = New System.Drawing.Size(219, 20)
        Me.FinishDateAndTimePicker.TabIndex = 27
        '
        'StartDateAndTimePicker
        '
        Me.StartDateAndTimePicker.Location = New System.Drawing.Point(331, 32)
        Me.StartDateAndTimePicker.Name = "StartDateAndTimePicker"
        Me.StartDateAndTimePicker.Size = New System.Drawing.Size(219, 20)
        Me.StartDateAndTimePicker.TabIndex = 26
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Pick a chart type:"
        '
        'ChartTypeList
        '
        Me.ChartTypeList.FormattingEnabled = True
        Me.ChartTypeList.Items.AddRange(New Object() {"Basic Gantt ", "Finish Dates", "Project Dashboard", "Birds on the Wire"})
        Me.ChartTypeList.Location = New System.Drawing.Point(11, 83)
        Me.ChartTypeList.Name = "ChartTypeList"
        Me.ChartTypeList.Size = New System.Drawing.Size(297, 21)
        Me.ChartTypeList.TabIndex = 24
        Me.ChartTypeList.Text = "Finish Dates"
        '
        'picture2
        '
        Me.picture2.BackColor = System.Drawing.Color.White
        Me.picture2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.picture2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picture2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picture2.Location = New System.Drawing.Point(54, 158)
        Me.picture2.Name = "picture2"
        Me.picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picture2.Size = New System.Drawing.Size(456, 323)
        Me.picture2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picture2.TabIndex = 23
        Me.picture2.TabStop = False
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Cancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cancel.Location = New System.Drawing.Point(349, 9)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cancel.Size = New System.Drawing.Size(64, 22)
        Me.Cancel.TabIndex = 21
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = False
        '
        'NextButton
        '
        Me.NextButton.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.NextButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.NextButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.NextButton.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NextButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NextButton.Location = New System.Drawing.Point(413, 9)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NextButton.Size = New System.Drawing.Size(64, 22)
        Me.NextButton.TabIndex = 22
        Me.NextButton.Text = "Next >"
        Me.NextButton.UseVisualStyleBackColor = False
        '
        'OLFolderList
        '
        Me.OLFolderList.FormattingEnabled = True
        Me.OLFolderList.Location = New System.Drawing.Point(11, 30)
        Me.OLFolderList.Name = "OLFolderList"
        Me.OLFolderList.Size = New System.Drawing.Size(297, 21)
        Me.OLFolderList.TabIndex = 29
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Pick a folder:"
        '
        'Finish
        '
        Me.Finish.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Finish.Cursor = System.Windows.Forms.Cursors.Default
        Me.Finish.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Finish.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Finish.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Finish.Location = New System.Drawing.Point(477, 9)
        Me.Finish.Name = "Finish"
        Me.Finish.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Finish.Size = New System.Drawing.Size(64, 22)
        Me.Finish.TabIndex = 35
        Me.Finish.Text = "Finish"
        Me.Finish.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Description2)
        Me.Panel1.Controls.Add(Me.Description1)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Start)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.ChartTypeList)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.OLFolderList)
        Me.Panel1.Controls.Add(Me.StartDateAndTimePicker)
        Me.Panel1.Controls.Add(Me.FinishDateAndTimePicker)
        Me.Panel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Panel1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Panel1.Location = New System.Drawing.Point(1, -4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel1.Size = New System.Drawing.Size(566, 155)
        Me.Panel1.TabIndex = 36
        Me.Panel1.TabStop = True
        '
        'Description2
        '
        Me.Description2.AutoSize = True
        Me.Description2.Location = New System.Drawing.Point(11, 129)
        Me.Description2.Name = "Description2"
        Me.Description2.Size = New System.Drawing.Size(305, 13)
        Me.Description2.TabIndex = 34
        Me.Description2.Text = "Choose next to set columns, symbol text and notes."
        '
        'Description1
        '
        Me.Description1.AutoSize = True
        Me.Description1.Location = New System.Drawing.Point(9, 110)
        Me.Description1.Name = "Description1"
        Me.Description1.Size = New System.Drawing.Size(326, 13)
        Me.Description1.TabIndex = 33
        Me.Description1.Text = "The milestone chart format displays the task due dates."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(330, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "End:"
        '
        'Start
        '
        Me.Start.AutoSize = True
        Me.Start.Location = New System.Drawing.Point(330, 12)
        Me.Start.Name = "Start"
        Me.Start.Size = New System.Drawing.Size(40, 13)
        Me.Start.TabIndex = 31
        Me.Start.Text = "Start:"
        '
        'Picture4
        '
        Me.Picture4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Picture4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture4.Controls.Add(Me.Finish)
        Me.Picture4.Controls.Add(Me.NextButton)
        Me.Picture4.Controls.Add(Me.Cancel)
        Me.Picture4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture4.Location = New System.Drawing.Point(1, 490)
        Me.Picture4.Name = "Picture4"
        Me.Picture4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture4.Size = New System.Drawing.Size(566, 42)
        Me.Picture4.TabIndex = 37
        Me.Picture4.TabStop = True
        '
        'frmScheduleType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(564, 532)
        Me.Controls.Add(Me.Picture4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.picture2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmScheduleType"
        Me.Text = "Outlook to Milestones wizard "
        CType(Me.picture2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Picture4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FinishDateAndTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents StartDateAndTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ChartTypeList As System.Windows.Forms.ComboBox
    Public WithEvents picture2 As System.Windows.Forms.PictureBox
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents OLFolderList As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Finish As System.Windows.Forms.Button
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Picture4 As System.Windows.Forms.Panel
    Friend WithEvents Description2 As System.Windows.Forms.Label
    Friend WithEvents Description1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Start As System.Windows.Forms.Label

End Class
