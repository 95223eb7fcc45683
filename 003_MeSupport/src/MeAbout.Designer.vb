<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MeAbout
    Inherits DevExpress.XtraEditors.XtraForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MeAbout))
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.gridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.gridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.TextBoxDescription = New DevExpress.XtraEditors.LabelControl()
        Me.LabelVersioneRegistrata = New DevExpress.XtraEditors.LabelControl()
        Me.TS_OKButton = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl5 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.Label_QUIT = New DevExpress.XtraEditors.LabelControl()
        Me.Label_APP = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelAllRights = New DevExpress.XtraEditors.LabelControl()
        Me.XtraTabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTab_A = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTab_B = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.XtraTab_C = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.Label_TEXT = New DevExpress.XtraEditors.LabelControl()
        CType(Me.gridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl5.SuspendLayout()
        CType(Me.XtraTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl.SuspendLayout()
        Me.XtraTab_A.SuspendLayout()
        Me.XtraTab_B.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.XtraTab_C.SuspendLayout()
        Me.XtraScrollableControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Appearance.Font = New System.Drawing.Font("ABBvoice", 9.0!)
        Me.Label1.Appearance.Options.UseFont = True
        Me.Label1.Appearance.Options.UseTextOptions = True
        Me.Label1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.Label1.Appearance.TextOptions.HotkeyPrefix = DevExpress.Utils.HKeyPrefix.None
        Me.Label1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.Label1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Label1.AutoEllipsis = True
        Me.Label1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Label1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.LookAndFeel.SkinName = "BRAVIREN_Secure"
        Me.Label1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(5, 15, 5, 5)
        Me.Label1.Size = New System.Drawing.Size(455, 279)
        Me.Label1.TabIndex = 605
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'gridControl1
        '
        Me.gridControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.gridControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gridControl1.EmbeddedNavigator.Appearance.Font = New System.Drawing.Font("ABBvoice", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridControl1.EmbeddedNavigator.Appearance.Options.UseFont = True
        Me.gridControl1.Font = New System.Drawing.Font("ABBvoice", 9.0!)
        Me.gridControl1.Location = New System.Drawing.Point(0, 18)
        Me.gridControl1.LookAndFeel.SkinName = "BRAVIREN_Secure"
        Me.gridControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gridControl1.MainView = Me.gridView1
        Me.gridControl1.Name = "gridControl1"
        Me.gridControl1.Size = New System.Drawing.Size(455, 175)
        Me.gridControl1.TabIndex = 125
        Me.gridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridView1})
        '
        'gridView1
        '
        Me.gridView1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gridView1.DetailHeight = 373
        Me.gridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gridView1.GridControl = Me.gridControl1
        Me.gridView1.Name = "gridView1"
        Me.gridView1.OptionsBehavior.Editable = False
        Me.gridView1.OptionsCustomization.AllowFilter = False
        Me.gridView1.OptionsFind.FindNullPrompt = ""
        Me.gridView1.OptionsMenu.EnableColumnMenu = False
        Me.gridView1.OptionsMenu.EnableGroupPanelMenu = False
        Me.gridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gridView1.OptionsSelection.EnableAppearanceHideSelection = False
        Me.gridView1.OptionsView.ShowGroupPanel = False
        Me.gridView1.OptionsView.ShowIndicator = False
        '
        'TextBoxDescription
        '
        Me.TextBoxDescription.Appearance.Font = New System.Drawing.Font("ABBvoice", 9.0!)
        Me.TextBoxDescription.Appearance.Options.UseFont = True
        Me.TextBoxDescription.Appearance.Options.UseTextOptions = True
        Me.TextBoxDescription.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.TextBoxDescription.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.TextBoxDescription.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.TextBoxDescription.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.TextBoxDescription.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TextBoxDescription.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TextBoxDescription.Location = New System.Drawing.Point(0, 199)
        Me.TextBoxDescription.LookAndFeel.SkinName = "BRAVIREN_Secure"
        Me.TextBoxDescription.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TextBoxDescription.Name = "TextBoxDescription"
        Me.TextBoxDescription.Padding = New System.Windows.Forms.Padding(5)
        Me.TextBoxDescription.Size = New System.Drawing.Size(455, 80)
        Me.TextBoxDescription.TabIndex = 604
        Me.TextBoxDescription.Text = resources.GetString("TextBoxDescription.Text")
        '
        'LabelVersioneRegistrata
        '
        Me.LabelVersioneRegistrata.Appearance.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.LabelVersioneRegistrata.Appearance.Options.UseFont = True
        Me.LabelVersioneRegistrata.Appearance.Options.UseTextOptions = True
        Me.LabelVersioneRegistrata.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelVersioneRegistrata.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelVersioneRegistrata.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelVersioneRegistrata.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelVersioneRegistrata.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelVersioneRegistrata.LineVisible = True
        Me.LabelVersioneRegistrata.Location = New System.Drawing.Point(0, 13)
        Me.LabelVersioneRegistrata.Name = "LabelVersioneRegistrata"
        Me.LabelVersioneRegistrata.Size = New System.Drawing.Size(249, 30)
        Me.LabelVersioneRegistrata.TabIndex = 603
        Me.LabelVersioneRegistrata.Text = "Codice Centrale" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "codice 12345"
        Me.LabelVersioneRegistrata.Visible = False
        '
        'TS_OKButton
        '
        Me.TS_OKButton.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.TS_OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.TS_OKButton.ImageOptions.Image = CType(resources.GetObject("TS_OKButton.ImageOptions.Image"), System.Drawing.Image)
        Me.TS_OKButton.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.TS_OKButton.Location = New System.Drawing.Point(774, 452)
        Me.TS_OKButton.Name = "TS_OKButton"
        Me.TS_OKButton.Size = New System.Drawing.Size(98, 45)
        Me.TS_OKButton.TabIndex = 604
        Me.TS_OKButton.Text = "OK"
        '
        'PanelControl5
        '
        Me.PanelControl5.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl5.Controls.Add(Me.LabelVersioneRegistrata)
        Me.PanelControl5.Location = New System.Drawing.Point(0, 185)
        Me.PanelControl5.Name = "PanelControl5"
        Me.PanelControl5.Size = New System.Drawing.Size(249, 43)
        Me.PanelControl5.TabIndex = 4
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.Black
        Me.LabelControl1.Appearance.BackColor2 = System.Drawing.Color.Black
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("ABBvoice", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelControl1.Location = New System.Drawing.Point(0, 0)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(485, 10)
        Me.LabelControl1.TabIndex = 605
        Me.LabelControl1.Text = "            "
        Me.LabelControl1.UseMnemonic = False
        '
        'Label_QUIT
        '
        Me.Label_QUIT.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label_QUIT.Appearance.Font = New System.Drawing.Font("ABBvoice", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_QUIT.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label_QUIT.Appearance.Options.UseBackColor = True
        Me.Label_QUIT.Appearance.Options.UseFont = True
        Me.Label_QUIT.Appearance.Options.UseForeColor = True
        Me.Label_QUIT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_QUIT.Location = New System.Drawing.Point(466, 15)
        Me.Label_QUIT.Name = "Label_QUIT"
        Me.Label_QUIT.ShowToolTips = False
        Me.Label_QUIT.Size = New System.Drawing.Size(9, 20)
        Me.Label_QUIT.TabIndex = 606
        Me.Label_QUIT.Text = "X"
        Me.Label_QUIT.UseMnemonic = False
        '
        'Label_APP
        '
        Me.Label_APP.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label_APP.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.Label_APP.Appearance.Font = New System.Drawing.Font("ABBvoice", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_APP.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label_APP.Appearance.Options.UseBackColor = True
        Me.Label_APP.Appearance.Options.UseFont = True
        Me.Label_APP.Appearance.Options.UseForeColor = True
        Me.Label_APP.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Label_APP.Location = New System.Drawing.Point(13, 15)
        Me.Label_APP.LookAndFeel.SkinName = "BRAVIREN_Secure"
        Me.Label_APP.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Label_APP.LookAndFeel.UseWindowsXPTheme = True
        Me.Label_APP.Name = "Label_APP"
        Me.Label_APP.Size = New System.Drawing.Size(105, 20)
        Me.Label_APP.TabIndex = 607
        Me.Label_APP.Text = "secure@home"
        Me.Label_APP.UseMnemonic = False
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.BackColor = System.Drawing.Color.Red
        Me.LabelControl2.Appearance.BackColor2 = System.Drawing.Color.Red
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("ABBvoice", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl2.Appearance.Options.UseBackColor = True
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseForeColor = True
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl2.Location = New System.Drawing.Point(13, 38)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(26, 5)
        Me.LabelControl2.TabIndex = 608
        Me.LabelControl2.Text = "            "
        '
        'LabelAllRights
        '
        Me.LabelAllRights.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelAllRights.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.LabelAllRights.Appearance.Font = New System.Drawing.Font("ABBvoice", 8.249999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAllRights.Appearance.Options.UseBackColor = True
        Me.LabelAllRights.Appearance.Options.UseFont = True
        Me.LabelAllRights.Appearance.Options.UseTextOptions = True
        Me.LabelAllRights.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelAllRights.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelAllRights.AppearanceDisabled.BackColor = System.Drawing.Color.Transparent
        Me.LabelAllRights.AppearanceDisabled.BackColor2 = System.Drawing.Color.Transparent
        Me.LabelAllRights.AppearanceDisabled.Options.UseBackColor = True
        Me.LabelAllRights.AppearanceDisabled.Options.UseTextOptions = True
        Me.LabelAllRights.AppearanceDisabled.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelAllRights.AppearanceDisabled.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelAllRights.AppearanceHovered.BackColor = System.Drawing.Color.Transparent
        Me.LabelAllRights.AppearanceHovered.BackColor2 = System.Drawing.Color.Transparent
        Me.LabelAllRights.AppearanceHovered.Options.UseBackColor = True
        Me.LabelAllRights.AppearanceHovered.Options.UseTextOptions = True
        Me.LabelAllRights.AppearanceHovered.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelAllRights.AppearanceHovered.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelAllRights.AppearancePressed.BackColor = System.Drawing.Color.Transparent
        Me.LabelAllRights.AppearancePressed.BackColor2 = System.Drawing.Color.Transparent
        Me.LabelAllRights.AppearancePressed.Options.UseBackColor = True
        Me.LabelAllRights.AppearancePressed.Options.UseTextOptions = True
        Me.LabelAllRights.AppearancePressed.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelAllRights.AppearancePressed.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelAllRights.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelAllRights.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelAllRights.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelAllRights.Location = New System.Drawing.Point(0, 405)
        Me.LabelAllRights.LookAndFeel.SkinName = "BRAVIREN_Secure"
        Me.LabelAllRights.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LabelAllRights.Name = "LabelAllRights"
        Me.LabelAllRights.Size = New System.Drawing.Size(485, 15)
        Me.LabelAllRights.TabIndex = 609
        Me.LabelAllRights.Text = "All rights reserved 2019"
        Me.LabelAllRights.UseMnemonic = False
        '
        'XtraTabControl
        '
        Me.XtraTabControl.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.XtraTabControl.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.XtraTabControl.Location = New System.Drawing.Point(14, 73)
        Me.XtraTabControl.LookAndFeel.SkinName = "BRAVIREN_Secure"
        Me.XtraTabControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.XtraTabControl.Name = "XtraTabControl"
        Me.XtraTabControl.PageImagePosition = DevExpress.XtraTab.TabPageImagePosition.Center
        Me.XtraTabControl.SelectedTabPage = Me.XtraTab_A
        Me.XtraTabControl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.XtraTabControl.Size = New System.Drawing.Size(460, 319)
        Me.XtraTabControl.TabIndex = 610
        Me.XtraTabControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTab_A, Me.XtraTab_B, Me.XtraTab_C})
        '
        'XtraTab_A
        '
        Me.XtraTab_A.Appearance.HeaderActive.Font = New System.Drawing.Font("ABBvoice", 8.249999!, System.Drawing.FontStyle.Bold)
        Me.XtraTab_A.Appearance.HeaderActive.Options.UseFont = True
        Me.XtraTab_A.Controls.Add(Me.Label1)
        Me.XtraTab_A.Name = "XtraTab_A"
        Me.XtraTab_A.ShowCloseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.XtraTab_A.Size = New System.Drawing.Size(455, 279)
        Me.XtraTab_A.Text = "Basic"
        '
        'XtraTab_B
        '
        Me.XtraTab_B.Appearance.HeaderActive.Font = New System.Drawing.Font("ABBvoice", 8.249999!, System.Drawing.FontStyle.Bold)
        Me.XtraTab_B.Appearance.HeaderActive.Options.UseFont = True
        Me.XtraTab_B.Controls.Add(Me.PanelControl1)
        Me.XtraTab_B.Controls.Add(Me.TextBoxDescription)
        Me.XtraTab_B.Name = "XtraTab_B"
        Me.XtraTab_B.ShowCloseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.XtraTab_B.Size = New System.Drawing.Size(455, 279)
        Me.XtraTab_B.Text = "Plugins"
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PanelControl1.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.gridControl1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.LookAndFeel.SkinName = "BRAVIREN_Secure"
        Me.PanelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(455, 193)
        Me.PanelControl1.TabIndex = 605
        '
        'XtraTab_C
        '
        Me.XtraTab_C.Appearance.HeaderActive.Font = New System.Drawing.Font("ABBvoice", 8.249999!, System.Drawing.FontStyle.Bold)
        Me.XtraTab_C.Appearance.HeaderActive.Options.UseFont = True
        Me.XtraTab_C.Controls.Add(Me.XtraScrollableControl1)
        Me.XtraTab_C.Controls.Add(Me.PanelControl5)
        Me.XtraTab_C.Name = "XtraTab_C"
        Me.XtraTab_C.ShowCloseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.XtraTab_C.Size = New System.Drawing.Size(455, 279)
        Me.XtraTab_C.Text = "Licenses"
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.XtraScrollableControl1.Appearance.Options.UseBackColor = True
        Me.XtraScrollableControl1.Controls.Add(Me.Label_TEXT)
        Me.XtraScrollableControl1.Location = New System.Drawing.Point(25, 26)
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        Me.XtraScrollableControl1.Size = New System.Drawing.Size(343, 126)
        Me.XtraScrollableControl1.TabIndex = 142
        '
        'Label_TEXT
        '
        Me.Label_TEXT.Appearance.Font = New System.Drawing.Font("ABBvoice", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_TEXT.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label_TEXT.Appearance.Options.UseFont = True
        Me.Label_TEXT.Appearance.Options.UseForeColor = True
        Me.Label_TEXT.Location = New System.Drawing.Point(14, 3)
        Me.Label_TEXT.LookAndFeel.SkinName = "BRAVIREN_Secure"
        Me.Label_TEXT.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Label_TEXT.Name = "Label_TEXT"
        Me.Label_TEXT.ShowLineShadow = False
        Me.Label_TEXT.ShowToolTips = False
        Me.Label_TEXT.Size = New System.Drawing.Size(69, 17)
        Me.Label_TEXT.TabIndex = 140
        Me.Label_TEXT.Text = "Label_TEXT"
        '
        'MeAbout
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.Appearance.Options.UseFont = True
        Me.Appearance.Options.UseTextOptions = True
        Me.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        CancelButton = Me.TS_OKButton
        ClientSize = New System.Drawing.Size(485, 420)
        ControlBox = False
        Controls.Add(Me.XtraTabControl)
        Controls.Add(Me.LabelAllRights)
        Controls.Add(Me.LabelControl2)
        Controls.Add(Me.Label_APP)
        Controls.Add(Me.Label_QUIT)
        Controls.Add(Me.LabelControl1)
        Controls.Add(Me.TS_OKButton)
        Font = New System.Drawing.Font("ABBvoice", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Shadow
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        LookAndFeel.SkinName = "BRAVIREN_Secure"
        LookAndFeel.UseDefaultLookAndFeel = False
        LookAndFeel.UseWindowsXPTheme = True
        MaximizeBox = False
        MinimizeBox = False
        Name = "MeAbout"
        ShowIcon = False
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Text = "AboutBox"
        TopMost = True
        CType(Me.gridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl5.ResumeLayout(False)
        CType(Me.XtraTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl.ResumeLayout(False)
        Me.XtraTab_A.ResumeLayout(False)
        Me.XtraTab_B.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.XtraTab_C.ResumeLayout(False)
        Me.XtraScrollableControl1.ResumeLayout(False)
        Me.XtraScrollableControl1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelVersioneRegistrata As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl5 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextBoxDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TS_OKButton As DevExpress.XtraEditors.SimpleButton
    Private WithEvents gridControl1 As DevExpress.XtraGrid.GridControl
    Private WithEvents gridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label_QUIT As DevExpress.XtraEditors.LabelControl
    Private WithEvents Label_APP As DevExpress.XtraEditors.LabelControl
    Private WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Private WithEvents LabelAllRights As DevExpress.XtraEditors.LabelControl
    Friend WithEvents XtraTabControl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTab_A As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTab_B As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTab_C As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents Label_TEXT As DevExpress.XtraEditors.LabelControl
End Class
