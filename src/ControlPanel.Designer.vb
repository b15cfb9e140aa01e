Partial Class ControlPanel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents pnlChangePharmacy As System.Windows.Forms.Panel
    Friend WithEvents lblOrderID As System.Windows.Forms.Label
    Friend WithEvents txtOrderID As System.Windows.Forms.TextBox
    Friend WithEvents cboPharmacyID As System.Windows.Forms.ComboBox
    Friend WithEvents btnChangePharmacy As System.Windows.Forms.Button
    Friend WithEvents lblChangePharmacy As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnFindOrder As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ControlPanel))
        Me.pnlChangePharmacy = New System.Windows.Forms.Panel()
        Me.btnFindOrder = New System.Windows.Forms.Button()
        Me.lblChangePharmacy = New System.Windows.Forms.Label()
        Me.btnChangePharmacy = New System.Windows.Forms.Button()
        Me.cboPharmacyID = New System.Windows.Forms.ComboBox()
        Me.txtOrderID = New System.Windows.Forms.TextBox()
        Me.lblOrderID = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainMenuChangePharmacy = New System.Windows.Forms.MainMenu()
        Me.mnuOptions = New System.Windows.Forms.MenuItem()
        Me.pnlChangePharmacy.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlChangePharmacy
        '
        Me.pnlChangePharmacy.Controls.Add(Me.btnFindOrder)
        Me.pnlChangePharmacy.Controls.Add(Me.lblChangePharmacy)
        Me.pnlChangePharmacy.Controls.Add(Me.btnChangePharmacy)
        Me.pnlChangePharmacy.Controls.Add(Me.cboPharmacyID)
        Me.pnlChangePharmacy.Controls.Add(Me.txtOrderID)
        Me.pnlChangePharmacy.Controls.Add(Me.lblOrderID)
        Me.pnlChangePharmacy.Location = New System.Drawing.Point(16, 16)
        Me.pnlChangePharmacy.Name = "pnlChangePharmacy"
        Me.pnlChangePharmacy.Size = New System.Drawing.Size(496, 248)
        Me.pnlChangePharmacy.TabIndex = 0
        '
        'btnFindOrder
        '
        Me.btnFindOrder.Location = New System.Drawing.Point(112, 112)
        Me.btnFindOrder.Name = "btnFindOrder"
        Me.btnFindOrder.Size = New System.Drawing.Size(272, 32)
        Me.btnFindOrder.TabIndex = 3
        Me.btnFindOrder.Text = "&Find Order"
        '
        'lblChangePharmacy
        '
        Me.lblChangePharmacy.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChangePharmacy.Location = New System.Drawing.Point(24, 24)
        Me.lblChangePharmacy.Name = "lblChangePharmacy"
        Me.lblChangePharmacy.Size = New System.Drawing.Size(456, 32)
        Me.lblChangePharmacy.TabIndex = 0
        Me.lblChangePharmacy.Text = "Change Pharmacy"
        Me.lblChangePharmacy.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnChangePharmacy
        '
        Me.btnChangePharmacy.Enabled = False
        Me.btnChangePharmacy.Location = New System.Drawing.Point(112, 200)
        Me.btnChangePharmacy.Name = "btnChangePharmacy"
        Me.btnChangePharmacy.Size = New System.Drawing.Size(272, 32)
        Me.btnChangePharmacy.TabIndex = 5
        Me.btnChangePharmacy.Text = "&Change To New Pharmacy"
        '
        'cboPharmacyID
        '
        Me.cboPharmacyID.Enabled = False
        Me.cboPharmacyID.Location = New System.Drawing.Point(200, 160)
        Me.cboPharmacyID.Name = "cboPharmacyID"
        Me.cboPharmacyID.Size = New System.Drawing.Size(168, 21)
        Me.cboPharmacyID.TabIndex = 4
        Me.cboPharmacyID.Text = "Select A Pharmacy"
        '
        'txtOrderID
        '
        Me.txtOrderID.Location = New System.Drawing.Point(200, 72)
        Me.txtOrderID.Name = "txtOrderID"
        Me.txtOrderID.Size = New System.Drawing.Size(168, 20)
        Me.txtOrderID.TabIndex = 2
        Me.txtOrderID.Text = ""
        '
        'lblOrderID
        '
        Me.lblOrderID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrderID.Location = New System.Drawing.Point(132, 72)
        Me.lblOrderID.Name = "lblOrderID"
        Me.lblOrderID.Size = New System.Drawing.Size(56, 24)
        Me.lblOrderID.TabIndex = 1
        Me.lblOrderID.Text = "OrderID: "
        Me.lblOrderID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MainMenuChangePharmacy
        '
        Me.MainMenuChangePharmacy.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOptions})
        '
        'mnuOptions
        '
        Me.mnuOptions.Index = 0
        Me.mnuOptions.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnuOptions.Text = "&Options"
        '
        'ControlPanel
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(528, 277)
        Me.Controls.Add(Me.pnlChangePharmacy)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenuChangePharmacy
        Me.Name = "ControlPanel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Change Pharmacy Control"
        Me.pnlChangePharmacy.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MainMenuChangePharmacy As System.Windows.Forms.MainMenu
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
End Class
