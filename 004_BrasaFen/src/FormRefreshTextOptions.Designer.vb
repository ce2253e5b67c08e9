<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormRefreshTextOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRefreshTextOptions))
        Me.components = New System.ComponentModel.Container()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GRPText = New System.Windows.Forms.Panel()
        Me.GRPText_Heading = New System.Windows.Forms.Label()
        Me.GRPText_Rule = New System.Windows.Forms.Panel()
        Me.PanelTextRadios = New System.Windows.Forms.Panel()
        Me.RBUpdateonlysymbolswithSymbolTexttags = New System.Windows.Forms.RadioButton()
        Me.RBUpdatesymbolsusingfieldsspecified = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CBStartSymbolTextLine1 = New System.Windows.Forms.ComboBox()
        Me.CBStartSymbolTextLine2 = New System.Windows.Forms.ComboBox()
        Me.CBStartSymbolTextLine3 = New System.Windows.Forms.ComboBox()
        Me.CBFinishSymbolTextLine1 = New System.Windows.Forms.ComboBox()
        Me.CBFinishSymbolTextLine2 = New System.Windows.Forms.ComboBox()
        Me.CBFinishSymbolTextLine3 = New System.Windows.Forms.ComboBox()
        Me.GRPNotes_Heading = New System.Windows.Forms.Label()
        Me.GRPNotes_Rule = New System.Windows.Forms.Panel()
        Me.PanelNoteRadios = New System.Windows.Forms.Panel()
        Me.RBUpdateonlysymbolswithsymbolnotetags = New System.Windows.Forms.RadioButton()
        Me.RBUpdatesymbolnotesusingfieldsspecified = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CBStartSymbolNote = New System.Windows.Forms.ComboBox()
        Me.CBFinishSymbolNote = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GRPText.SuspendLayout()
        Me.PanelTextRadios.SuspendLayout()
        Me.PanelNoteRadios.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(11, 452)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(505, 37)
        Me.Panel2.TabIndex = 9
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(408, 5)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZFINISHBUTTON.TabIndex = 1
        Me.WIZFINISHBUTTON.Text = "ok"
        Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Keep these choices for the refresh.")
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(8, 5)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 0
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close this window without keeping the changes.")
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(9, 5)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(181, 21)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Symbol text and notes"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Location = New System.Drawing.Point(-1, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(505, 37)
        Me.Panel1.TabIndex = 5
        '
        'GRPText
        '
        Me.GRPText.BackColor = System.Drawing.Color.White
        Me.GRPText.Controls.Add(Me.GRPText_Heading)
        Me.GRPText.Controls.Add(Me.GRPText_Rule)
        Me.GRPText.Controls.Add(Me.PanelTextRadios)
        Me.GRPText.Controls.Add(Me.Label2)
        Me.GRPText.Controls.Add(Me.Label3)
        Me.GRPText.Controls.Add(Me.CBStartSymbolTextLine1)
        Me.GRPText.Controls.Add(Me.CBStartSymbolTextLine2)
        Me.GRPText.Controls.Add(Me.CBStartSymbolTextLine3)
        Me.GRPText.Controls.Add(Me.CBFinishSymbolTextLine1)
        Me.GRPText.Controls.Add(Me.CBFinishSymbolTextLine2)
        Me.GRPText.Controls.Add(Me.CBFinishSymbolTextLine3)
        Me.GRPText.Controls.Add(Me.GRPNotes_Heading)
        Me.GRPText.Controls.Add(Me.GRPNotes_Rule)
        Me.GRPText.Controls.Add(Me.PanelNoteRadios)
        Me.GRPText.Controls.Add(Me.Label5)
        Me.GRPText.Controls.Add(Me.Label4)
        Me.GRPText.Controls.Add(Me.CBStartSymbolNote)
        Me.GRPText.Controls.Add(Me.CBFinishSymbolNote)
        Me.GRPText.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GRPText.Location = New System.Drawing.Point(12, 44)
        Me.GRPText.Name = "GRPText"
        Me.GRPText.Size = New System.Drawing.Size(495, 402)
        Me.GRPText.TabIndex = 6
        '
        'GRPText_Heading
        '
        Me.GRPText_Heading.AutoSize = True
        Me.GRPText_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GRPText_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GRPText_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GRPText_Heading.Location = New System.Drawing.Point(4, 12)
        Me.GRPText_Heading.Name = "GRPText_Heading"
        Me.GRPText_Heading.Size = New System.Drawing.Size(82, 18)
        Me.GRPText_Heading.TabIndex = 990
        Me.GRPText_Heading.Text = "Symbol text"
        '
        'GRPText_Rule
        '
        Me.GRPText_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GRPText_Rule.Location = New System.Drawing.Point(4, 38)
        Me.GRPText_Rule.Name = "GRPText_Rule"
        Me.GRPText_Rule.Size = New System.Drawing.Size(469, 1)
        Me.GRPText_Rule.TabIndex = 991
        '
        'PanelTextRadios
        '
        Me.PanelTextRadios.BackColor = System.Drawing.Color.Transparent
        Me.PanelTextRadios.Controls.Add(Me.RBUpdateonlysymbolswithSymbolTexttags)
        Me.PanelTextRadios.Controls.Add(Me.RBUpdatesymbolsusingfieldsspecified)
        Me.PanelTextRadios.Location = New System.Drawing.Point(18, 46)
        Me.PanelTextRadios.Name = "PanelTextRadios"
        Me.PanelTextRadios.Size = New System.Drawing.Size(460, 46)
        Me.PanelTextRadios.TabIndex = 1
        '
        'RBUpdateonlysymbolswithSymbolTexttags
        '
        Me.RBUpdateonlysymbolswithSymbolTexttags.AutoSize = True
        Me.RBUpdateonlysymbolswithSymbolTexttags.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBUpdateonlysymbolswithSymbolTexttags.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.RBUpdateonlysymbolswithSymbolTexttags.Location = New System.Drawing.Point(4, 0)
        Me.RBUpdateonlysymbolswithSymbolTexttags.Name = "RBUpdateonlysymbolswithSymbolTexttags"
        Me.RBUpdateonlysymbolswithSymbolTexttags.Size = New System.Drawing.Size(251, 19)
        Me.RBUpdateonlysymbolswithSymbolTexttags.TabIndex = 1
        Me.RBUpdateonlysymbolswithSymbolTexttags.TabStop = True
        Me.RBUpdateonlysymbolswithSymbolTexttags.Text = "Update only symbols with symbol text tags"
        Me.ToolTip1.SetToolTip(Me.RBUpdateonlysymbolswithSymbolTexttags, "Only refresh symbol text for symbols which are tagged.")
        Me.RBUpdateonlysymbolswithSymbolTexttags.UseVisualStyleBackColor = True
        '
        'RBUpdatesymbolsusingfieldsspecified
        '
        Me.RBUpdatesymbolsusingfieldsspecified.AutoSize = True
        Me.RBUpdatesymbolsusingfieldsspecified.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBUpdatesymbolsusingfieldsspecified.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.RBUpdatesymbolsusingfieldsspecified.Location = New System.Drawing.Point(5, 24)
        Me.RBUpdatesymbolsusingfieldsspecified.Name = "RBUpdatesymbolsusingfieldsspecified"
        Me.RBUpdatesymbolsusingfieldsspecified.Size = New System.Drawing.Size(226, 19)
        Me.RBUpdatesymbolsusingfieldsspecified.TabIndex = 2
        Me.RBUpdatesymbolsusingfieldsspecified.TabStop = True
        Me.RBUpdatesymbolsusingfieldsspecified.Text = "Update start and finish symbols using:"
        Me.ToolTip1.SetToolTip(Me.RBUpdatesymbolsusingfieldsspecified, "Disregard the symbol tag and update the symbol text using the fields specified.")
        Me.RBUpdatesymbolsusingfieldsspecified.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(30, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Start:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(261, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Finish:"
        '
        'CBStartSymbolTextLine1
        '
        Me.CBStartSymbolTextLine1.BackColor = System.Drawing.SystemColors.Window
        Me.CBStartSymbolTextLine1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBStartSymbolTextLine1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStartSymbolTextLine1.Location = New System.Drawing.Point(30, 114)
        Me.CBStartSymbolTextLine1.Name = "CBStartSymbolTextLine1"
        Me.CBStartSymbolTextLine1.Size = New System.Drawing.Size(206, 23)
        Me.CBStartSymbolTextLine1.TabIndex = 5
        Me.CBStartSymbolTextLine1.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBStartSymbolTextLine1, "Field to refresh every start symbol on schedule (line 1)")
        '
        'CBStartSymbolTextLine2
        '
        Me.CBStartSymbolTextLine2.BackColor = System.Drawing.SystemColors.Window
        Me.CBStartSymbolTextLine2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBStartSymbolTextLine2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStartSymbolTextLine2.Location = New System.Drawing.Point(30, 143)
        Me.CBStartSymbolTextLine2.Name = "CBStartSymbolTextLine2"
        Me.CBStartSymbolTextLine2.Size = New System.Drawing.Size(206, 23)
        Me.CBStartSymbolTextLine2.TabIndex = 7
        Me.CBStartSymbolTextLine2.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBStartSymbolTextLine2, "Field to refresh every start symbol on schedule (line 2)")
        '
        'CBStartSymbolTextLine3
        '
        Me.CBStartSymbolTextLine3.BackColor = System.Drawing.SystemColors.Window
        Me.CBStartSymbolTextLine3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBStartSymbolTextLine3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStartSymbolTextLine3.Location = New System.Drawing.Point(30, 172)
        Me.CBStartSymbolTextLine3.Name = "CBStartSymbolTextLine3"
        Me.CBStartSymbolTextLine3.Size = New System.Drawing.Size(206, 23)
        Me.CBStartSymbolTextLine3.TabIndex = 9
        Me.CBStartSymbolTextLine3.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBStartSymbolTextLine3, "Field to refresh every start symbol on schedule (line 3)")
        '
        'CBFinishSymbolTextLine1
        '
        Me.CBFinishSymbolTextLine1.BackColor = System.Drawing.SystemColors.Window
        Me.CBFinishSymbolTextLine1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBFinishSymbolTextLine1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBFinishSymbolTextLine1.Location = New System.Drawing.Point(261, 114)
        Me.CBFinishSymbolTextLine1.Name = "CBFinishSymbolTextLine1"
        Me.CBFinishSymbolTextLine1.Size = New System.Drawing.Size(206, 23)
        Me.CBFinishSymbolTextLine1.TabIndex = 6
        Me.CBFinishSymbolTextLine1.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBFinishSymbolTextLine1, "Field to refresh every finish symbol on schedule  (line 1)")
        '
        'CBFinishSymbolTextLine2
        '
        Me.CBFinishSymbolTextLine2.BackColor = System.Drawing.SystemColors.Window
        Me.CBFinishSymbolTextLine2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBFinishSymbolTextLine2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBFinishSymbolTextLine2.Location = New System.Drawing.Point(261, 143)
        Me.CBFinishSymbolTextLine2.Name = "CBFinishSymbolTextLine2"
        Me.CBFinishSymbolTextLine2.Size = New System.Drawing.Size(206, 23)
        Me.CBFinishSymbolTextLine2.TabIndex = 8
        Me.CBFinishSymbolTextLine2.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBFinishSymbolTextLine2, "Field to refresh every finish symbol on schedule  (line 2)")
        '
        'CBFinishSymbolTextLine3
        '
        Me.CBFinishSymbolTextLine3.BackColor = System.Drawing.SystemColors.Window
        Me.CBFinishSymbolTextLine3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBFinishSymbolTextLine3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBFinishSymbolTextLine3.Location = New System.Drawing.Point(261, 172)
        Me.CBFinishSymbolTextLine3.Name = "CBFinishSymbolTextLine3"
        Me.CBFinishSymbolTextLine3.Size = New System.Drawing.Size(206, 23)
        Me.CBFinishSymbolTextLine3.TabIndex = 10
        Me.CBFinishSymbolTextLine3.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBFinishSymbolTextLine3, "Field to refresh every finish symbol on schedule  (line 3)")
        '
        'GRPNotes_Heading
        '
        Me.GRPNotes_Heading.AutoSize = True
        Me.GRPNotes_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GRPNotes_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GRPNotes_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GRPNotes_Heading.Location = New System.Drawing.Point(4, 244)
        Me.GRPNotes_Heading.Name = "GRPNotes_Heading"
        Me.GRPNotes_Heading.Size = New System.Drawing.Size(92, 18)
        Me.GRPNotes_Heading.TabIndex = 992
        Me.GRPNotes_Heading.Text = "Symbol notes"
        '
        'GRPNotes_Rule
        '
        Me.GRPNotes_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GRPNotes_Rule.Location = New System.Drawing.Point(4, 271)
        Me.GRPNotes_Rule.Name = "GRPNotes_Rule"
        Me.GRPNotes_Rule.Size = New System.Drawing.Size(469, 1)
        Me.GRPNotes_Rule.TabIndex = 993
        '
        'PanelNoteRadios
        '
        Me.PanelNoteRadios.BackColor = System.Drawing.Color.Transparent
        Me.PanelNoteRadios.Controls.Add(Me.RBUpdateonlysymbolswithsymbolnotetags)
        Me.PanelNoteRadios.Controls.Add(Me.RBUpdatesymbolnotesusingfieldsspecified)
        Me.PanelNoteRadios.Location = New System.Drawing.Point(18, 279)
        Me.PanelNoteRadios.Name = "PanelNoteRadios"
        Me.PanelNoteRadios.Size = New System.Drawing.Size(460, 46)
        Me.PanelNoteRadios.TabIndex = 12
        '
        'RBUpdateonlysymbolswithsymbolnotetags
        '
        Me.RBUpdateonlysymbolswithsymbolnotetags.AutoSize = True
        Me.RBUpdateonlysymbolswithsymbolnotetags.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBUpdateonlysymbolswithsymbolnotetags.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.RBUpdateonlysymbolswithsymbolnotetags.Location = New System.Drawing.Point(0, 0)
        Me.RBUpdateonlysymbolswithsymbolnotetags.Name = "RBUpdateonlysymbolswithsymbolnotetags"
        Me.RBUpdateonlysymbolswithsymbolnotetags.Size = New System.Drawing.Size(256, 19)
        Me.RBUpdateonlysymbolswithsymbolnotetags.TabIndex = 12
        Me.RBUpdateonlysymbolswithsymbolnotetags.TabStop = True
        Me.RBUpdateonlysymbolswithsymbolnotetags.Text = "Update only symbols with symbol note tags"
        Me.ToolTip1.SetToolTip(Me.RBUpdateonlysymbolswithsymbolnotetags, "Only refresh symbol notes for symbols which include symbol note field references." &
        "")
        Me.RBUpdateonlysymbolswithsymbolnotetags.UseVisualStyleBackColor = True
        '
        'RBUpdatesymbolnotesusingfieldsspecified
        '
        Me.RBUpdatesymbolnotesusingfieldsspecified.AutoSize = True
        Me.RBUpdatesymbolnotesusingfieldsspecified.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBUpdatesymbolnotesusingfieldsspecified.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.RBUpdatesymbolnotesusingfieldsspecified.Location = New System.Drawing.Point(0, 24)
        Me.RBUpdatesymbolnotesusingfieldsspecified.Name = "RBUpdatesymbolnotesusingfieldsspecified"
        Me.RBUpdatesymbolnotesusingfieldsspecified.Size = New System.Drawing.Size(226, 19)
        Me.RBUpdatesymbolnotesusingfieldsspecified.TabIndex = 13
        Me.RBUpdatesymbolnotesusingfieldsspecified.TabStop = True
        Me.RBUpdatesymbolnotesusingfieldsspecified.Text = "Update start and finish symbols using:"
        Me.ToolTip1.SetToolTip(Me.RBUpdatesymbolnotesusingfieldsspecified, "Disregard the symbol tag and update the symbol note using the fields specified.")
        Me.RBUpdatesymbolnotesusingfieldsspecified.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(30, 329)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 17)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Start:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(264, 329)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 17)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Finish:"
        '
        'CBStartSymbolNote
        '
        Me.CBStartSymbolNote.BackColor = System.Drawing.SystemColors.Window
        Me.CBStartSymbolNote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBStartSymbolNote.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStartSymbolNote.Location = New System.Drawing.Point(30, 347)
        Me.CBStartSymbolNote.Name = "CBStartSymbolNote"
        Me.CBStartSymbolNote.Size = New System.Drawing.Size(206, 23)
        Me.CBStartSymbolNote.TabIndex = 16
        Me.CBStartSymbolNote.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBStartSymbolNote, "Project field used to update  notes for symbols tagged as start.")
        '
        'CBFinishSymbolNote
        '
        Me.CBFinishSymbolNote.BackColor = System.Drawing.SystemColors.Window
        Me.CBFinishSymbolNote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBFinishSymbolNote.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBFinishSymbolNote.Location = New System.Drawing.Point(264, 347)
        Me.CBFinishSymbolNote.Name = "CBFinishSymbolNote"
        Me.CBFinishSymbolNote.Size = New System.Drawing.Size(206, 23)
        Me.CBFinishSymbolNote.TabIndex = 17
        Me.CBFinishSymbolNote.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBFinishSymbolNote, "Project field used to update  notes for symbols tagged as finish.")
        '
        'FormRefreshTextOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(518, 491)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GRPText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormRefreshTextOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Symbol text and notes"
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GRPText.ResumeLayout(False)
        Me.GRPText.PerformLayout()
        Me.PanelTextRadios.ResumeLayout(False)
        Me.PanelTextRadios.PerformLayout()
        Me.PanelNoteRadios.ResumeLayout(False)
        Me.PanelNoteRadios.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As Panel
    Friend WithEvents WIZFINISHBUTTON As Button
    Public WithEvents ToolTip1 As ToolTip
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents GRPText As Panel
    Friend WithEvents PanelTextRadios As Panel
    Friend WithEvents PanelNoteRadios As Panel
    Friend WithEvents GRPText_Heading As Label
    Friend WithEvents GRPText_Rule As Panel
    Friend WithEvents GRPNotes_Heading As Label
    Friend WithEvents GRPNotes_Rule As Panel
    Friend WithEvents RBUpdateonlysymbolswithSymbolTexttags As RadioButton
    Friend WithEvents RBUpdatesymbolsusingfieldsspecified As RadioButton
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Public WithEvents CBStartSymbolTextLine1 As ComboBox
    Public WithEvents CBStartSymbolTextLine2 As ComboBox
    Public WithEvents CBStartSymbolTextLine3 As ComboBox
    Public WithEvents CBFinishSymbolTextLine1 As ComboBox
    Public WithEvents CBFinishSymbolTextLine2 As ComboBox
    Public WithEvents CBFinishSymbolTextLine3 As ComboBox
    Friend WithEvents RBUpdateonlysymbolswithsymbolnotetags As RadioButton
    Friend WithEvents RBUpdatesymbolnotesusingfieldsspecified As RadioButton
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Public WithEvents CBStartSymbolNote As ComboBox
    Public WithEvents CBFinishSymbolNote As ComboBox
End Class
