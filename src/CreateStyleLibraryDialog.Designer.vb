Partial Class CreateStyleLibraryDialog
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

    Friend WithEvents CreationMethodLabel As System.Windows.Forms.Label
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents CreationMethodComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents NewLibraryLabel As System.Windows.Forms.Label
    Friend WithEvents NewLibraryButton As System.Windows.Forms.Button
    Friend WithEvents SourceLibraryLabel As System.Windows.Forms.Label
    Friend WithEvents SourceLibraryButton As System.Windows.Forms.Button
    Friend WithEvents SourceLibraryBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents SourceLibraryComboBox As StyleLibraryComboBox
    Public WithEvents NewLibraryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CreateStyleLibraryDialog))
        Me.CreationMethodLabel = New System.Windows.Forms.Label()
        Me.CreationMethodComboBox = New System.Windows.Forms.ComboBox()
        Me.NewLibraryLabel = New System.Windows.Forms.Label()
        Me.NewLibraryTextBox = New System.Windows.Forms.TextBox()
        Me.NewLibraryButton = New System.Windows.Forms.Button()
        Me.SourceLibraryLabel = New System.Windows.Forms.Label()
        Me.SourceLibraryButton = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.SourceLibraryBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.SourceLibraryComboBox = New StyleLibraryComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'CreationMethodLabel
        '
        Me.CreationMethodLabel.AccessibleDescription = resources.GetString("CreationMethodLabel.AccessibleDescription")
        Me.CreationMethodLabel.AccessibleName = resources.GetString("CreationMethodLabel.AccessibleName")
        Me.CreationMethodLabel.Anchor = CType(resources.GetObject("CreationMethodLabel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.CreationMethodLabel.AutoSize = CType(resources.GetObject("CreationMethodLabel.AutoSize"), Boolean)
        Me.CreationMethodLabel.CausesValidation = False
        Me.CreationMethodLabel.Dock = CType(resources.GetObject("CreationMethodLabel.Dock"), System.Windows.Forms.DockStyle)
        Me.CreationMethodLabel.Enabled = CType(resources.GetObject("CreationMethodLabel.Enabled"), Boolean)
        Me.CreationMethodLabel.Font = CType(resources.GetObject("CreationMethodLabel.Font"), System.Drawing.Font)
        Me.CreationMethodLabel.Image = CType(resources.GetObject("CreationMethodLabel.Image"), System.Drawing.Image)
        Me.CreationMethodLabel.ImageAlign = CType(resources.GetObject("CreationMethodLabel.ImageAlign"), System.Drawing.ContentAlignment)
        Me.CreationMethodLabel.ImageIndex = CType(resources.GetObject("CreationMethodLabel.ImageIndex"), Integer)
        Me.CreationMethodLabel.ImeMode = CType(resources.GetObject("CreationMethodLabel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.CreationMethodLabel.Location = CType(resources.GetObject("CreationMethodLabel.Location"), System.Drawing.Point)
        Me.CreationMethodLabel.Name = "CreationMethodLabel"
        Me.CreationMethodLabel.RightToLeft = CType(resources.GetObject("CreationMethodLabel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.CreationMethodLabel.Size = CType(resources.GetObject("CreationMethodLabel.Size"), System.Drawing.Size)
        Me.CreationMethodLabel.TabIndex = CType(resources.GetObject("CreationMethodLabel.TabIndex"), Integer)
        Me.CreationMethodLabel.Text = resources.GetString("CreationMethodLabel.Text")
        Me.CreationMethodLabel.TextAlign = CType(resources.GetObject("CreationMethodLabel.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.CreationMethodLabel, resources.GetString("CreationMethodLabel.ToolTip"))
        Me.CreationMethodLabel.Visible = CType(resources.GetObject("CreationMethodLabel.Visible"), Boolean)
        '
        'CreationMethodComboBox
        '
        Me.CreationMethodComboBox.AccessibleDescription = resources.GetString("CreationMethodComboBox.AccessibleDescription")
        Me.CreationMethodComboBox.AccessibleName = resources.GetString("CreationMethodComboBox.AccessibleName")
        Me.CreationMethodComboBox.Anchor = CType(resources.GetObject("CreationMethodComboBox.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.CreationMethodComboBox.BackgroundImage = CType(resources.GetObject("CreationMethodComboBox.BackgroundImage"), System.Drawing.Image)
        Me.CreationMethodComboBox.CausesValidation = False
        Me.CreationMethodComboBox.Dock = CType(resources.GetObject("CreationMethodComboBox.Dock"), System.Windows.Forms.DockStyle)
        Me.CreationMethodComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CreationMethodComboBox.Enabled = CType(resources.GetObject("CreationMethodComboBox.Enabled"), Boolean)
        Me.CreationMethodComboBox.Font = CType(resources.GetObject("CreationMethodComboBox.Font"), System.Drawing.Font)
        Me.CreationMethodComboBox.ImeMode = CType(resources.GetObject("CreationMethodComboBox.ImeMode"), System.Windows.Forms.ImeMode)
        Me.CreationMethodComboBox.IntegralHeight = CType(resources.GetObject("CreationMethodComboBox.IntegralHeight"), Boolean)
        Me.CreationMethodComboBox.ItemHeight = CType(resources.GetObject("CreationMethodComboBox.ItemHeight"), Integer)
        Me.CreationMethodComboBox.Items.AddRange(New Object() {resources.GetString("CreationMethodComboBox.Items"), resources.GetString("CreationMethodComboBox.Items1")})
        Me.CreationMethodComboBox.Location = CType(resources.GetObject("CreationMethodComboBox.Location"), System.Drawing.Point)
        Me.CreationMethodComboBox.MaxDropDownItems = CType(resources.GetObject("CreationMethodComboBox.MaxDropDownItems"), Integer)
        Me.CreationMethodComboBox.MaxLength = CType(resources.GetObject("CreationMethodComboBox.MaxLength"), Integer)
        Me.CreationMethodComboBox.Name = "CreationMethodComboBox"
        Me.CreationMethodComboBox.RightToLeft = CType(resources.GetObject("CreationMethodComboBox.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.CreationMethodComboBox.Size = CType(resources.GetObject("CreationMethodComboBox.Size"), System.Drawing.Size)
        Me.CreationMethodComboBox.TabIndex = CType(resources.GetObject("CreationMethodComboBox.TabIndex"), Integer)
        Me.CreationMethodComboBox.Text = resources.GetString("CreationMethodComboBox.Text")
        Me.ToolTip1.SetToolTip(Me.CreationMethodComboBox, resources.GetString("CreationMethodComboBox.ToolTip"))
        Me.CreationMethodComboBox.Visible = CType(resources.GetObject("CreationMethodComboBox.Visible"), Boolean)
        '
        'NewLibraryLabel
        '
        Me.NewLibraryLabel.AccessibleDescription = resources.GetString("NewLibraryLabel.AccessibleDescription")
        Me.NewLibraryLabel.AccessibleName = resources.GetString("NewLibraryLabel.AccessibleName")
        Me.NewLibraryLabel.Anchor = CType(resources.GetObject("NewLibraryLabel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.NewLibraryLabel.AutoSize = CType(resources.GetObject("NewLibraryLabel.AutoSize"), Boolean)
        Me.NewLibraryLabel.CausesValidation = False
        Me.NewLibraryLabel.Dock = CType(resources.GetObject("NewLibraryLabel.Dock"), System.Windows.Forms.DockStyle)
        Me.NewLibraryLabel.Enabled = CType(resources.GetObject("NewLibraryLabel.Enabled"), Boolean)
        Me.NewLibraryLabel.Font = CType(resources.GetObject("NewLibraryLabel.Font"), System.Drawing.Font)
        Me.NewLibraryLabel.Image = CType(resources.GetObject("NewLibraryLabel.Image"), System.Drawing.Image)
        Me.NewLibraryLabel.ImageAlign = CType(resources.GetObject("NewLibraryLabel.ImageAlign"), System.Drawing.ContentAlignment)
        Me.NewLibraryLabel.ImageIndex = CType(resources.GetObject("NewLibraryLabel.ImageIndex"), Integer)
        Me.NewLibraryLabel.ImeMode = CType(resources.GetObject("NewLibraryLabel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.NewLibraryLabel.Location = CType(resources.GetObject("NewLibraryLabel.Location"), System.Drawing.Point)
        Me.NewLibraryLabel.Name = "NewLibraryLabel"
        Me.NewLibraryLabel.RightToLeft = CType(resources.GetObject("NewLibraryLabel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.NewLibraryLabel.Size = CType(resources.GetObject("NewLibraryLabel.Size"), System.Drawing.Size)
        Me.NewLibraryLabel.TabIndex = CType(resources.GetObject("NewLibraryLabel.TabIndex"), Integer)
        Me.NewLibraryLabel.Text = resources.GetString("NewLibraryLabel.Text")
        Me.NewLibraryLabel.TextAlign = CType(resources.GetObject("NewLibraryLabel.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.NewLibraryLabel, resources.GetString("NewLibraryLabel.ToolTip"))
        Me.NewLibraryLabel.Visible = CType(resources.GetObject("NewLibraryLabel.Visible"), Boolean)
        '
        'NewLibraryTextBox
        '
        Me.NewLibraryTextBox.AccessibleDescription = resources.GetString("NewLibraryTextBox.AccessibleDescription")
        Me.NewLibraryTextBox.AccessibleName = resources.GetString("NewLibraryTextBox.AccessibleName")
        Me.NewLibraryTextBox.Anchor = CType(resources.GetObject("NewLibraryTextBox.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.NewLibraryTextBox.AutoSize = CType(resources.GetObject("NewLibraryTextBox.AutoSize"), Boolean)
        Me.NewLibraryTextBox.BackgroundImage = CType(resources.GetObject("NewLibraryTextBox.BackgroundImage"), System.Drawing.Image)
        Me.NewLibraryTextBox.CausesValidation = False
        Me.NewLibraryTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.NewLibraryTextBox.Dock = CType(resources.GetObject("NewLibraryTextBox.Dock"), System.Windows.Forms.DockStyle)
        Me.NewLibraryTextBox.Enabled = CType(resources.GetObject("NewLibraryTextBox.Enabled"), Boolean)
        Me.NewLibraryTextBox.Font = CType(resources.GetObject("NewLibraryTextBox.Font"), System.Drawing.Font)
        Me.NewLibraryTextBox.ImeMode = CType(resources.GetObject("NewLibraryTextBox.ImeMode"), System.Windows.Forms.ImeMode)
        Me.NewLibraryTextBox.Location = CType(resources.GetObject("NewLibraryTextBox.Location"), System.Drawing.Point)
        Me.NewLibraryTextBox.MaxLength = CType(resources.GetObject("NewLibraryTextBox.MaxLength"), Integer)
        Me.NewLibraryTextBox.Multiline = CType(resources.GetObject("NewLibraryTextBox.Multiline"), Boolean)
        Me.NewLibraryTextBox.Name = "NewLibraryTextBox"
        Me.NewLibraryTextBox.PasswordChar = CType(resources.GetObject("NewLibraryTextBox.PasswordChar"), Char)
        Me.NewLibraryTextBox.RightToLeft = CType(resources.GetObject("NewLibraryTextBox.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.NewLibraryTextBox.ScrollBars = CType(resources.GetObject("NewLibraryTextBox.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.NewLibraryTextBox.Size = CType(resources.GetObject("NewLibraryTextBox.Size"), System.Drawing.Size)
        Me.NewLibraryTextBox.TabIndex = CType(resources.GetObject("NewLibraryTextBox.TabIndex"), Integer)
        Me.NewLibraryTextBox.Text = resources.GetString("NewLibraryTextBox.Text")
        Me.NewLibraryTextBox.TextAlign = CType(resources.GetObject("NewLibraryTextBox.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip1.SetToolTip(Me.NewLibraryTextBox, resources.GetString("NewLibraryTextBox.ToolTip"))
        Me.NewLibraryTextBox.Visible = CType(resources.GetObject("NewLibraryTextBox.Visible"), Boolean)
        Me.NewLibraryTextBox.WordWrap = CType(resources.GetObject("NewLibraryTextBox.WordWrap"), Boolean)
        '
        'NewLibraryButton
        '
        Me.NewLibraryButton.AccessibleDescription = resources.GetString("NewLibraryButton.AccessibleDescription")
        Me.NewLibraryButton.AccessibleName = resources.GetString("NewLibraryButton.AccessibleName")
        Me.NewLibraryButton.Anchor = CType(resources.GetObject("NewLibraryButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.NewLibraryButton.BackgroundImage = CType(resources.GetObject("NewLibraryButton.BackgroundImage"), System.Drawing.Image)
        Me.NewLibraryButton.CausesValidation = False
        Me.NewLibraryButton.Dock = CType(resources.GetObject("NewLibraryButton.Dock"), System.Windows.Forms.DockStyle)
        Me.NewLibraryButton.Enabled = CType(resources.GetObject("NewLibraryButton.Enabled"), Boolean)
        Me.NewLibraryButton.FlatStyle = CType(resources.GetObject("NewLibraryButton.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.NewLibraryButton.Font = CType(resources.GetObject("NewLibraryButton.Font"), System.Drawing.Font)
        Me.NewLibraryButton.Image = CType(resources.GetObject("NewLibraryButton.Image"), System.Drawing.Image)
        Me.NewLibraryButton.ImageAlign = CType(resources.GetObject("NewLibraryButton.ImageAlign"), System.Drawing.ContentAlignment)
        Me.NewLibraryButton.ImageIndex = CType(resources.GetObject("NewLibraryButton.ImageIndex"), Integer)
        Me.NewLibraryButton.ImeMode = CType(resources.GetObject("NewLibraryButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.NewLibraryButton.Location = CType(resources.GetObject("NewLibraryButton.Location"), System.Drawing.Point)
        Me.NewLibraryButton.Name = "NewLibraryButton"
        Me.NewLibraryButton.RightToLeft = CType(resources.GetObject("NewLibraryButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.NewLibraryButton.Size = CType(resources.GetObject("NewLibraryButton.Size"), System.Drawing.Size)
        Me.NewLibraryButton.TabIndex = CType(resources.GetObject("NewLibraryButton.TabIndex"), Integer)
        Me.NewLibraryButton.Text = resources.GetString("NewLibraryButton.Text")
        Me.NewLibraryButton.TextAlign = CType(resources.GetObject("NewLibraryButton.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.NewLibraryButton, resources.GetString("NewLibraryButton.ToolTip"))
        Me.NewLibraryButton.Visible = CType(resources.GetObject("NewLibraryButton.Visible"), Boolean)
        '
        'SourceLibraryLabel
        '
        Me.SourceLibraryLabel.AccessibleDescription = resources.GetString("SourceLibraryLabel.AccessibleDescription")
        Me.SourceLibraryLabel.AccessibleName = resources.GetString("SourceLibraryLabel.AccessibleName")
        Me.SourceLibraryLabel.Anchor = CType(resources.GetObject("SourceLibraryLabel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.SourceLibraryLabel.AutoSize = CType(resources.GetObject("SourceLibraryLabel.AutoSize"), Boolean)
        Me.SourceLibraryLabel.CausesValidation = False
        Me.SourceLibraryLabel.Dock = CType(resources.GetObject("SourceLibraryLabel.Dock"), System.Windows.Forms.DockStyle)
        Me.SourceLibraryLabel.Enabled = CType(resources.GetObject("SourceLibraryLabel.Enabled"), Boolean)
        Me.SourceLibraryLabel.Font = CType(resources.GetObject("SourceLibraryLabel.Font"), System.Drawing.Font)
        Me.SourceLibraryLabel.Image = CType(resources.GetObject("SourceLibraryLabel.Image"), System.Drawing.Image)
        Me.SourceLibraryLabel.ImageAlign = CType(resources.GetObject("SourceLibraryLabel.ImageAlign"), System.Drawing.ContentAlignment)
        Me.SourceLibraryLabel.ImageIndex = CType(resources.GetObject("SourceLibraryLabel.ImageIndex"), Integer)
        Me.SourceLibraryLabel.ImeMode = CType(resources.GetObject("SourceLibraryLabel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.SourceLibraryLabel.Location = CType(resources.GetObject("SourceLibraryLabel.Location"), System.Drawing.Point)
        Me.SourceLibraryLabel.Name = "SourceLibraryLabel"
        Me.SourceLibraryLabel.RightToLeft = CType(resources.GetObject("SourceLibraryLabel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.SourceLibraryLabel.Size = CType(resources.GetObject("SourceLibraryLabel.Size"), System.Drawing.Size)
        Me.SourceLibraryLabel.TabIndex = CType(resources.GetObject("SourceLibraryLabel.TabIndex"), Integer)
        Me.SourceLibraryLabel.Text = resources.GetString("SourceLibraryLabel.Text")
        Me.SourceLibraryLabel.TextAlign = CType(resources.GetObject("SourceLibraryLabel.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.SourceLibraryLabel, resources.GetString("SourceLibraryLabel.ToolTip"))
        Me.SourceLibraryLabel.Visible = CType(resources.GetObject("SourceLibraryLabel.Visible"), Boolean)
        '
        'SourceLibraryButton
        '
        Me.SourceLibraryButton.AccessibleDescription = resources.GetString("SourceLibraryButton.AccessibleDescription")
        Me.SourceLibraryButton.AccessibleName = resources.GetString("SourceLibraryButton.AccessibleName")
        Me.SourceLibraryButton.Anchor = CType(resources.GetObject("SourceLibraryButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.SourceLibraryButton.BackgroundImage = CType(resources.GetObject("SourceLibraryButton.BackgroundImage"), System.Drawing.Image)
        Me.SourceLibraryButton.CausesValidation = False
        Me.SourceLibraryButton.Dock = CType(resources.GetObject("SourceLibraryButton.Dock"), System.Windows.Forms.DockStyle)
        Me.SourceLibraryButton.Enabled = CType(resources.GetObject("SourceLibraryButton.Enabled"), Boolean)
        Me.SourceLibraryButton.FlatStyle = CType(resources.GetObject("SourceLibraryButton.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.SourceLibraryButton.Font = CType(resources.GetObject("SourceLibraryButton.Font"), System.Drawing.Font)
        Me.SourceLibraryButton.Image = CType(resources.GetObject("SourceLibraryButton.Image"), System.Drawing.Image)
        Me.SourceLibraryButton.ImageAlign = CType(resources.GetObject("SourceLibraryButton.ImageAlign"), System.Drawing.ContentAlignment)
        Me.SourceLibraryButton.ImageIndex = CType(resources.GetObject("SourceLibraryButton.ImageIndex"), Integer)
        Me.SourceLibraryButton.ImeMode = CType(resources.GetObject("SourceLibraryButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.SourceLibraryButton.Location = CType(resources.GetObject("SourceLibraryButton.Location"), System.Drawing.Point)
        Me.SourceLibraryButton.Name = "SourceLibraryButton"
        Me.SourceLibraryButton.RightToLeft = CType(resources.GetObject("SourceLibraryButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.SourceLibraryButton.Size = CType(resources.GetObject("SourceLibraryButton.Size"), System.Drawing.Size)
        Me.SourceLibraryButton.TabIndex = CType(resources.GetObject("SourceLibraryButton.TabIndex"), Integer)
        Me.SourceLibraryButton.Text = resources.GetString("SourceLibraryButton.Text")
        Me.SourceLibraryButton.TextAlign = CType(resources.GetObject("SourceLibraryButton.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.SourceLibraryButton, resources.GetString("SourceLibraryButton.ToolTip"))
        Me.SourceLibraryButton.Visible = CType(resources.GetObject("SourceLibraryButton.Visible"), Boolean)
        '
        'HelpButton
        '
        Me.HelpButton.AccessibleDescription = resources.GetString("HelpButton.AccessibleDescription")
        Me.HelpButton.AccessibleName = resources.GetString("HelpButton.AccessibleName")
        Me.HelpButton.Anchor = CType(resources.GetObject("HelpButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.BackgroundImage = CType(resources.GetObject("HelpButton.BackgroundImage"), System.Drawing.Image)
        Me.HelpButton.CausesValidation = False
        Me.HelpButton.Dock = CType(resources.GetObject("HelpButton.Dock"), System.Windows.Forms.DockStyle)
        Me.HelpButton.Enabled = CType(resources.GetObject("HelpButton.Enabled"), Boolean)
        Me.HelpButton.FlatStyle = CType(resources.GetObject("HelpButton.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.HelpButton.Font = CType(resources.GetObject("HelpButton.Font"), System.Drawing.Font)
        Me.HelpButton.Image = CType(resources.GetObject("HelpButton.Image"), System.Drawing.Image)
        Me.HelpButton.ImageAlign = CType(resources.GetObject("HelpButton.ImageAlign"), System.Drawing.ContentAlignment)
        Me.HelpButton.ImageIndex = CType(resources.GetObject("HelpButton.ImageIndex"), Integer)
        Me.HelpButton.ImeMode = CType(resources.GetObject("HelpButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.HelpButton.Location = CType(resources.GetObject("HelpButton.Location"), System.Drawing.Point)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.RightToLeft = CType(resources.GetObject("HelpButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpButton.Size = CType(resources.GetObject("HelpButton.Size"), System.Drawing.Size)
        Me.HelpButton.TabIndex = CType(resources.GetObject("HelpButton.TabIndex"), Integer)
        Me.HelpButton.Text = resources.GetString("HelpButton.Text")
        Me.HelpButton.TextAlign = CType(resources.GetObject("HelpButton.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.HelpButton, resources.GetString("HelpButton.ToolTip"))
        Me.HelpButton.Visible = CType(resources.GetObject("HelpButton.Visible"), Boolean)
        '
        'OKButton
        '
        Me.OKButton.AccessibleDescription = resources.GetString("OKButton.AccessibleDescription")
        Me.OKButton.AccessibleName = resources.GetString("OKButton.AccessibleName")
        Me.OKButton.Anchor = CType(resources.GetObject("OKButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.OKButton.BackgroundImage = CType(resources.GetObject("OKButton.BackgroundImage"), System.Drawing.Image)
        Me.OKButton.CausesValidation = False
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKButton.Dock = CType(resources.GetObject("OKButton.Dock"), System.Windows.Forms.DockStyle)
        Me.OKButton.Enabled = CType(resources.GetObject("OKButton.Enabled"), Boolean)
        Me.OKButton.FlatStyle = CType(resources.GetObject("OKButton.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.OKButton.Font = CType(resources.GetObject("OKButton.Font"), System.Drawing.Font)
        Me.OKButton.Image = CType(resources.GetObject("OKButton.Image"), System.Drawing.Image)
        Me.OKButton.ImageAlign = CType(resources.GetObject("OKButton.ImageAlign"), System.Drawing.ContentAlignment)
        Me.OKButton.ImageIndex = CType(resources.GetObject("OKButton.ImageIndex"), Integer)
        Me.OKButton.ImeMode = CType(resources.GetObject("OKButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.OKButton.Location = CType(resources.GetObject("OKButton.Location"), System.Drawing.Point)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.RightToLeft = CType(resources.GetObject("OKButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.OKButton.Size = CType(resources.GetObject("OKButton.Size"), System.Drawing.Size)
        Me.OKButton.TabIndex = CType(resources.GetObject("OKButton.TabIndex"), Integer)
        Me.OKButton.Text = resources.GetString("OKButton.Text")
        Me.OKButton.TextAlign = CType(resources.GetObject("OKButton.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.OKButton, resources.GetString("OKButton.ToolTip"))
        Me.OKButton.Visible = CType(resources.GetObject("OKButton.Visible"), Boolean)
        '
        'CancelButton
        '
        Me.CancelButton.AccessibleDescription = resources.GetString("CancelButton.AccessibleDescription")
        Me.CancelButton.AccessibleName = resources.GetString("CancelButton.AccessibleName")
        Me.CancelButton.Anchor = CType(resources.GetObject("CancelButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.BackgroundImage = CType(resources.GetObject("CancelButton.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton.CausesValidation = False
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Dock = CType(resources.GetObject("CancelButton.Dock"), System.Windows.Forms.DockStyle)
        Me.CancelButton.Enabled = CType(resources.GetObject("CancelButton.Enabled"), Boolean)
        Me.CancelButton.FlatStyle = CType(resources.GetObject("CancelButton.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.CancelButton.Font = CType(resources.GetObject("CancelButton.Font"), System.Drawing.Font)
        Me.CancelButton.Image = CType(resources.GetObject("CancelButton.Image"), System.Drawing.Image)
        Me.CancelButton.ImageAlign = CType(resources.GetObject("CancelButton.ImageAlign"), System.Drawing.ContentAlignment)
        Me.CancelButton.ImageIndex = CType(resources.GetObject("CancelButton.ImageIndex"), Integer)
        Me.CancelButton.ImeMode = CType(resources.GetObject("CancelButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.CancelButton.Location = CType(resources.GetObject("CancelButton.Location"), System.Drawing.Point)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.RightToLeft = CType(resources.GetObject("CancelButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.CancelButton.Size = CType(resources.GetObject("CancelButton.Size"), System.Drawing.Size)
        Me.CancelButton.TabIndex = CType(resources.GetObject("CancelButton.TabIndex"), Integer)
        Me.CancelButton.Text = resources.GetString("CancelButton.Text")
        Me.CancelButton.TextAlign = CType(resources.GetObject("CancelButton.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.CancelButton, resources.GetString("CancelButton.ToolTip"))
        Me.CancelButton.Visible = CType(resources.GetObject("CancelButton.Visible"), Boolean)
        '
        'SourceLibraryBrowserDialog
        '
        Me.SourceLibraryBrowserDialog.Description = resources.GetString("SourceLibraryBrowserDialog.Description")
        Me.SourceLibraryBrowserDialog.SelectedPath = resources.GetString("SourceLibraryBrowserDialog.SelectedPath")
        Me.SourceLibraryBrowserDialog.ShowNewFolderButton = False
        '
        'SourceLibraryComboBox
        '
        Me.SourceLibraryComboBox.AccessibleDescription = resources.GetString("SourceLibraryComboBox.AccessibleDescription")
        Me.SourceLibraryComboBox.AccessibleName = resources.GetString("SourceLibraryComboBox.AccessibleName")
        Me.SourceLibraryComboBox.Anchor = CType(resources.GetObject("SourceLibraryComboBox.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.SourceLibraryComboBox.BackgroundImage = CType(resources.GetObject("SourceLibraryComboBox.BackgroundImage"), System.Drawing.Image)
        Me.SourceLibraryComboBox.Dock = CType(resources.GetObject("SourceLibraryComboBox.Dock"), System.Windows.Forms.DockStyle)
        Me.SourceLibraryComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.SourceLibraryComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SourceLibraryComboBox.Enabled = CType(resources.GetObject("SourceLibraryComboBox.Enabled"), Boolean)
        Me.SourceLibraryComboBox.Font = CType(resources.GetObject("SourceLibraryComboBox.Font"), System.Drawing.Font)
        Me.SourceLibraryComboBox.ImeMode = CType(resources.GetObject("SourceLibraryComboBox.ImeMode"), System.Windows.Forms.ImeMode)
        Me.SourceLibraryComboBox.IntegralHeight = CType(resources.GetObject("SourceLibraryComboBox.IntegralHeight"), Boolean)
        Me.SourceLibraryComboBox.ItemHeight = CType(resources.GetObject("SourceLibraryComboBox.ItemHeight"), Integer)
        Me.SourceLibraryComboBox.Location = CType(resources.GetObject("SourceLibraryComboBox.Location"), System.Drawing.Point)
        Me.SourceLibraryComboBox.MaxDropDownItems = CType(resources.GetObject("SourceLibraryComboBox.MaxDropDownItems"), Integer)
        Me.SourceLibraryComboBox.MaxLength = CType(resources.GetObject("SourceLibraryComboBox.MaxLength"), Integer)
        Me.SourceLibraryComboBox.Name = "SourceLibraryComboBox"
        Me.SourceLibraryComboBox.ReadOnlyItemsEnabled = True
        Me.SourceLibraryComboBox.RightToLeft = CType(resources.GetObject("SourceLibraryComboBox.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.SourceLibraryComboBox.Size = CType(resources.GetObject("SourceLibraryComboBox.Size"), System.Drawing.Size)
        Me.SourceLibraryComboBox.TabIndex = CType(resources.GetObject("SourceLibraryComboBox.TabIndex"), Integer)
        Me.SourceLibraryComboBox.Text = resources.GetString("SourceLibraryComboBox.Text")
        Me.ToolTip1.SetToolTip(Me.SourceLibraryComboBox, resources.GetString("SourceLibraryComboBox.ToolTip"))
        Me.SourceLibraryComboBox.Visible = CType(resources.GetObject("SourceLibraryComboBox.Visible"), Boolean)
        '
        'CreateStyleLibraryDialog
        '
        Me.AcceptButton = Me.OKButton
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CausesValidation = False
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.SourceLibraryComboBox)
        Me.Controls.Add(Me.NewLibraryTextBox)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.SourceLibraryButton)
        Me.Controls.Add(Me.SourceLibraryLabel)
        Me.Controls.Add(Me.NewLibraryButton)
        Me.Controls.Add(Me.NewLibraryLabel)
        Me.Controls.Add(Me.CreationMethodComboBox)
        Me.Controls.Add(Me.CreationMethodLabel)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimizeBox = False
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "CreateStyleLibraryDialog"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.ResumeLayout(False)

    End Sub

End Class
