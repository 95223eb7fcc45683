Public Class MeAbout
    Dim dtAssembly As New DataTable
    Dim dtColumn1 As DataColumn
    Dim dtColumn2 As DataColumn
    Dim dtColumn3 As DataColumn

    ''' <summary>
    ''' Rows in dtAssembly keep their position in this list in the hidden third column, so
    ''' VisualizzaDettaglio can index back into it.
    ''' </summary>
    Private Assembly_List As New List(Of System.Reflection.AssemblyName)
    Private MeAbout_Point As Point = New Point
    ''' <summary>
    ''' Offset of the cursor from the form's top-left corner, captured on mouse down so dragging
    ''' keeps the same grab point.
    ''' </summary>
    Private MeAbout_X As Integer
    Private MeAbout_Y As Integer

    ''' <summary>
    ''' Pipe-separated headers: part 0 names the name column and part 1 the version column, so at
    ''' least two parts are needed.
    ''' </summary>
    Private _TitleGridColumns As String = "Referenza|Versione"
    ''' <summary>
    ''' Needs three pipe-separated parts, applied in order to tabs A, B and C.
    ''' </summary>
    Private _TitleTabPanels As String = "Di base|Plugin|Licenze"
    Private _TitleALLRights As String = "All rights reserved 2019"
    ''' <summary>
    ''' Line breaks are written as the two characters backslash and n, which Load turns into real
    ''' line breaks.
    ''' </summary>
    Private _LicenceTypeShow As String = "\nFont ABBvoice\n\nDevExpress WinForms Controls\n\n.NET Framework 4.7.2\n\nDRAVEVIO and the logo are trademarks of DRAVEVIO Lanvator Brown Lordano Ltd"
    Private _SetCopyright As String = Nothing
    Private _ShowLicenceCopy As Boolean = False
    ''' <summary>
    ''' Read only when _ShowLicenceCopy is True; Nothing leaves the version label blank.
    ''' </summary>
    Private _VersionLicencedTo As String = Nothing
    Private _IsLicenceActivated As Boolean = False

    ''' <summary>
    ''' These setters only take effect if called before the form loads, since the values are read in
    ''' Load, or in Shown for the grid headers.
    ''' </summary>
    Public WriteOnly Property ABOUTSHOW_TitleGridColumns As String
        Set(value As String)
            _TitleGridColumns = value
        End Set
    End Property

    Public WriteOnly Property ABOUTSHOW_TitleTabPanels As String
        Set(value As String)
            _TitleTabPanels = value
        End Set
    End Property
    Public WriteOnly Property ABOUTSHOW_TitleALLRights As String
        Set(value As String)
            _TitleALLRights = value
        End Set
    End Property
    Public WriteOnly Property ABOUTSHOW_ShowReferenceLicence As String
        Set(value As String)
            _LicenceTypeShow = value
        End Set
    End Property
    Public WriteOnly Property ABOUTSHOW_SetCopyright As String
        Set(value As String)
            _SetCopyright = value
        End Set
    End Property
    Public WriteOnly Property ABOUTSHOW_ShowLicenceCopy As Boolean
        Set(value As Boolean)
            _ShowLicenceCopy = value
        End Set
    End Property
    Public WriteOnly Property ABOUTSHOW_VersionLicencedTo As String
        Set(value As String)
            _VersionLicencedTo = value
        End Set
    End Property
    Public WriteOnly Property ABOUTSHOW_IsLicenceActivated As Boolean
        Set(value As Boolean)
            _IsLicenceActivated = value
        End Set
    End Property

    ''' <summary>
    ''' Shared, so a title set here carries over to every later instance of the form, unlike the
    ''' other settings.
    ''' </summary>
    Private Shared _TextForm As String = "Nome Applicazione"
    Public WriteOnly Property ABOUTSHOW_TextForm As String
        Set(value As String)
            _TextForm = value
        End Set
    End Property

    Private Sub AboutBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim vals() As String
        ' Imposti il titolo e alcuni testi della form.
        Label_APP.Text = _TextForm
        TextBoxDescription.Text = My.Application.Info.Description

        Label1.Text = _SetCopyright

        vals = _TitleTabPanels.Split("|")
        XtraTab_A.Text = vals(0)
        XtraTab_B.Text = vals(1)
        XtraTab_C.Text = vals(2)

        LabelAllRights.Text = _TitleALLRights.Trim & Space(4)

        ' For example "\nA" becomes a line break followed by A.
        Label_TEXT.Text = _LicenceTypeShow.Replace("\n", vbNewLine)

        LabelVersioneRegistrata.Text = ""

        'default nascondi versione Prodotto
        PanelControl5.Dock = DockStyle.None
        ' The panel is parked off-screen rather than hidden; the branch below brings it back by
        ' docking it at the bottom.
        PanelControl5.Left = -2000

        'ShowLicenceCopy

        If _ShowLicenceCopy Then
            'visualizza versione Prodotto
            PanelControl5.Left = 0
            PanelControl5.Dock = DockStyle.Bottom

            LabelVersioneRegistrata.Visible = True
            If _VersionLicencedTo IsNot Nothing Then
                LabelVersioneRegistrata.Text = _VersionLicencedTo
                ' Orange marks a licence holder whose licence is not activated; otherwise the
                ' label keeps its designer colour.
                If Not _IsLicenceActivated Then LabelVersioneRegistrata.ForeColor = Color.Orange
            End If

        Else
            LabelVersioneRegistrata.Visible = False
            ' With the version panel off-screen, the scrollable area takes the whole space.
            XtraScrollableControl1.Dock = DockStyle.Fill

        End If

    End Sub

    Private Sub MeAbout_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Me.StartPosition = FormStartPosition.CenterParent
        Me.WindowState = FormWindowState.Normal

        '---------------------------------------------------------------------------
        ' GridControl1 > gridView1

        XtraTabControl.SelectedTabPage = XtraTab_A

        ListaAssembly()

        ' Binding must follow ListaAssembly, because the grid columns below are looked up by the
        ' ColumnName values it assigns.
        gridControl1.DataSource = dtAssembly

        gridView1.Columns(dtColumn1.ColumnName).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        gridView1.Columns(dtColumn2.ColumnName).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        gridView1.Columns(dtColumn2.ColumnName).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

        gridView1.Columns(dtColumn1.ColumnName).OptionsColumn.AllowEdit = False
        gridView1.Columns(dtColumn1.ColumnName).OptionsColumn.AllowMove = False
        gridView1.Columns(dtColumn1.ColumnName).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        gridView1.Columns(dtColumn1.ColumnName).OptionsColumn.ShowInExpressionEditor = False
        gridView1.Columns(dtColumn2.ColumnName).OptionsColumn.AllowEdit = False
        gridView1.Columns(dtColumn2.ColumnName).OptionsColumn.AllowMove = False
        gridView1.Columns(dtColumn2.ColumnName).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        gridView1.Columns(dtColumn2.ColumnName).OptionsColumn.ShowInExpressionEditor = False

        'nascondi la colonna tecnica del codice indice
        gridView1.Columns(dtColumn3.ColumnName).Visible = False

        ' selezionato di "default" la prima riga della griglia. 
        gridView1.Focus()
        gridView1.SelectRow(0)

    End Sub


    Private Sub TS_OKButton_Click(sender As Object, e As EventArgs) Handles TS_OKButton.Click
        Me.Close()
    End Sub
    '
    Private Sub ListaAssembly()
        ' Fills Assembly_List with the entry assembly's references before any rows are built from
        ' it.
        AssemblyExtension.GetAllReferenceAssemblies(System.Reflection.Assembly.GetEntryAssembly, False, Assembly_List)
        Dim vals() As String = _TitleGridColumns.Split("|")

        dtAssembly.Clear()
        dtColumn1 = dtAssembly.Columns.Add
        dtColumn2 = dtAssembly.Columns.Add
        dtColumn3 = dtAssembly.Columns.Add

        dtColumn1.Caption = vals(0)
        ' The column name is the caption with an underscore prefix, so the caption "Versione"
        ' gives the column "_Versione", the key used in Shown.
        dtColumn1.ColumnName = "_" + dtColumn1.Caption
        dtColumn2.Caption = vals(1)
        dtColumn2.ColumnName = "_" + dtColumn2.Caption

        dtColumn3.Caption = "Temp"
        dtColumn3.ColumnName = "_" + dtColumn3.Caption

        ' Only assemblies with an empty public key token get a row, and the stored value is the
        ' list position i, not the row number: if item 0 has a token and item 1 does not, the
        ' first row stores "1".
        For i As Integer = 0 To (Assembly_List.Count - 1)
            If Assembly_List(i).GetPublicKeyToken.Length = 0 Then
                dtAssembly.Rows.Add(New Object() {Assembly_List(i).Name, Assembly_List(i).Version.ToString, i.ToString})
            End If
        Next
    End Sub
    '
    Private Sub LabelShowExit_MouseEnter(sender As Object, e As EventArgs)
        TS_OKButton_Click(TS_OKButton, e)
    End Sub
    '
    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gridView1.FocusedRowChanged
        Dim row As DataRow = gridView1.GetDataRow(e.FocusedRowHandle)


        VisualizzaDettaglio(row)
    End Sub

    ''' <summary>
    ''' Handles both RowClick and RowCellClick, so one click can refresh the same description twice.
    ''' </summary>
    Private Sub GridView1_RowClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles gridView1.RowClick, gridView1.RowCellClick
        Dim row As DataRow = gridView1.GetDataRow(e.RowHandle)
        '
        VisualizzaDettaglio(row)
    End Sub

    Private Sub VisualizzaDettaglio(row As DataRow)
        ' Column 2 is the hidden column holding the Assembly_List index as text, converted back to
        ' an integer here.
        Dim index As Integer = CInt(row(2).ToString)
        TextBoxDescription.Text = AssemblyExtension.GetDescriptionOfReferenceAssembly(Assembly_List(index))

    End Sub


    ' Move Form
    Private Sub MeAbout_MouseMove(sender As Object, e As Windows.Forms.MouseEventArgs) Handles Label_APP.MouseMove, MyBase.MouseMove, LabelControl1.MouseMove, LabelControl2.MouseMove, LabelAllRights.MouseMove
        ' Only a left-button drag moves the form. With a mouse down at screen (500,300) on a form
        ' at (400,250), the offset is (100,50); moving the cursor to (600,320) places the form at
        ' (500,270).
        If e.Button = Windows.Forms.MouseButtons.Left Then
            MeAbout_Point = Control.MousePosition
            MeAbout_Point.X = MeAbout_Point.X - MeAbout_X
            MeAbout_Point.Y = MeAbout_Point.Y - MeAbout_Y
            Me.Location = MeAbout_Point
        End If
    End Sub

    Private Sub Label_QUIT_Click(sender As Object, e As EventArgs) Handles Label_QUIT.Click
        TS_OKButton_Click(TS_OKButton, e)
    End Sub
    Private Sub MeAbout_MouseDown(sender As Object, e As Windows.Forms.MouseEventArgs) Handles Label_APP.MouseDown, MyBase.MouseDown, LabelControl1.MouseDown, LabelControl2.MouseDown, LabelAllRights.MouseDown
        ' Must run before any move; the offsets start at 0, which would put the form's corner
        ' under the cursor.
        MeAbout_X = Control.MousePosition.X - Me.Location.X
        MeAbout_Y = Control.MousePosition.Y - Me.Location.Y
    End Sub
End Class
