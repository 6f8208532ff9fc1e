Partial Public Class Translation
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
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents lblLanguage As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTextBoxColumn3 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn4 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridExisting As System.Windows.Forms.DataGrid
    Friend WithEvents comboLanguageNew As System.Windows.Forms.ComboBox
    Friend WithEvents butSearchExisting As System.Windows.Forms.Button
    Friend WithEvents butSearchNew As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radioAll As System.Windows.Forms.RadioButton
    Friend WithEvents radioToDo As System.Windows.Forms.RadioButton
    Friend WithEvents DataGridNew As System.Windows.Forms.DataGrid
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents radioNotSynch As System.Windows.Forms.RadioButton
    Friend WithEvents radioSynch As System.Windows.Forms.RadioButton
    Friend WithEvents comboLanguageExist As System.Windows.Forms.ComboBox
    Friend WithEvents txtSearchExist As System.Windows.Forms.TextBox
    Friend WithEvents txtSearchNew As System.Windows.Forms.TextBox
    Friend WithEvents miSortByRubric As System.Windows.Forms.MenuItem
    Friend WithEvents miSortByID As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenuGrid As System.Windows.Forms.ContextMenu
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents PanelPrimary As System.Windows.Forms.Panel
    Friend WithEvents PanelPrimaryFooter As System.Windows.Forms.Panel
    Friend WithEvents PanelPrimaryHeader As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents PanelSecondary As System.Windows.Forms.Panel
    Friend WithEvents PanelSecondaryFooter As System.Windows.Forms.Panel
    Friend WithEvents PanelSecondaryHeader As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents buttonSingleTerm As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Translation))
        Me.DataGridExisting = New System.Windows.Forms.DataGrid()
        Me.ContextMenuGrid = New System.Windows.Forms.ContextMenu()
        Me.miSortByRubric = New System.Windows.Forms.MenuItem()
        Me.miSortByID = New System.Windows.Forms.MenuItem()
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTextBoxColumn3 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.DataGridTextBoxColumn4 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.comboLanguageExist = New System.Windows.Forms.ComboBox()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.DataGridNew = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.lblLanguage = New System.Windows.Forms.Label()
        Me.comboLanguageNew = New System.Windows.Forms.ComboBox()
        Me.txtSearchExist = New System.Windows.Forms.TextBox()
        Me.butSearchExisting = New System.Windows.Forms.Button()
        Me.butSearchNew = New System.Windows.Forms.Button()
        Me.txtSearchNew = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.radioToDo = New System.Windows.Forms.RadioButton()
        Me.radioAll = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.radioNotSynch = New System.Windows.Forms.RadioButton()
        Me.radioSynch = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.PanelPrimary = New System.Windows.Forms.Panel()
        Me.PanelPrimaryHeader = New System.Windows.Forms.Panel()
        Me.PanelPrimaryFooter = New System.Windows.Forms.Panel()
        Me.buttonSingleTerm = New System.Windows.Forms.Button()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.PanelSecondary = New System.Windows.Forms.Panel()
        Me.PanelSecondaryHeader = New System.Windows.Forms.Panel()
        Me.PanelSecondaryFooter = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DataGridExisting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.PanelPrimary.SuspendLayout()
        Me.PanelPrimaryHeader.SuspendLayout()
        Me.PanelPrimaryFooter.SuspendLayout()
        Me.PanelSecondary.SuspendLayout()
        Me.PanelSecondaryHeader.SuspendLayout()
        Me.PanelSecondaryFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridExisting
        '
        Me.DataGridExisting.CaptionVisible = False
        Me.DataGridExisting.ContextMenu = Me.ContextMenuGrid
        Me.DataGridExisting.DataMember = ""
        Me.DataGridExisting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridExisting.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridExisting.Location = New System.Drawing.Point(5, 64)
        Me.DataGridExisting.Name = "DataGridExisting"
        Me.DataGridExisting.Size = New System.Drawing.Size(307, 306)
        Me.DataGridExisting.TabIndex = 0
        Me.DataGridExisting.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle2})
        '
        'ContextMenuGrid
        '
        Me.ContextMenuGrid.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miSortByRubric, Me.miSortByID})
        '
        'miSortByRubric
        '
        Me.miSortByRubric.Index = 0
        Me.miSortByRubric.Text = "Sort by Rubric"
        '
        'miSortByID
        '
        Me.miSortByID.Index = 1
        Me.miSortByID.Text = "Sort by ID"
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.DataGrid = Me.DataGridExisting
        Me.DataGridTableStyle2.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DataGridTextBoxColumn3, Me.DataGridTextBoxColumn4})
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.MappingName = "Concept"
        '
        'DataGridTextBoxColumn3
        '
        Me.DataGridTextBoxColumn3.Format = ""
        Me.DataGridTextBoxColumn3.FormatInfo = Nothing
        Me.DataGridTextBoxColumn3.HeaderText = "Concept"
        Me.DataGridTextBoxColumn3.MappingName = "Rubric"
        Me.DataGridTextBoxColumn3.Width = 230
        '
        'DataGridTextBoxColumn4
        '
        Me.DataGridTextBoxColumn4.Format = ""
        Me.DataGridTextBoxColumn4.FormatInfo = Nothing
        Me.DataGridTextBoxColumn4.HeaderText = "Id"
        Me.DataGridTextBoxColumn4.MappingName = "ConceptID"
        Me.DataGridTextBoxColumn4.ReadOnly = True
        Me.DataGridTextBoxColumn4.Width = 40
        '
        'comboLanguageExist
        '
        Me.comboLanguageExist.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comboLanguageExist.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboLanguageExist.Location = New System.Drawing.Point(24, 24)
        Me.comboLanguageExist.Name = "comboLanguageExist"
        Me.comboLanguageExist.Size = New System.Drawing.Size(203, 21)
        Me.comboLanguageExist.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.comboLanguageExist, "Language to translate from")
        '
        'lblGroup
        '
        Me.lblGroup.Location = New System.Drawing.Point(24, 8)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(136, 16)
        Me.lblGroup.TabIndex = 2
        Me.lblGroup.Text = "Existing Language"
        '
        'DataGridNew
        '
        Me.DataGridNew.CaptionVisible = False
        Me.DataGridNew.ContextMenu = Me.ContextMenuGrid
        Me.DataGridNew.DataMember = ""
        Me.DataGridNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridNew.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridNew.Location = New System.Drawing.Point(5, 64)
        Me.DataGridNew.Name = "DataGridNew"
        Me.DataGridNew.Size = New System.Drawing.Size(303, 306)
        Me.DataGridNew.TabIndex = 5
        Me.DataGridNew.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.DataGridNew
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DataGridTextBoxColumn1, Me.DataGridTextBoxColumn2})
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = "Concept"
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.Format = ""
        Me.DataGridTextBoxColumn1.FormatInfo = Nothing
        Me.DataGridTextBoxColumn1.HeaderText = "Concept"
        Me.DataGridTextBoxColumn1.MappingName = "Rubric"
        Me.DataGridTextBoxColumn1.Width = 230
        '
        'DataGridTextBoxColumn2
        '
        Me.DataGridTextBoxColumn2.Format = ""
        Me.DataGridTextBoxColumn2.FormatInfo = Nothing
        Me.DataGridTextBoxColumn2.HeaderText = "Id"
        Me.DataGridTextBoxColumn2.MappingName = "ConceptId"
        Me.DataGridTextBoxColumn2.ReadOnly = True
        Me.DataGridTextBoxColumn2.Width = 40
        '
        'lblLanguage
        '
        Me.lblLanguage.Location = New System.Drawing.Point(16, 8)
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblLanguage.Size = New System.Drawing.Size(112, 16)
        Me.lblLanguage.TabIndex = 9
        Me.lblLanguage.Text = "New Language"
        '
        'comboLanguageNew
        '
        Me.comboLanguageNew.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comboLanguageNew.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboLanguageNew.Location = New System.Drawing.Point(16, 24)
        Me.comboLanguageNew.Name = "comboLanguageNew"
        Me.comboLanguageNew.Size = New System.Drawing.Size(179, 21)
        Me.comboLanguageNew.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.comboLanguageNew, "Language to translate into")
        '
        'txtSearchExist
        '
        Me.txtSearchExist.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchExist.Location = New System.Drawing.Point(8, 32)
        Me.txtSearchExist.Name = "txtSearchExist"
        Me.txtSearchExist.Size = New System.Drawing.Size(192, 20)
        Me.txtSearchExist.TabIndex = 11
        Me.txtSearchExist.Text = ""
        '
        'butSearchExisting
        '
        Me.butSearchExisting.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butSearchExisting.Image = CType(resources.GetObject("butSearchExisting.Image"), System.Drawing.Image)
        Me.butSearchExisting.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.butSearchExisting.Location = New System.Drawing.Point(214, 16)
        Me.butSearchExisting.Name = "butSearchExisting"
        Me.butSearchExisting.Size = New System.Drawing.Size(48, 40)
        Me.butSearchExisting.TabIndex = 12
        Me.butSearchExisting.Text = "Go"
        Me.butSearchExisting.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'butSearchNew
        '
        Me.butSearchNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butSearchNew.Image = CType(resources.GetObject("butSearchNew.Image"), System.Drawing.Image)
        Me.butSearchNew.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.butSearchNew.Location = New System.Drawing.Point(246, 16)
        Me.butSearchNew.Name = "butSearchNew"
        Me.butSearchNew.Size = New System.Drawing.Size(48, 40)
        Me.butSearchNew.TabIndex = 14
        Me.butSearchNew.Text = "Go"
        Me.butSearchNew.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtSearchNew
        '
        Me.txtSearchNew.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchNew.Location = New System.Drawing.Point(88, 32)
        Me.txtSearchNew.Name = "txtSearchNew"
        Me.txtSearchNew.Size = New System.Drawing.Size(142, 20)
        Me.txtSearchNew.TabIndex = 13
        Me.txtSearchNew.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radioToDo)
        Me.GroupBox1.Controls.Add(Me.radioAll)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Right
        Me.GroupBox1.Location = New System.Drawing.Point(231, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(72, 56)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Show"
        '
        'radioToDo
        '
        Me.radioToDo.Location = New System.Drawing.Point(13, 33)
        Me.radioToDo.Name = "radioToDo"
        Me.radioToDo.Size = New System.Drawing.Size(51, 16)
        Me.radioToDo.TabIndex = 1
        Me.radioToDo.Text = "To do"
        '
        'radioAll
        '
        Me.radioAll.Checked = True
        Me.radioAll.Location = New System.Drawing.Point(14, 16)
        Me.radioAll.Name = "radioAll"
        Me.radioAll.Size = New System.Drawing.Size(40, 16)
        Me.radioAll.TabIndex = 0
        Me.radioAll.TabStop = True
        Me.radioAll.Text = "All"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.radioNotSynch)
        Me.GroupBox2.Controls.Add(Me.radioSynch)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(72, 64)
        Me.GroupBox2.TabIndex = 16
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Synch"
        '
        'radioNotSynch
        '
        Me.radioNotSynch.Location = New System.Drawing.Point(13, 33)
        Me.radioNotSynch.Name = "radioNotSynch"
        Me.radioNotSynch.Size = New System.Drawing.Size(51, 16)
        Me.radioNotSynch.TabIndex = 1
        Me.radioNotSynch.Text = "No"
        '
        'radioSynch
        '
        Me.radioSynch.Checked = True
        Me.radioSynch.Location = New System.Drawing.Point(14, 16)
        Me.radioSynch.Name = "radioSynch"
        Me.radioSynch.Size = New System.Drawing.Size(42, 16)
        Me.radioSynch.TabIndex = 0
        Me.radioSynch.TabStop = True
        Me.radioSynch.Text = "Yes"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 16)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Search"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(88, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Search"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem3})
        Me.MenuItem1.Text = "&File"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "Save"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "Exit"
        '
        'PanelPrimary
        '
        Me.PanelPrimary.Controls.Add(Me.DataGridExisting)
        Me.PanelPrimary.Controls.Add(Me.PanelPrimaryHeader)
        Me.PanelPrimary.Controls.Add(Me.PanelPrimaryFooter)
        Me.PanelPrimary.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelPrimary.DockPadding.Left = 5
        Me.PanelPrimary.Location = New System.Drawing.Point(0, 0)
        Me.PanelPrimary.Name = "PanelPrimary"
        Me.PanelPrimary.Size = New System.Drawing.Size(312, 426)
        Me.PanelPrimary.TabIndex = 19
        '
        'PanelPrimaryHeader
        '
        Me.PanelPrimaryHeader.Controls.Add(Me.txtSearchExist)
        Me.PanelPrimaryHeader.Controls.Add(Me.Label1)
        Me.PanelPrimaryHeader.Controls.Add(Me.butSearchExisting)
        Me.PanelPrimaryHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelPrimaryHeader.Location = New System.Drawing.Point(5, 0)
        Me.PanelPrimaryHeader.Name = "PanelPrimaryHeader"
        Me.PanelPrimaryHeader.Size = New System.Drawing.Size(307, 64)
        Me.PanelPrimaryHeader.TabIndex = 19
        '
        'PanelPrimaryFooter
        '
        Me.PanelPrimaryFooter.Controls.Add(Me.buttonSingleTerm)
        Me.PanelPrimaryFooter.Controls.Add(Me.lblGroup)
        Me.PanelPrimaryFooter.Controls.Add(Me.comboLanguageExist)
        Me.PanelPrimaryFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelPrimaryFooter.Location = New System.Drawing.Point(5, 370)
        Me.PanelPrimaryFooter.Name = "PanelPrimaryFooter"
        Me.PanelPrimaryFooter.Size = New System.Drawing.Size(307, 56)
        Me.PanelPrimaryFooter.TabIndex = 18
        '
        'buttonSingleTerm
        '
        Me.buttonSingleTerm.Image = CType(resources.GetObject("buttonSingleTerm.Image"), System.Drawing.Image)
        Me.buttonSingleTerm.Location = New System.Drawing.Point(256, 16)
        Me.buttonSingleTerm.Name = "buttonSingleTerm"
        Me.buttonSingleTerm.Size = New System.Drawing.Size(40, 24)
        Me.buttonSingleTerm.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.buttonSingleTerm, "Translate the highlighted term only")
        Me.buttonSingleTerm.Visible = False
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(312, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(7, 426)
        Me.Splitter1.TabIndex = 20
        Me.Splitter1.TabStop = False
        '
        'PanelSecondary
        '
        Me.PanelSecondary.Controls.Add(Me.DataGridNew)
        Me.PanelSecondary.Controls.Add(Me.PanelSecondaryHeader)
        Me.PanelSecondary.Controls.Add(Me.PanelSecondaryFooter)
        Me.PanelSecondary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSecondary.DockPadding.Left = 5
        Me.PanelSecondary.DockPadding.Right = 5
        Me.PanelSecondary.Location = New System.Drawing.Point(319, 0)
        Me.PanelSecondary.Name = "PanelSecondary"
        Me.PanelSecondary.Size = New System.Drawing.Size(313, 426)
        Me.PanelSecondary.TabIndex = 21
        '
        'PanelSecondaryHeader
        '
        Me.PanelSecondaryHeader.Controls.Add(Me.GroupBox2)
        Me.PanelSecondaryHeader.Controls.Add(Me.Label2)
        Me.PanelSecondaryHeader.Controls.Add(Me.butSearchNew)
        Me.PanelSecondaryHeader.Controls.Add(Me.txtSearchNew)
        Me.PanelSecondaryHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSecondaryHeader.Location = New System.Drawing.Point(5, 0)
        Me.PanelSecondaryHeader.Name = "PanelSecondaryHeader"
        Me.PanelSecondaryHeader.Size = New System.Drawing.Size(303, 64)
        Me.PanelSecondaryHeader.TabIndex = 6
        '
        'PanelSecondaryFooter
        '
        Me.PanelSecondaryFooter.Controls.Add(Me.comboLanguageNew)
        Me.PanelSecondaryFooter.Controls.Add(Me.lblLanguage)
        Me.PanelSecondaryFooter.Controls.Add(Me.GroupBox1)
        Me.PanelSecondaryFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelSecondaryFooter.Location = New System.Drawing.Point(5, 370)
        Me.PanelSecondaryFooter.Name = "PanelSecondaryFooter"
        Me.PanelSecondaryFooter.Size = New System.Drawing.Size(303, 56)
        Me.PanelSecondaryFooter.TabIndex = 0
        '
        'Translation
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(632, 426)
        Me.Controls.Add(Me.PanelSecondary)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.PanelPrimary)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "Translation"
        Me.Text = "Translation"
        CType(Me.DataGridExisting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.PanelPrimary.ResumeLayout(False)
        Me.PanelPrimaryHeader.ResumeLayout(False)
        Me.PanelPrimaryFooter.ResumeLayout(False)
        Me.PanelSecondary.ResumeLayout(False)
        Me.PanelSecondaryHeader.ResumeLayout(False)
        Me.PanelSecondaryFooter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
