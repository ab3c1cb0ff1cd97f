Partial Class frmCheckCredits
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnGenerateEPCwatermarked As System.Windows.Forms.Button
    Friend WithEvents btnGenerateEPCunwatermarked As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents pnlNoCreditsLeft As System.Windows.Forms.Panel
    Friend WithEvents lblNoCredits_Line_1_No_CreditsLeft As System.Windows.Forms.Label
    Friend WithEvents lblNoCredits_Line_2_To_buy_more As System.Windows.Forms.Label
    Friend WithEvents lblNo_CreditsLeft_Link_eShop As System.Windows.Forms.LinkLabel
    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnGenerateEPCwatermarked = New System.Windows.Forms.Button()
        Me.btnGenerateEPCunwatermarked = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblText = New System.Windows.Forms.Label()
        Me.pnlNoCreditsLeft = New System.Windows.Forms.Panel()
        Me.lblNo_CreditsLeft_Link_eShop = New System.Windows.Forms.LinkLabel()
        Me.lblNoCredits_Line_2_To_buy_more = New System.Windows.Forms.Label()
        Me.lblNoCredits_Line_1_No_CreditsLeft = New System.Windows.Forms.Label()
        Me.pnlNoCreditsLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnGenerateEPCwatermarked
        '
        Me.btnGenerateEPCwatermarked.Location = New System.Drawing.Point(8, 104)
        Me.btnGenerateEPCwatermarked.Name = "btnGenerateEPCwatermarked"
        Me.btnGenerateEPCwatermarked.Size = New System.Drawing.Size(168, 40)
        Me.btnGenerateEPCwatermarked.TabIndex = 0
        Me.btnGenerateEPCwatermarked.Text = "Generate &watermarked EPC"
        '
        'btnGenerateEPCunwatermarked
        '
        Me.btnGenerateEPCunwatermarked.Location = New System.Drawing.Point(184, 104)
        Me.btnGenerateEPCunwatermarked.Name = "btnGenerateEPCunwatermarked"
        Me.btnGenerateEPCunwatermarked.Size = New System.Drawing.Size(224, 40)
        Me.btnGenerateEPCunwatermarked.TabIndex = 1
        Me.btnGenerateEPCunwatermarked.Text = "Generate &unwatermarked EPC (this will use one of your remaining credits)"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(416, 104)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 40)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(8, 8)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(496, 88)
        Me.lblText.TabIndex = 3
        Me.lblText.Text = "<TEXT>"
        '
        'pnlNoCreditsLeft
        '
        Me.pnlNoCreditsLeft.Controls.Add(Me.lblNo_CreditsLeft_Link_eShop)
        Me.pnlNoCreditsLeft.Controls.Add(Me.lblNoCredits_Line_2_To_buy_more)
        Me.pnlNoCreditsLeft.Controls.Add(Me.lblNoCredits_Line_1_No_CreditsLeft)
        Me.pnlNoCreditsLeft.Location = New System.Drawing.Point(8, 8)
        Me.pnlNoCreditsLeft.Name = "pnlNoCreditsLeft"
        Me.pnlNoCreditsLeft.Size = New System.Drawing.Size(496, 88)
        Me.pnlNoCreditsLeft.TabIndex = 4
        '
        'lblNo_CreditsLeft_Link_eShop
        '
        Me.lblNo_CreditsLeft_Link_eShop.AutoSize = True
        Me.lblNo_CreditsLeft_Link_eShop.Location = New System.Drawing.Point(0, 40)
        Me.lblNo_CreditsLeft_Link_eShop.Name = "lblNo_CreditsLeft_Link_eShop"
        Me.lblNo_CreditsLeft_Link_eShop.Size = New System.Drawing.Size(153, 13)
        Me.lblNo_CreditsLeft_Link_eShop.TabIndex = 2
        Me.lblNo_CreditsLeft_Link_eShop.TabStop = True
        Me.lblNo_CreditsLeft_Link_eShop.Text = "https://secure.prirerel.co.uk"
        '
        'lblNoCredits_Line_2_To_buy_more
        '
        Me.lblNoCredits_Line_2_To_buy_more.AutoSize = True
        Me.lblNoCredits_Line_2_To_buy_more.Location = New System.Drawing.Point(0, 24)
        Me.lblNoCredits_Line_2_To_buy_more.Name = "lblNoCredits_Line_2_To_buy_more"
        Me.lblNoCredits_Line_2_To_buy_more.Size = New System.Drawing.Size(268, 13)
        Me.lblNoCredits_Line_2_To_buy_more.TabIndex = 1
        Me.lblNoCredits_Line_2_To_buy_more.Text = "To buy more credits visit the Carbon Checker eShop at:"
        '
        'lblNoCredits_Line_1_No_CreditsLeft
        '
        Me.lblNoCredits_Line_1_No_CreditsLeft.AutoSize = True
        Me.lblNoCredits_Line_1_No_CreditsLeft.Location = New System.Drawing.Point(0, 0)
        Me.lblNoCredits_Line_1_No_CreditsLeft.Name = "lblNoCredits_Line_1_No_CreditsLeft"
        Me.lblNoCredits_Line_1_No_CreditsLeft.Size = New System.Drawing.Size(312, 13)
        Me.lblNoCredits_Line_1_No_CreditsLeft.TabIndex = 0
        Me.lblNoCredits_Line_1_No_CreditsLeft.Text = "You have no credits left, so you cannot generate an official EPC."
        '
        'frmCheckCredits
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(514, 148)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlNoCreditsLeft)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnGenerateEPCunwatermarked)
        Me.Controls.Add(Me.btnGenerateEPCwatermarked)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCheckCredits"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Checking credits"
        Me.pnlNoCreditsLeft.ResumeLayout(False)
        Me.pnlNoCreditsLeft.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
