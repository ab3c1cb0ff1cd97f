<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frm3DZone
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)

        'Delete glContext
        OpenGLControl1.DestroyContexts()

    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents OpenGLControl1 As frm3DZone.OurView
    Friend WithEvents btnAdjustSelected As System.Windows.Forms.Button
    Friend WithEvents nudAdjust As ctlNumericUpDown
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Grid1 As FlexCell.Grid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ChkXCoord As System.Windows.Forms.CheckBox
    Friend WithEvents ChkYCoord As System.Windows.Forms.CheckBox
    Friend WithEvents ChkZCoord As System.Windows.Forms.CheckBox
    Friend WithEvents tmr3D As System.Windows.Forms.Timer
    Friend WithEvents btnResetZoom As System.Windows.Forms.Button
    Friend WithEvents btnPlanView As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents optDoNotShowWindowsAndDoorsAndTSC As System.Windows.Forms.RadioButton
    Friend WithEvents optShowOutlineWindowsAndDoorsAndTSC As System.Windows.Forms.RadioButton
    Friend WithEvents optShowSolidWindowsAndDoorsAndTSC As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm3DZone))
        Me.OpenGLControl1 = New PriraRia.frm3DZone.OurView
        Me.nudAdjust = New PriraRia.ctlNumericUpDown
        Me.btnAdjustSelected = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.Grid1 = New FlexCell.Grid
        Me.btnCancel = New System.Windows.Forms.Button
        Me.ChkXCoord = New System.Windows.Forms.CheckBox
        Me.ChkYCoord = New System.Windows.Forms.CheckBox
        Me.ChkZCoord = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.optDoNotShowWindowsAndDoorsAndTSC = New System.Windows.Forms.RadioButton
        Me.optShowOutlineWindowsAndDoorsAndTSC = New System.Windows.Forms.RadioButton
        Me.optShowSolidWindowsAndDoorsAndTSC = New System.Windows.Forms.RadioButton
        Me.tmr3D = New System.Windows.Forms.Timer(Me.components)
        Me.btnResetZoom = New System.Windows.Forms.Button
        Me.btnPlanView = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.nudAdjust, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenGLControl1
        '
        Me.OpenGLControl1.AccumBits = CType(0, Byte)
        Me.OpenGLControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.OpenGLControl1.AutoCheckErrors = False
        Me.OpenGLControl1.AutoFinish = False
        Me.OpenGLControl1.AutoMakeCurrent = True
        Me.OpenGLControl1.AutoSwapBuffers = True
        Me.OpenGLControl1.BackColor = System.Drawing.Color.Black
        Me.OpenGLControl1.ColorBits = CType(32, Byte)
        Me.OpenGLControl1.DepthBits = CType(16, Byte)
        Me.OpenGLControl1.Location = New System.Drawing.Point(8, 8)
        Me.OpenGLControl1.Name = "OpenGLControl1"
        Me.OpenGLControl1.Size = New System.Drawing.Size(722, 295)
        Me.OpenGLControl1.StencilBits = CType(0, Byte)
        Me.OpenGLControl1.TabIndex = 0
        Me.OpenGLControl1.TabStop = False
        '
        'nudAdjust
        '
        Me.nudAdjust.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.nudAdjust.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudAdjust.DecimalPlaces = 6
        Me.nudAdjust.IncludeValueName = True
        Me.nudAdjust.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudAdjust.Location = New System.Drawing.Point(539, 359)
        Me.nudAdjust.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudAdjust.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147483648})
        Me.nudAdjust.Name = "nudAdjust"
        Me.nudAdjust.Size = New System.Drawing.Size(104, 20)
        Me.nudAdjust.TabIndex = 9
        Me.nudAdjust.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAdjust.UseBlankForOptional = False
        Me.nudAdjust.ValidationIconPadding = 6
        Me.nudAdjust.ValidationIcons = True
        Me.nudAdjust.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudAdjust.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudAdjust.ValueNameLabel = Nothing
        Me.nudAdjust.ValueNameRadioButton = Nothing
        Me.nudAdjust.ValueNameString = ""
        '
        'btnAdjustSelected
        '
        Me.btnAdjustSelected.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnAdjustSelected.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnAdjustSelected.Location = New System.Drawing.Point(539, 383)
        Me.btnAdjustSelected.Name = "btnAdjustSelected"
        Me.btnAdjustSelected.Size = New System.Drawing.Size(104, 23)
        Me.btnAdjustSelected.TabIndex = 10
        Me.btnAdjustSelected.Text = "&Adjust Selected"
        Me.btnAdjustSelected.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOK.Location = New System.Drawing.Point(539, 487)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(104, 23)
        Me.btnOK.TabIndex = 13
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'Grid1
        '
        Me.Grid1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Grid1.CheckedImage = CType(resources.GetObject("Grid1.CheckedImage"), System.Drawing.Bitmap)
        Me.Grid1.Location = New System.Drawing.Point(75, 359)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.Size = New System.Drawing.Size(456, 184)
        Me.Grid1.TabIndex = 8
        Me.Grid1.UncheckedImage = CType(resources.GetObject("Grid1.UncheckedImage"), System.Drawing.Bitmap)
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCancel.Location = New System.Drawing.Point(539, 511)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(104, 23)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ChkXCoord
        '
        Me.ChkXCoord.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ChkXCoord.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkXCoord.Location = New System.Drawing.Point(155, 335)
        Me.ChkXCoord.Name = "ChkXCoord"
        Me.ChkXCoord.Size = New System.Drawing.Size(115, 20)
        Me.ChkXCoord.TabIndex = 5
        Me.ChkXCoord.Text = "X Coord"
        '
        'ChkYCoord
        '
        Me.ChkYCoord.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ChkYCoord.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkYCoord.Location = New System.Drawing.Point(267, 335)
        Me.ChkYCoord.Name = "ChkYCoord"
        Me.ChkYCoord.Size = New System.Drawing.Size(115, 20)
        Me.ChkYCoord.TabIndex = 6
        Me.ChkYCoord.Text = "Y Coord"
        '
        'ChkZCoord
        '
        Me.ChkZCoord.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ChkZCoord.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkZCoord.Location = New System.Drawing.Point(387, 335)
        Me.ChkZCoord.Name = "ChkZCoord"
        Me.ChkZCoord.Size = New System.Drawing.Size(115, 20)
        Me.ChkZCoord.TabIndex = 7
        Me.ChkZCoord.Text = "Z Coord"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label1.Location = New System.Drawing.Point(75, 335)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Vertex No"
        '
        'optDoNotShowWindowsAndDoorsAndTSC
        '
        Me.optDoNotShowWindowsAndDoorsAndTSC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.optDoNotShowWindowsAndDoorsAndTSC.Checked = True
        Me.optDoNotShowWindowsAndDoorsAndTSC.Location = New System.Drawing.Point(8, 311)
        Me.optDoNotShowWindowsAndDoorsAndTSC.Name = "optDoNotShowWindowsAndDoorsAndTSC"
        Me.optDoNotShowWindowsAndDoorsAndTSC.Size = New System.Drawing.Size(249, 16)
        Me.optDoNotShowWindowsAndDoorsAndTSC.TabIndex = 1
        Me.optDoNotShowWindowsAndDoorsAndTSC.TabStop = True
        Me.optDoNotShowWindowsAndDoorsAndTSC.Text = "Do not show  Windows/Doors/Solar Collectors"
        '
        'optShowOutlineWindowsAndDoorsAndTSC
        '
        Me.optShowOutlineWindowsAndDoorsAndTSC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.optShowOutlineWindowsAndDoorsAndTSC.Location = New System.Drawing.Point(267, 312)
        Me.optShowOutlineWindowsAndDoorsAndTSC.Name = "optShowOutlineWindowsAndDoorsAndTSC"
        Me.optShowOutlineWindowsAndDoorsAndTSC.Size = New System.Drawing.Size(219, 16)
        Me.optShowOutlineWindowsAndDoorsAndTSC.TabIndex = 2
        Me.optShowOutlineWindowsAndDoorsAndTSC.Text = "Outline Windows/Doors/Solar Collectors"
        '
        'optShowSolidWindowsAndDoorsAndTSC
        '
        Me.optShowSolidWindowsAndDoorsAndTSC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.optShowSolidWindowsAndDoorsAndTSC.Location = New System.Drawing.Point(516, 312)
        Me.optShowSolidWindowsAndDoorsAndTSC.Name = "optShowSolidWindowsAndDoorsAndTSC"
        Me.optShowSolidWindowsAndDoorsAndTSC.Size = New System.Drawing.Size(214, 16)
        Me.optShowSolidWindowsAndDoorsAndTSC.TabIndex = 3
        Me.optShowSolidWindowsAndDoorsAndTSC.Text = "Solid  Windows/Doors/Solar Collectors"
        Me.optShowSolidWindowsAndDoorsAndTSC.Visible = False
        '
        'tmr3D
        '
        Me.tmr3D.Enabled = True
        Me.tmr3D.Interval = 40
        '
        'btnResetZoom
        '
        Me.btnResetZoom.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnResetZoom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnResetZoom.Location = New System.Drawing.Point(539, 423)
        Me.btnResetZoom.Name = "btnResetZoom"
        Me.btnResetZoom.Size = New System.Drawing.Size(104, 24)
        Me.btnResetZoom.TabIndex = 11
        Me.btnResetZoom.Text = "Isometric View"
        Me.btnResetZoom.UseVisualStyleBackColor = False
        '
        'btnPlanView
        '
        Me.btnPlanView.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnPlanView.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnPlanView.Location = New System.Drawing.Point(539, 447)
        Me.btnPlanView.Name = "btnPlanView"
        Me.btnPlanView.Size = New System.Drawing.Size(104, 24)
        Me.btnPlanView.TabIndex = 12
        Me.btnPlanView.Text = "Plan View"
        Me.btnPlanView.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'frm3DZone
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(742, 557)
        Me.Controls.Add(Me.btnPlanView)
        Me.Controls.Add(Me.btnResetZoom)
        Me.Controls.Add(Me.OpenGLControl1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ChkZCoord)
        Me.Controls.Add(Me.ChkYCoord)
        Me.Controls.Add(Me.ChkXCoord)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnAdjustSelected)
        Me.Controls.Add(Me.nudAdjust)
        Me.Controls.Add(Me.optDoNotShowWindowsAndDoorsAndTSC)
        Me.Controls.Add(Me.optShowOutlineWindowsAndDoorsAndTSC)
        Me.Controls.Add(Me.optShowSolidWindowsAndDoorsAndTSC)
        Me.HelpProvider1.SetHelpKeyword(Me, "zones_edit_in_3D.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(664, 584)
        Me.Name = "frm3DZone"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "3D Zone"
        CType(Me.nudAdjust, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
