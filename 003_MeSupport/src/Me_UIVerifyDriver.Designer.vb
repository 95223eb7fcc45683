<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Me_UIVerifyDriver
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
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplashScreenPorts = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(MePorts_Wait), True, True, True)
        Me.GestioneTimer_TIMEOUT = New System.Windows.Forms.Timer(Me.components)
        Me.TipControllerLoad = New DevExpress.Utils.ToolTipController(Me.components)
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.Label_APP = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.Label_TEXT = New DevExpress.XtraEditors.LabelControl()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        Me.SuspendLayout()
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
        Me.LabelControl1.Size = New System.Drawing.Size(574, 10)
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
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.Label_APP)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(3, 13)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(574, 44)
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
        Me.PanelControl2.Size = New System.Drawing.Size(574, 100)
        Me.PanelControl2.TabIndex = 617
        '
        'Label_TEXT
        '
        Me.Label_TEXT.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label_TEXT.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.Label_TEXT.Appearance.BorderColor = System.Drawing.Color.White
        Me.Label_TEXT.Appearance.Font = New System.Drawing.Font("ABBvoice", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.Label_TEXT.Size = New System.Drawing.Size(568, 94)
        Me.Label_TEXT.TabIndex = 614
        Me.Label_TEXT.Text = "Enumerazione Automatica Porte di Comunicazione"
        '
        'Me_UIVerifyDriver
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.BackColor2 = System.Drawing.Color.White
        Me.Appearance.BorderColor = System.Drawing.Color.Black
        Me.Appearance.Options.UseBackColor = True
        Me.Appearance.Options.UseBorderColor = True
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 167)
        Me.ControlBox = False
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
        Me.Name = "Me_UIVerifyDriver"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "           "
        Me.TopMost = True
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplashScreenPorts As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents GestioneTimer_TIMEOUT As System.Windows.Forms.Timer
    Friend WithEvents TipControllerLoad As DevExpress.Utils.ToolTipController
    Private WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Private WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Private WithEvents Label_APP As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label_TEXT As DevExpress.XtraEditors.LabelControl
End Class
