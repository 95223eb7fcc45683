<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MessageShow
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MessageShow))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.Label_TITLE = New DevExpress.XtraEditors.LabelControl()
        Me.ImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.Picture_STATUS = New DevExpress.XtraEditors.PictureEdit()
        Me.BT_3 = New DevExpress.XtraEditors.SimpleButton()
        Me.BT_2 = New DevExpress.XtraEditors.SimpleButton()
        Me.BT_1 = New DevExpress.XtraEditors.SimpleButton()
        Me.Label_QUIT = New DevExpress.XtraEditors.LabelControl()
        Me.BehaviorManager1 = New DevExpress.Utils.Behaviors.BehaviorManager(Me.components)
        Me.Label_TEXT = New DevExpress.XtraEditors.LabelControl()
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.ImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_STATUS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraScrollableControl1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelControl1.Location = New System.Drawing.Point(0, 0)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(507, 12)
        Me.LabelControl1.TabIndex = 131
        Me.LabelControl1.Text = "            "
        Me.LabelControl1.UseMnemonic = False
        '
        'Label_TITLE
        '
        Me.Label_TITLE.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label_TITLE.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.Label_TITLE.Appearance.Font = New System.Drawing.Font("ABBvoice", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_TITLE.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label_TITLE.Appearance.Options.UseBackColor = True
        Me.Label_TITLE.Appearance.Options.UseFont = True
        Me.Label_TITLE.Appearance.Options.UseForeColor = True
        Me.Label_TITLE.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Label_TITLE.Location = New System.Drawing.Point(55, 35)
        Me.Label_TITLE.LookAndFeel.SkinName = "BRAVIREN_Secure"
        Me.Label_TITLE.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Label_TITLE.Name = "Label_TITLE"
        Me.Label_TITLE.Size = New System.Drawing.Size(88, 21)
        Me.Label_TITLE.TabIndex = 132
        Me.Label_TITLE.Text = "Attenzione!"
        '
        'ImageCollection
        '
        Me.ImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection.ImageStream = CType(resources.GetObject("ImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection.Images.SetKeyName(0, "info_blue_32.png")
        Me.ImageCollection.Images.SetKeyName(1, "info_orange_32.png")
        Me.ImageCollection.Images.SetKeyName(2, "info_red_32.png")
        Me.ImageCollection.Images.SetKeyName(3, "info_green_32.png")
        '
        'Picture_STATUS
        '
        Me.Picture_STATUS.EditValue = resources.GetObject("Picture_STATUS.EditValue")
        Me.Picture_STATUS.Location = New System.Drawing.Point(13, 25)
        Me.Picture_STATUS.Name = "Picture_STATUS"
        Me.Picture_STATUS.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Picture_STATUS.Properties.HtmlImages = Me.ImageCollection
        Me.Picture_STATUS.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.Picture_STATUS.ShowToolTips = False
        Me.Picture_STATUS.Size = New System.Drawing.Size(36, 38)
        Me.Picture_STATUS.TabIndex = 134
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
        Me.BT_3.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BT_3.Dock = System.Windows.Forms.DockStyle.Right
        Me.BT_3.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.BT_3.Location = New System.Drawing.Point(411, 3)
        Me.BT_3.Name = "BT_3"
        Me.BT_3.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[True]
        Me.BT_3.ShowToolTips = False
        Me.BT_3.Size = New System.Drawing.Size(76, 34)
        Me.BT_3.TabIndex = 136
        Me.BT_3.Text = "Yes"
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
        Me.BT_2.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BT_2.Dock = System.Windows.Forms.DockStyle.Right
        Me.BT_2.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.BT_2.Location = New System.Drawing.Point(305, 3)
        Me.BT_2.Name = "BT_2"
        Me.BT_2.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[True]
        Me.BT_2.ShowToolTips = False
        Me.BT_2.Size = New System.Drawing.Size(76, 34)
        Me.BT_2.TabIndex = 137
        Me.BT_2.Text = "No"
        '
        'BT_1
        '
        Me.BT_1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.BT_1.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.BT_1.Appearance.Font = New System.Drawing.Font("ABBvoice", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_1.Appearance.ForeColor = System.Drawing.Color.Black
        Me.BT_1.Appearance.Options.UseBackColor = True
        Me.BT_1.Appearance.Options.UseFont = True
        Me.BT_1.Appearance.Options.UseForeColor = True
        Me.BT_1.AppearanceHovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BT_1.AppearanceHovered.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BT_1.AppearanceHovered.BorderColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BT_1.AppearanceHovered.ForeColor = System.Drawing.Color.White
        Me.BT_1.AppearanceHovered.Options.UseBackColor = True
        Me.BT_1.AppearanceHovered.Options.UseBorderColor = True
        Me.BT_1.AppearanceHovered.Options.UseForeColor = True
        Me.BT_1.AppearancePressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(13, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BT_1.AppearancePressed.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(13, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BT_1.AppearancePressed.BorderColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(13, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BT_1.AppearancePressed.ForeColor = System.Drawing.Color.White
        Me.BT_1.AppearancePressed.Options.UseBackColor = True
        Me.BT_1.AppearancePressed.Options.UseBorderColor = True
        Me.BT_1.AppearancePressed.Options.UseForeColor = True
        Me.BT_1.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BT_1.Dock = System.Windows.Forms.DockStyle.Right
        Me.BT_1.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.BT_1.Location = New System.Drawing.Point(199, 3)
        Me.BT_1.Name = "BT_1"
        Me.BT_1.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[True]
        Me.BT_1.ShowToolTips = False
        Me.BT_1.Size = New System.Drawing.Size(76, 34)
        Me.BT_1.TabIndex = 138
        Me.BT_1.Text = "Cancel"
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
        Me.Label_QUIT.Location = New System.Drawing.Point(486, 14)
        Me.Label_QUIT.Name = "Label_QUIT"
        Me.Label_QUIT.ShowToolTips = False
        Me.Label_QUIT.Size = New System.Drawing.Size(9, 20)
        Me.Label_QUIT.TabIndex = 139
        Me.Label_QUIT.Text = "X"
        Me.Label_QUIT.UseMnemonic = False
        Me.Label_QUIT.Visible = False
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
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.XtraScrollableControl1.Appearance.Options.UseBackColor = True
        Me.XtraScrollableControl1.Controls.Add(Me.Label_TEXT)
        Me.XtraScrollableControl1.Location = New System.Drawing.Point(13, 68)
        Me.XtraScrollableControl1.LookAndFeel.SkinName = "BRAVIREN_Secure"
        Me.XtraScrollableControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        Me.XtraScrollableControl1.Size = New System.Drawing.Size(481, 164)
        Me.XtraScrollableControl1.TabIndex = 141
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 7
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 195.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.BT_3, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.BT_2, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.BT_1, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 238)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(507, 40)
        Me.TableLayoutPanel1.TabIndex = 616
        '
        'MessageShow
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(507, 278)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.XtraScrollableControl1)
        Me.Controls.Add(Me.Label_QUIT)
        Me.Controls.Add(Me.Picture_STATUS)
        Me.Controls.Add(Me.Label_TITLE)
        Me.Controls.Add(Me.LabelControl1)
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Shadow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.LookAndFeel.SkinName = "BRAVIREN_Secure"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Name = "MessageShow"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MessageShow"
        Me.TopMost = True
        CType(Me.ImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_STATUS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraScrollableControl1.ResumeLayout(False)
        Me.XtraScrollableControl1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Private WithEvents Label_TITLE As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents Picture_STATUS As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents BT_3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BT_2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BT_1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label_QUIT As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BehaviorManager1 As DevExpress.Utils.Behaviors.BehaviorManager
    Friend WithEvents Label_TEXT As DevExpress.XtraEditors.LabelControl
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
