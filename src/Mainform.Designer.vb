<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadGPXFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoginToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoginToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProcessMysteryCachesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcessMultiCachesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.UseLastFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SymbolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AmberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchwarzToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlauToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrünToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViolettToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WeissToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EigenesSymbolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnlineDokumentationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AufToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GCName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Typ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Symbol = New System.Windows.Forms.DataGridViewImageColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Lat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Lon = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Notes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProcessLetterboxCachesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcessWherigoCachesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.AboutToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadGPXFileToolStripMenuItem, Me.ToolStripMenuItem1, Me.ExitToolStripMenuItem1})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        '
        'LoadGPXFileToolStripMenuItem
        '
        resources.ApplyResources(Me.LoadGPXFileToolStripMenuItem, "LoadGPXFileToolStripMenuItem")
        Me.LoadGPXFileToolStripMenuItem.Name = "LoadGPXFileToolStripMenuItem"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'ExitToolStripMenuItem1
        '
        resources.ApplyResources(Me.ExitToolStripMenuItem1, "ExitToolStripMenuItem1")
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoginToolStripMenuItem, Me.ToolStripSeparator1, Me.ProcessMysteryCachesToolStripMenuItem, Me.ProcessMultiCachesToolStripMenuItem, Me.ProcessLetterboxCachesToolStripMenuItem, Me.ProcessWherigoCachesToolStripMenuItem, Me.ToolStripMenuItem3, Me.UseLastFileToolStripMenuItem, Me.ToolStripMenuItem2, Me.SymbolToolStripMenuItem, Me.ToolStripMenuItem4})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        resources.ApplyResources(Me.SettingsToolStripMenuItem, "SettingsToolStripMenuItem")
        '
        'LoginToolStripMenuItem
        '
        Me.LoginToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoginToolStripMenuItem1, Me.LoginToolStripMenuItem2})
        Me.LoginToolStripMenuItem.Image = My.Resources._72
        Me.LoginToolStripMenuItem.Name = "LoginToolStripMenuItem"
        resources.ApplyResources(Me.LoginToolStripMenuItem, "LoginToolStripMenuItem")
        '
        'LoginToolStripMenuItem1
        '
        Me.LoginToolStripMenuItem1.Name = "LoginToolStripMenuItem1"
        resources.ApplyResources(Me.LoginToolStripMenuItem1, "LoginToolStripMenuItem1")
        '
        'LoginToolStripMenuItem2
        '
        Me.LoginToolStripMenuItem2.Name = "LoginToolStripMenuItem2"
        resources.ApplyResources(Me.LoginToolStripMenuItem2, "LoginToolStripMenuItem2")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ProcessMysteryCachesToolStripMenuItem
        '
        Me.ProcessMysteryCachesToolStripMenuItem.BackColor = System.Drawing.SystemColors.Control
        Me.ProcessMysteryCachesToolStripMenuItem.Name = "ProcessMysteryCachesToolStripMenuItem"
        resources.ApplyResources(Me.ProcessMysteryCachesToolStripMenuItem, "ProcessMysteryCachesToolStripMenuItem")
        '
        'ProcessMultiCachesToolStripMenuItem
        '
        Me.ProcessMultiCachesToolStripMenuItem.Name = "ProcessMultiCachesToolStripMenuItem"
        resources.ApplyResources(Me.ProcessMultiCachesToolStripMenuItem, "ProcessMultiCachesToolStripMenuItem")
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'UseLastFileToolStripMenuItem
        '
        Me.UseLastFileToolStripMenuItem.Name = "UseLastFileToolStripMenuItem"
        resources.ApplyResources(Me.UseLastFileToolStripMenuItem, "UseLastFileToolStripMenuItem")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'SymbolToolStripMenuItem
        '
        Me.SymbolToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AmberToolStripMenuItem, Me.SchwarzToolStripMenuItem, Me.BlauToolStripMenuItem, Me.GrünToolStripMenuItem, Me.OrangeToolStripMenuItem, Me.RotToolStripMenuItem, Me.ViolettToolStripMenuItem, Me.WeissToolStripMenuItem, Me.EigenesSymbolToolStripMenuItem})
        Me.SymbolToolStripMenuItem.Image = My.Resources._80
        Me.SymbolToolStripMenuItem.Name = "SymbolToolStripMenuItem"
        resources.ApplyResources(Me.SymbolToolStripMenuItem, "SymbolToolStripMenuItem")
        '
        'AmberToolStripMenuItem
        '
        Me.AmberToolStripMenuItem.Name = "AmberToolStripMenuItem"
        resources.ApplyResources(Me.AmberToolStripMenuItem, "AmberToolStripMenuItem")
        '
        'SchwarzToolStripMenuItem
        '
        Me.SchwarzToolStripMenuItem.Name = "SchwarzToolStripMenuItem"
        resources.ApplyResources(Me.SchwarzToolStripMenuItem, "SchwarzToolStripMenuItem")
        '
        'BlauToolStripMenuItem
        '
        Me.BlauToolStripMenuItem.Name = "BlauToolStripMenuItem"
        resources.ApplyResources(Me.BlauToolStripMenuItem, "BlauToolStripMenuItem")
        '
        'GrünToolStripMenuItem
        '
        Me.GrünToolStripMenuItem.Name = "GrünToolStripMenuItem"
        resources.ApplyResources(Me.GrünToolStripMenuItem, "GrünToolStripMenuItem")
        '
        'OrangeToolStripMenuItem
        '
        Me.OrangeToolStripMenuItem.Name = "OrangeToolStripMenuItem"
        resources.ApplyResources(Me.OrangeToolStripMenuItem, "OrangeToolStripMenuItem")
        '
        'RotToolStripMenuItem
        '
        Me.RotToolStripMenuItem.Name = "RotToolStripMenuItem"
        resources.ApplyResources(Me.RotToolStripMenuItem, "RotToolStripMenuItem")
        '
        'ViolettToolStripMenuItem
        '
        Me.ViolettToolStripMenuItem.Name = "ViolettToolStripMenuItem"
        resources.ApplyResources(Me.ViolettToolStripMenuItem, "ViolettToolStripMenuItem")
        '
        'WeissToolStripMenuItem
        '
        Me.WeissToolStripMenuItem.Name = "WeissToolStripMenuItem"
        resources.ApplyResources(Me.WeissToolStripMenuItem, "WeissToolStripMenuItem")
        '
        'EigenesSymbolToolStripMenuItem
        '
        Me.EigenesSymbolToolStripMenuItem.Name = "EigenesSymbolToolStripMenuItem"
        resources.ApplyResources(Me.EigenesSymbolToolStripMenuItem, "EigenesSymbolToolStripMenuItem")
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = My.Resources._96
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnlineDokumentationToolStripMenuItem, Me.AufToolStripMenuItem, Me.VersionToolStripMenuItem})
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        resources.ApplyResources(Me.AboutToolStripMenuItem, "AboutToolStripMenuItem")
        '
        'OnlineDokumentationToolStripMenuItem
        '
        Me.OnlineDokumentationToolStripMenuItem.Image = My.Resources._4
        Me.OnlineDokumentationToolStripMenuItem.Name = "OnlineDokumentationToolStripMenuItem"
        resources.ApplyResources(Me.OnlineDokumentationToolStripMenuItem, "OnlineDokumentationToolStripMenuItem")
        '
        'AufToolStripMenuItem
        '
        Me.AufToolStripMenuItem.Name = "AufToolStripMenuItem"
        resources.ApplyResources(Me.AufToolStripMenuItem, "AufToolStripMenuItem")
        '
        'VersionToolStripMenuItem
        '
        Me.VersionToolStripMenuItem.Image = My.Resources._91
        Me.VersionToolStripMenuItem.Name = "VersionToolStripMenuItem"
        resources.ApplyResources(Me.VersionToolStripMenuItem, "VersionToolStripMenuItem")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripProgressBar1, Me.ToolStripStatusLabel4})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        Me.ToolStripStatusLabel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        '
        'ToolStripStatusLabel2
        '
        resources.ApplyResources(Me.ToolStripStatusLabel2, "ToolStripStatusLabel2")
        Me.ToolStripStatusLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        '
        'ToolStripStatusLabel3
        '
        resources.ApplyResources(Me.ToolStripStatusLabel3, "ToolStripStatusLabel3")
        Me.ToolStripStatusLabel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        resources.ApplyResources(Me.ToolStripProgressBar1, "ToolStripProgressBar1")
        Me.ToolStripProgressBar1.Step = 1
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        resources.ApplyResources(Me.ToolStripStatusLabel4, "ToolStripStatusLabel4")
        Me.ToolStripStatusLabel4.Spring = True
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.Label2.Name = "Label2"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.DataGridView1, "DataGridView1")
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GCName, Me.Typ, Me.Symbol, Me.Description, Me.Lat, Me.Lon, Me.Notes})
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'GCName
        '
        resources.ApplyResources(Me.GCName, "GCName")
        Me.GCName.Name = "GCName"
        Me.GCName.ReadOnly = True
        '
        'Typ
        '
        resources.ApplyResources(Me.Typ, "Typ")
        Me.Typ.Name = "Typ"
        Me.Typ.ReadOnly = True
        '
        'Symbol
        '
        Me.Symbol.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.Symbol, "Symbol")
        Me.Symbol.Name = "Symbol"
        Me.Symbol.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Symbol.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'Description
        '
        resources.ApplyResources(Me.Description, "Description")
        Me.Description.Name = "Description"
        Me.Description.ReadOnly = True
        '
        'Lat
        '
        resources.ApplyResources(Me.Lat, "Lat")
        Me.Lat.Name = "Lat"
        Me.Lat.ReadOnly = True
        '
        'Lon
        '
        resources.ApplyResources(Me.Lon, "Lon")
        Me.Lon.Name = "Lon"
        Me.Lon.ReadOnly = True
        '
        'Notes
        '
        resources.ApplyResources(Me.Notes, "Notes")
        Me.Notes.Name = "Notes"
        Me.Notes.ReadOnly = True
        '
        'ProcessLetterboxCachesToolStripMenuItem
        '
        Me.ProcessLetterboxCachesToolStripMenuItem.Name = "ProcessLetterboxCachesToolStripMenuItem"
        resources.ApplyResources(Me.ProcessLetterboxCachesToolStripMenuItem, "ProcessLetterboxCachesToolStripMenuItem")
        '
        'ProcessWherigoCachesToolStripMenuItem
        '
        Me.ProcessWherigoCachesToolStripMenuItem.Name = "ProcessWherigoCachesToolStripMenuItem"
        resources.ApplyResources(Me.ProcessWherigoCachesToolStripMenuItem, "ProcessWherigoCachesToolStripMenuItem")
        '
        'MainForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProcessMysteryCachesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProcessMultiCachesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadGPXFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents OnlineDokumentationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AufToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LoginToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoginToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoginToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SymbolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AmberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchwarzToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlauToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GrünToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrangeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViolettToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WeissToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UseLastFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EigenesSymbolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents GCName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Typ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Symbol As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Lat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Lon As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Notes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProcessLetterboxCachesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProcessWherigoCachesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
