<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Me_UIEnumeratePorts
    Inherits DevExpress.XtraEditors.XtraForm

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.gridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.gridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplashScreenPorts = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(MeSupport.MePorts_Wait), True, True, True)
        Me.GestioneTimer_TIMEOUT = New System.Windows.Forms.Timer(Me.components)
        Me.Label_TXT_INUSE = New DevExpress.XtraEditors.LabelControl()
        Me.Label_TXT_DESCRIPT = New DevExpress.XtraEditors.LabelControl()
        Me.Label_TXT_PARAMS = New DevExpress.XtraEditors.LabelControl()
        Me.Is_INUSE = New DevExpress.XtraEditors.CheckEdit()
        Me.TipControllerLoad = New DevExpress.Utils.ToolTipController(Me.components)
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.Label_APP = New DevExpress.XtraEditors.LabelControl()
        Me.BT_2 = New DevExpress.XtraEditors.SimpleButton()
        Me.BT_3 = New DevExpress.XtraEditors.SimpleButton()
        Me.Label_TEXT = New DevExpress.XtraEditors.LabelControl()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelControl5 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.gridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Is_INUSE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl4.SuspendLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl5.SuspendLayout()
        Me.SuspendLayout()
        '
        'gridControl1
        '
        Me.gridControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.gridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridControl1.EmbeddedNavigator.Appearance.BackColor = System.Drawing.Color.White
        Me.gridControl1.EmbeddedNavigator.Appearance.Font = New System.Drawing.Font("ABBvoice", 9.0!)
        Me.gridControl1.EmbeddedNavigator.Appearance.Options.UseBackColor = True
        Me.gridControl1.EmbeddedNavigator.Appearance.Options.UseFont = True
        Me.gridControl1.Font = New System.Drawing.Font("ABBvoice", 9.0!)
        Me.gridControl1.Location = New System.Drawing.Point(3, 3)
        Me.gridControl1.LookAndFeel.SkinName = "BRAVIREN_Secure"
        Me.gridControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gridControl1.MainView = Me.gridView1
        Me.gridControl1.Name = "gridControl1"
        Me.gridControl1.Size = New System.Drawing.Size(626, 101)
        Me.gridControl1.TabIndex = 126
        Me.gridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridView1})
        '
        'gridView1
        '
        Me.gridView1.Appearance.SelectedRow.BackColor = System.Drawing.Color.DarkGreen
        Me.gridView1.Appearance.SelectedRow.BackColor2 = System.Drawing.Color.DarkGreen
        Me.gridView1.Appearance.SelectedRow.ForeColor = System.Drawing.Color.White
        Me.gridView1.Appearance.SelectedRow.Options.UseBackColor = True
        Me.gridView1.Appearance.SelectedRow.Options.UseForeColor = True
        Me.gridView1.Appearance.ViewCaption.BackColor = System.Drawing.Color.White
        Me.gridView1.Appearance.ViewCaption.BackColor2 = System.Drawing.Color.White
        Me.gridView1.Appearance.ViewCaption.Options.UseBackColor = True
        Me.gridView1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gridView1.DetailHeight = 373
        Me.gridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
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
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Bits_Status"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'SplashScreenPorts
        '
        Me.SplashScreenPorts.ClosingDelay = 500
        '
        'Label_TXT_INUSE
        '
        Me.Label_TXT_INUSE.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label_TXT_INUSE.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.Label_TXT_INUSE.Appearance.BorderColor = System.Drawing.Color.White
        Me.Label_TXT_INUSE.Appearance.Font = New System.Drawing.Font("ABBvoice", 8.249999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_TXT_INUSE.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label_TXT_INUSE.Appearance.Options.UseBackColor = True
        Me.Label_TXT_INUSE.Appearance.Options.UseBorderColor = True
        Me.Label_TXT_INUSE.Appearance.Options.UseFont = True
        Me.Label_TXT_INUSE.Appearance.Options.UseForeColor = True
        Me.Label_TXT_INUSE.Appearance.Options.UseTextOptions = True
        Me.Label_TXT_INUSE.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.Label_TXT_INUSE.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.Label_TXT_INUSE.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Label_TXT_INUSE.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Label_TXT_INUSE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_TXT_INUSE.Location = New System.Drawing.Point(3, 23)
        Me.Label_TXT_INUSE.Name = "Label_TXT_INUSE"
        Me.Label_TXT_INUSE.ShowLineShadow = False
        Me.Label_TXT_INUSE.ShowToolTips = False
        Me.Label_TXT_INUSE.Size = New System.Drawing.Size(468, 14)
        Me.Label_TXT_INUSE.TabIndex = 617
        Me.Label_TXT_INUSE.Text = "porta in uso"
        '
        'Label_TXT_DESCRIPT
        '
        Me.Label_TXT_DESCRIPT.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label_TXT_DESCRIPT.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.Label_TXT_DESCRIPT.Appearance.BorderColor = System.Drawing.Color.White
        Me.Label_TXT_DESCRIPT.Appearance.Font = New System.Drawing.Font("ABBvoice", 8.249999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_TXT_DESCRIPT.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label_TXT_DESCRIPT.Appearance.Options.UseBackColor = True
        Me.Label_TXT_DESCRIPT.Appearance.Options.UseBorderColor = True
        Me.Label_TXT_DESCRIPT.Appearance.Options.UseFont = True
        Me.Label_TXT_DESCRIPT.Appearance.Options.UseForeColor = True
        Me.Label_TXT_DESCRIPT.Appearance.Options.UseTextOptions = True
        Me.Label_TXT_DESCRIPT.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.Label_TXT_DESCRIPT.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.Label_TXT_DESCRIPT.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Label_TXT_DESCRIPT.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Label_TXT_DESCRIPT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_TXT_DESCRIPT.Location = New System.Drawing.Point(3, 3)
        Me.Label_TXT_DESCRIPT.Name = "Label_TXT_DESCRIPT"
        Me.Label_TXT_DESCRIPT.ShowLineShadow = False
        Me.Label_TXT_DESCRIPT.ShowToolTips = False
        Me.Label_TXT_DESCRIPT.Size = New System.Drawing.Size(468, 14)
        Me.Label_TXT_DESCRIPT.TabIndex = 616
        Me.Label_TXT_DESCRIPT.Text = "descrizione porta"
        '
        'Label_TXT_PARAMS
        '
        Me.Label_TXT_PARAMS.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label_TXT_PARAMS.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.Label_TXT_PARAMS.Appearance.BorderColor = System.Drawing.Color.White
        Me.Label_TXT_PARAMS.Appearance.Font = New System.Drawing.Font("ABBvoice", 8.249999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_TXT_PARAMS.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label_TXT_PARAMS.Appearance.Options.UseBackColor = True
        Me.Label_TXT_PARAMS.Appearance.Options.UseBorderColor = True
        Me.Label_TXT_PARAMS.Appearance.Options.UseFont = True
        Me.Label_TXT_PARAMS.Appearance.Options.UseForeColor = True
        Me.Label_TXT_PARAMS.Appearance.Options.UseTextOptions = True
        Me.Label_TXT_PARAMS.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Label_TXT_PARAMS.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.Label_TXT_PARAMS.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Label_TXT_PARAMS.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Label_TXT_PARAMS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_TXT_PARAMS.Location = New System.Drawing.Point(477, 3)
        Me.Label_TXT_PARAMS.Name = "Label_TXT_PARAMS"
        Me.Label_TXT_PARAMS.ShowLineShadow = False
        Me.Label_TXT_PARAMS.ShowToolTips = False
        Me.Label_TXT_PARAMS.Size = New System.Drawing.Size(142, 14)
        Me.Label_TXT_PARAMS.TabIndex = 615
        Me.Label_TXT_PARAMS.Text = "9600,N,8,1,NONE"
        '
        'Is_INUSE
        '
        Me.Is_INUSE.Dock = System.Windows.Forms.DockStyle.Top
        Me.Is_INUSE.Location = New System.Drawing.Point(477, 23)
        Me.Is_INUSE.Name = "Is_INUSE"
        Me.Is_INUSE.Properties.Caption = ""
        Me.Is_INUSE.Size = New System.Drawing.Size(142, 19)
        Me.Is_INUSE.TabIndex = 604
        Me.Is_INUSE.Visible = False
        '
        'TipControllerLoad
        '
        Me.TipControllerLoad.CloseOnClick = DevExpress.Utils.DefaultBoolean.[True]
        Me.TipControllerLoad.Rounded = True
        Me.TipControllerLoad.ToolTipStyle = DevExpress.Utils.ToolTipStyle.Windows7
        Me.TipControllerLoad.ToolTipType = DevExpress.Utils.ToolTipType.SuperTip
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
        Me.LabelControl1.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(632, 10)
        Me.LabelControl1.TabIndex = 607
        Me.LabelControl1.Text = "            "
        Me.LabelControl1.UseMnemonic = False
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
        Me.LabelControl2.Location = New System.Drawing.Point(7, 34)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(39, 5)
        Me.LabelControl2.TabIndex = 610
        Me.LabelControl2.Text = "            "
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
        Me.Label_APP.Location = New System.Drawing.Point(8, 6)
        Me.Label_APP.LookAndFeel.UseWindowsXPTheme = True
        Me.Label_APP.Name = "Label_APP"
        Me.Label_APP.Size = New System.Drawing.Size(105, 20)
        Me.Label_APP.TabIndex = 609
        Me.Label_APP.Text = "secure@home"
        Me.Label_APP.UseMnemonic = False
        '
        'BT_2
        '
        Me.BT_2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.BT_2.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.BT_2.Appearance.Font = New System.Drawing.Font("ABBvoice", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_2.Appearance.ForeColor = System.Drawing.Color.Black
        Me.BT_2.Appearance.Options.UseBackColor = True
        Me.BT_2.Appearance.Options.UseFont = True
        Me.BT_2.Appearance.Options.UseForeColor = True
        Me.BT_2.AppearanceHovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BT_2.AppearanceHovered.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BT_2.AppearanceHovered.BorderColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BT_2.AppearanceHovered.ForeColor = System.Drawing.Color.White
        Me.BT_2.AppearanceHovered.Options.UseBackColor = True
        Me.BT_2.AppearanceHovered.Options.UseBorderColor = True
        Me.BT_2.AppearanceHovered.Options.UseForeColor = True
        Me.BT_2.AppearancePressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(13, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BT_2.AppearancePressed.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(13, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BT_2.AppearancePressed.BorderColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(13, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BT_2.AppearancePressed.ForeColor = System.Drawing.Color.White
        Me.BT_2.AppearancePressed.Options.UseBackColor = True
        Me.BT_2.AppearancePressed.Options.UseBorderColor = True
        Me.BT_2.AppearancePressed.Options.UseForeColor = True
        Me.BT_2.AutoSize = True
        Me.BT_2.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.BT_2.Dock = System.Windows.Forms.DockStyle.Right
        Me.BT_2.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.BT_2.Location = New System.Drawing.Point(373, 3)
        Me.BT_2.Name = "BT_2"
        Me.BT_2.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[True]
        Me.BT_2.ShowToolTips = False
        Me.BT_2.Size = New System.Drawing.Size(50, 38)
        Me.BT_2.TabIndex = 613
        Me.BT_2.Text = "Cancel"
        '
        'BT_3
        '
        Me.BT_3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.BT_3.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.BT_3.Appearance.Font = New System.Drawing.Font("ABBvoice", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_3.Appearance.ForeColor = System.Drawing.Color.Black
        Me.BT_3.Appearance.Options.UseBackColor = True
        Me.BT_3.Appearance.Options.UseFont = True
        Me.BT_3.Appearance.Options.UseForeColor = True
        Me.BT_3.AppearanceHovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BT_3.AppearanceHovered.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BT_3.AppearanceHovered.BorderColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BT_3.AppearanceHovered.ForeColor = System.Drawing.Color.White
        Me.BT_3.AppearanceHovered.Options.UseBackColor = True
        Me.BT_3.AppearanceHovered.Options.UseBorderColor = True
        Me.BT_3.AppearanceHovered.Options.UseForeColor = True
        Me.BT_3.AppearancePressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(13, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BT_3.AppearancePressed.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(13, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BT_3.AppearancePressed.BorderColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(13, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BT_3.AppearancePressed.ForeColor = System.Drawing.Color.White
        Me.BT_3.AppearancePressed.Options.UseBackColor = True
        Me.BT_3.AppearancePressed.Options.UseBorderColor = True
        Me.BT_3.AppearancePressed.Options.UseForeColor = True
        Me.BT_3.AutoSize = True
        Me.BT_3.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.BT_3.Dock = System.Windows.Forms.DockStyle.Right
        Me.BT_3.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.BT_3.Location = New System.Drawing.Point(482, 3)
        Me.BT_3.Name = "BT_3"
        Me.BT_3.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[True]
        Me.BT_3.ShowToolTips = False
        Me.BT_3.Size = New System.Drawing.Size(31, 38)
        Me.BT_3.TabIndex = 612
        Me.BT_3.Text = "Yes"
        '
        'Label_TEXT
        '
        Me.Label_TEXT.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label_TEXT.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.Label_TEXT.Appearance.BorderColor = System.Drawing.Color.White
        Me.Label_TEXT.Appearance.Font = New System.Drawing.Font("ABBvoice", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_TEXT.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label_TEXT.Appearance.Options.UseBackColor = True
        Me.Label_TEXT.Appearance.Options.UseBorderColor = True
        Me.Label_TEXT.Appearance.Options.UseFont = True
        Me.Label_TEXT.Appearance.Options.UseForeColor = True
        Me.Label_TEXT.Appearance.Options.UseTextOptions = True
        Me.Label_TEXT.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Label_TEXT.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.Label_TEXT.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Label_TEXT.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Label_TEXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_TEXT.Location = New System.Drawing.Point(3, 3)
        Me.Label_TEXT.LookAndFeel.SkinName = "BRAVIREN_Secure"
        Me.Label_TEXT.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Label_TEXT.Name = "Label_TEXT"
        Me.Label_TEXT.ShowLineShadow = False
        Me.Label_TEXT.ShowToolTips = False
        Me.Label_TEXT.Size = New System.Drawing.Size(626, 23)
        Me.Label_TEXT.TabIndex = 614
        Me.Label_TEXT.Text = "Enumerazione Automatica Porte di Comunicazione"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 76.30209!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.9375!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.76042!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 47.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.BT_2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.BT_3, 3, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(626, 44)
        Me.TableLayoutPanel1.TabIndex = 615
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.Label_APP)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(3, 13)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(632, 44)
        Me.PanelControl1.TabIndex = 616
        '
        'PanelControl2
        '
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Controls.Add(Me.Label_TEXT)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl2.Location = New System.Drawing.Point(3, 57)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelControl2.Size = New System.Drawing.Size(632, 29)
        Me.PanelControl2.TabIndex = 617
        '
        'PanelControl4
        '
        Me.PanelControl4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl4.Controls.Add(Me.gridControl1)
        Me.PanelControl4.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl4.Location = New System.Drawing.Point(3, 86)
        Me.PanelControl4.Name = "PanelControl4"
        Me.PanelControl4.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelControl4.Size = New System.Drawing.Size(632, 107)
        Me.PanelControl4.TabIndex = 618
        '
        'PanelControl3
        '
        Me.PanelControl3.Appearance.BackColor = System.Drawing.Color.White
        Me.PanelControl3.Appearance.BackColor2 = System.Drawing.Color.White
        Me.PanelControl3.Appearance.Options.UseBackColor = True
        Me.PanelControl3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.PanelControl3.Controls.Add(Me.TableLayoutPanel2)
        Me.PanelControl3.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl3.Location = New System.Drawing.Point(3, 193)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelControl3.Size = New System.Drawing.Size(632, 50)
        Me.PanelControl3.TabIndex = 619
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.Label_TXT_DESCRIPT, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Is_INUSE, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label_TXT_INUSE, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label_TXT_PARAMS, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(5, 5)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(622, 40)
        Me.TableLayoutPanel2.TabIndex = 618
        '
        'PanelControl5
        '
        Me.PanelControl5.Appearance.BackColor = System.Drawing.Color.White
        Me.PanelControl5.Appearance.BackColor2 = System.Drawing.Color.White
        Me.PanelControl5.Appearance.Options.UseBackColor = True
        Me.PanelControl5.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl5.Controls.Add(Me.TableLayoutPanel1)
        Me.PanelControl5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl5.Location = New System.Drawing.Point(3, 276)
        Me.PanelControl5.Name = "PanelControl5"
        Me.PanelControl5.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelControl5.Size = New System.Drawing.Size(632, 50)
        Me.PanelControl5.TabIndex = 620
        '
        'Me_UIEnumeratePorts
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.BackColor2 = System.Drawing.Color.White
        Me.Appearance.BorderColor = System.Drawing.Color.Black
        Me.Appearance.Options.UseBackColor = True
        Me.Appearance.Options.UseBorderColor = True
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(638, 329)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelControl5)
        Me.Controls.Add(Me.PanelControl3)
        Me.Controls.Add(Me.PanelControl4)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.LabelControl1)
        Me.Font = New System.Drawing.Font("ABBvoice", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Shadow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.LookAndFeel.SkinName = "BRAVIREN_Secure"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Me_UIEnumeratePorts"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "           "
        Me.TopMost = True
        CType(Me.gridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Is_INUSE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl4.ResumeLayout(False)
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn

#Region "ComboBox GRID Control And Timer Control"
    Friend WithEvents SplashScreenPorts As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents GestioneTimer_TIMEOUT As System.Windows.Forms.Timer
#End Region

    Private WithEvents gridControl1 As DevExpress.XtraGrid.GridControl
    Private WithEvents gridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Is_INUSE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents TipControllerLoad As DevExpress.Utils.ToolTipController
    Private WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Private WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Private WithEvents Label_APP As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BT_2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BT_3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label_TEXT As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label_TXT_INUSE As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label_TXT_DESCRIPT As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label_TXT_PARAMS As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl4 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents PanelControl5 As DevExpress.XtraEditors.PanelControl
End Class
