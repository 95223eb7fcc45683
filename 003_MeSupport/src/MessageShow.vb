''' <summary>
''' Shows a modal message dialog with up to three DevExpress buttons, an optional title, prompt,
''' status icon and quit label, and returns a DialogResult the way MessageBox does. Callers set the
''' write-only MSGSHOW_ properties and then call ShowDialog. Load hides every control and closes
''' with DialogResult.Abort if no button captions or prompt were given; Shown then reveals only what
''' the settings ask for. The _formShowingArrived flag, set near the end of Shown, keeps the click
''' and focus handlers idle during layout. Dragging the form, its labels, picture or panel moves the
''' window.
''' </summary>
Public Class MessageShow

#Region "Variable"
    ''' <summary>
    ''' Drag state: MessageShow_X and MessageShow_Y hold the cursor's offset from the form's
    ''' top-left corner. MouseDown captures the offset and every MouseMove reuses it.
    ''' </summary>
    Dim MessageShow_Point As New Point
    Dim MessageShow_X As Integer
    Dim MessageShow_Y As Integer

    Private _mbButtons As MessageBoxButtons = MessageBoxButtons.OK
    ''' <summary>
    ''' Captions are indexed by role, as the Shown and click handlers pair them: 0 Yes, 1 No, 2
    ''' Cancel (also AbortRetryIgnore's left button), 3 OK, 4 Abort, 5 Retry. The array stays
    ''' Nothing until MSGSHOW_MbButtonsText is set, and Load closes the form while it is Nothing.
    ''' </summary>
    Private _mbButtonsText() As String
    Private _mbIcon As MessageBoxIcon = MessageBoxIcon.Asterisk
    Private _mbIconOnlyAdministrator As Boolean = False
    Private _sPrompt As String
    Private _sTitle As String = ""
    Private _showQuit As Boolean = False
    Private _forecolorPrompt As Color = Color.Black
    Private _forecolorTitle As Color = Color.Black
    Private _apparenceDefaultButtonColor As Color = Color.FromArgb(51, 102, 255)
    ''' <summary>
    ''' False until Shown has finished laying out the form. The click and focus handlers exit early
    ''' while it is False.
    ''' </summary>
    Private _formShowingArrived As Boolean = False
    ''' <summary>
    ''' 1, 2 or 3 picks BT_1, BT_2 or BT_3 as the focused default button; any other value falls back
    ''' to BT_3.
    ''' </summary>
    Private _MbDefaultButton As Integer = 3
    ''' <summary>
    ''' Only a blank caption string sets this. When True, no button is shown or focused, and nothing
    ''' in this class sets it back to False.
    ''' </summary>
    Private _bButtonsNoShowing As Boolean = False
#End Region

#Region "Property"
    Public WriteOnly Property MSGSHOW_MbButtons As MessageBoxButtons
        Set(ByVal Value As MessageBoxButtons)
            _mbButtons = Value
        End Set
    End Property

    Public WriteOnly Property MSGSHOW_MbButtonsText As String
        Set(ByVal Value As String)
            ' Without a pipe, the same caption fills all six roles. For example, "Close" puts
            ' "Close" on whichever buttons the mode shows, while a blank value hides the buttons
            ' instead.
            If Not Value.Contains("|") Then
                _mbButtonsText = New String(5) {}
                If Value.Trim.Length > 0 Then
                    For ii = 0 To _mbButtonsText.Count - 1
                        _mbButtonsText(ii) = Value
                    Next
                Else
                    '----Viene messo int non visible e text blanck
                    _bButtonsNoShowing = True
                    For ii = 0 To _mbButtonsText.Count - 1
                        _mbButtonsText(ii) = ""
                    Next
                End If
            Else
                ' Pipe-separated captions map by position to the six roles. For example,
                ' "Yes|No|Cancel|OK|Abort|Retry" with YesNo gives BT_3 "Yes" and BT_2 "No". The
                ' list must reach the highest index the chosen mode reads, which is 5 for
                ' AbortRetryIgnore and RetryCancel.
                _mbButtonsText = Value.Split("|"c)
            End If
        End Set
    End Property

    Public WriteOnly Property MSGSHOW_MbIcon As MessageBoxIcon
        Set(ByVal Value As MessageBoxIcon)
            _mbIcon = Value
        End Set
    End Property

    ''' <summary>
    ''' Only affects the Hand icon: True shows image 3 instead of image 2.
    ''' </summary>
    Public WriteOnly Property MSGSHOW_IconAdministrationOnly As Boolean
        Set(Value As Boolean)
            _mbIconOnlyAdministrator = Value
        End Set
    End Property

    Public WriteOnly Property MSGSHOW_MbPrompt As String
        Set(ByVal Value As String)
            ' Turns the literal two-character sequence \n into a real line break, so
            ' "Line1\nLine2" is shown on two lines.
            _sPrompt = Value.Replace("\n", vbCrLf)
        End Set
    End Property

    Public WriteOnly Property MSGSHOW_MbDefaultButton As Integer
        Set(ByVal Value As Integer)
            _MbDefaultButton = Value
        End Set
    End Property

    Public WriteOnly Property MSGSHOW_MbTitle As String
        Set(ByVal Value As String)
            _sTitle = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, Shown reveals Label_QUIT, and clicking it closes the dialog with a None result.
    ''' </summary>
    Public WriteOnly Property MSGSHOW_MbShowQUIT As Boolean
        Set(ByVal Value As Boolean)
            _showQuit = Value
        End Set
    End Property

    Public WriteOnly Property MSGSHOW_ColorTitle As Color
        Set(ByVal Value As Color)
            _forecolorTitle = Value
        End Set
    End Property

    Public WriteOnly Property MSGSHOW_ColorPrompt As Color
        Set(ByVal Value As Color)
            _forecolorPrompt = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Maps _MbDefaultButton to a button. Shown calls it three times, and it resolves to the same
    ''' button each time.
    ''' </summary>
    Private Function GetDefaultSimpleButton() As DevExpress.XtraEditors.SimpleButton
        Select Case _MbDefaultButton
            Case 1
                Return BT_1
            Case 2
                Return BT_2
            Case 3
                Return BT_3
            Case Else
                Return BT_3
        End Select
    End Function

    ''' <summary>
    ''' Starts from a blank, hidden layout so that Shown reveals only what was configured. A missing
    ''' caption list or prompt closes the form at once with DialogResult.Abort.
    ''' </summary>
    Private Sub MessageShow_Load(sender As Object, e As EventArgs) Handles Me.Load
        BT_1.Visible = False : BT_2.Visible = False : BT_3.Visible = False
        BT_1.Text = "" : BT_2.Text = "" : BT_3.Text = ""
        Label_TITLE.Visible = False : Label_TITLE.Text = ""
        Label_TEXT.Visible = False : Label_TEXT.Text = ""
        Label_QUIT.Visible = False : Picture_STATUS.Visible = False
        If _mbButtonsText Is Nothing Then
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Me.Close()
        End If
        If _sPrompt Is Nothing Then
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fills the layout from the stored settings in this order: buttons for the mode, icon, quit
    ''' label, title and prompt. It then focuses and highlights the default button.
    ''' </summary>
    Private Sub MessageShow_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' BT_3 is the rightmost button (column 5), BT_2 the middle one and BT_1 the left one. Each
        ' mode's captions here must match the result that BT_321_Click assigns to the same button.
        If Not _bButtonsNoShowing Then
            ' Buttons that a mode does not list stay hidden, as Load left them. For example, OK
            ' shows only BT_3, with caption index 3.
            Select Case _mbButtons
                Case Windows.Forms.MessageBoxButtons.AbortRetryIgnore
                    BT_3.Visible = True
                    BT_3.Text = _mbButtonsText(5)
                    BT_2.Visible = True
                    BT_2.Text = _mbButtonsText(4)
                    BT_1.Visible = True
                    BT_1.Text = _mbButtonsText(2)
                Case Windows.Forms.MessageBoxButtons.OK
                    BT_3.Visible = True
                    BT_3.Text = _mbButtonsText(3)
                Case Windows.Forms.MessageBoxButtons.OKCancel
                    BT_3.Visible = True
                    BT_3.Text = _mbButtonsText(3)
                    BT_2.Visible = True
                    BT_2.Text = _mbButtonsText(2)
                Case Windows.Forms.MessageBoxButtons.RetryCancel
                    BT_3.Visible = True
                    BT_3.Text = _mbButtonsText(5)
                    BT_2.Visible = True
                    BT_2.Text = _mbButtonsText(2)
                Case Windows.Forms.MessageBoxButtons.YesNo
                    BT_3.Visible = True
                    BT_3.Text = _mbButtonsText(0)
                    BT_2.Visible = True
                    BT_2.Text = _mbButtonsText(1)
                Case Windows.Forms.MessageBoxButtons.YesNoCancel
                    BT_3.Visible = True
                    BT_3.Text = _mbButtonsText(0)
                    BT_2.Visible = True
                    BT_2.Text = _mbButtonsText(1)
                    BT_1.Visible = True
                    BT_1.Text = _mbButtonsText(2)
            End Select
        End If

        ' MessageBoxIcon aliases share values, so Warning takes the Exclamation case, Error and
        ' Stop take the Hand case, and Information takes the Asterisk case. The image indexes
        ' follow ImageCollection's order.
        Select Case _mbIcon
            Case Windows.Forms.MessageBoxIcon.Exclamation
                Me.Picture_STATUS.Image = Me.ImageCollection.Images(1)
                Me.Picture_STATUS.Visible = True
            Case Windows.Forms.MessageBoxIcon.Hand
                If _mbIconOnlyAdministrator Then
                    Me.Picture_STATUS.Image = Me.ImageCollection.Images(3)
                    Me.Picture_STATUS.Visible = True
                Else
                    Me.Picture_STATUS.Image = Me.ImageCollection.Images(2)
                    Me.Picture_STATUS.Visible = True
                End If
            Case Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxIcon.Asterisk
                Me.Picture_STATUS.Image = Me.ImageCollection.Images(0)
                Me.Picture_STATUS.Visible = True
            Case Windows.Forms.MessageBoxIcon.None
                Me.Picture_STATUS.Visible = False
        End Select

        Label_QUIT.Visible = _showQuit

        ' A blank or whitespace-only title leaves the label hidden and empty, as Load set it. The
        ' prompt below follows the same rule.
        If Not _sTitle Is Nothing Then
            If _sTitle.Trim.Length > 0 Then
                Label_TITLE.Text = _sTitle
                Label_TITLE.Visible = True
                Label_TITLE.ForeColor = _forecolorTitle
            End If
        End If

        If Not _sPrompt Is Nothing Then
            If _sPrompt.Trim.Length > 0 Then
                Label_TEXT.Text = _sPrompt
                Label_TEXT.Visible = True
                Label_TEXT.ForeColor = _forecolorPrompt
            End If
        End If

        ' Set before the default button is selected, so the GotFocus handler that Select triggers
        ' is allowed to paint it. The next lines set its back colors directly as well.
        _formShowingArrived = True

        If Not _bButtonsNoShowing Then
            '----imposta focus su Simple Button default-------------------------------------------
            GetDefaultSimpleButton.Select()
            GetDefaultSimpleButton.Appearance.BackColor = _apparenceDefaultButtonColor
            GetDefaultSimpleButton.Appearance.BackColor2 = _apparenceDefaultButtonColor
        End If

    End Sub

    ''' <summary>
    ''' Does nothing unless the quit label was enabled. It records the click so the shadowed
    ''' ShowDialog can report None.
    ''' </summary>
    Private Sub Label_QUIT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label_QUIT.Click
        If _showQuit Then
            _quitClicked = True
            Me.DialogResult = Windows.Forms.DialogResult.None
            Me.Close()
        End If
    End Sub

    ' Closing a modal form turns a None result into Cancel, so the quit label's None is given back here.
    Private _quitClicked As Boolean = False
    ''' <summary>
    ''' This uses Shadows, not Overrides, so the None mapping applies only when ShowDialog is called
    ''' through a MessageShow-typed reference. A call through a Form reference gets the base result.
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult
        Dim nResult As DialogResult = MyBase.ShowDialog()
        Return If(_quitClicked, Windows.Forms.DialogResult.None, nResult)
    End Function

    ''' <summary>
    ''' Translates the clicked button into a DialogResult for the current mode, matching the caption
    ''' Shown gave it. For example, in YesNoCancel BT_3 gives Yes, BT_2 gives No and BT_1 gives
    ''' Cancel. Modes that do not use a button leave DialogResult unset.
    ''' </summary>
    Private Sub BT_321_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BT_3.Click, BT_2.Click, BT_1.Click

        ' Ignores clicks that arrive before Shown has laid out the buttons.
        If Not _formShowingArrived Then Exit Sub

        Dim Button As DevExpress.XtraEditors.SimpleButton = TryCast(sender, DevExpress.XtraEditors.SimpleButton)

        ' Matches on the designer Name string, so these literals must stay in step with the button
        ' names.
        Select Case Button.Name
            Case Is = "BT_3"
                Select Case _mbButtons
                    Case Windows.Forms.MessageBoxButtons.AbortRetryIgnore
                        Me.DialogResult = Windows.Forms.DialogResult.Retry
                    Case Windows.Forms.MessageBoxButtons.OK
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Case Windows.Forms.MessageBoxButtons.OKCancel
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Case Windows.Forms.MessageBoxButtons.RetryCancel
                        Me.DialogResult = Windows.Forms.DialogResult.Retry
                    Case Windows.Forms.MessageBoxButtons.YesNo
                        Me.DialogResult = Windows.Forms.DialogResult.Yes
                    Case Windows.Forms.MessageBoxButtons.YesNoCancel
                        Me.DialogResult = Windows.Forms.DialogResult.Yes
                End Select
            Case Is = "BT_2"
                Select Case _mbButtons
                    Case Windows.Forms.MessageBoxButtons.AbortRetryIgnore
                        Me.DialogResult = Windows.Forms.DialogResult.Abort
                    Case Windows.Forms.MessageBoxButtons.OKCancel
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Case Windows.Forms.MessageBoxButtons.RetryCancel
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Case Windows.Forms.MessageBoxButtons.YesNo
                        Me.DialogResult = Windows.Forms.DialogResult.No
                    Case Windows.Forms.MessageBoxButtons.YesNoCancel
                        Me.DialogResult = Windows.Forms.DialogResult.No
                End Select
            Case Is = "BT_1"
                Select Case _mbButtons
                    Case Windows.Forms.MessageBoxButtons.AbortRetryIgnore
                        Me.DialogResult = Windows.Forms.DialogResult.Ignore
                    Case Windows.Forms.MessageBoxButtons.YesNoCancel
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End Select
        End Select

        Me.Close()

    End Sub


    ''' <summary>
    ''' While the left button is held, places the form so the cursor keeps the offset recorded on
    ''' MouseDown. For example, a form at (100,100) pressed at (130,110) stores (30,10), and moving
    ''' the cursor to (200,150) moves the form to (170,140).
    ''' </summary>
    Private Sub MessageShow_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove, LabelControl1.MouseMove, Label_TITLE.MouseMove, TableLayoutPanel1.MouseMove, Picture_STATUS.MouseMove, Label_TEXT.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            MessageShow_Point = MousePosition
            MessageShow_Point.X -= MessageShow_X
            MessageShow_Point.Y -= MessageShow_Y
            Me.Location = MessageShow_Point
        End If
    End Sub

    ''' <summary>
    ''' Uses the screen-based MousePosition rather than the event's control-relative point. This
    ''' makes the offset the same whichever child control wired here receives the press.
    ''' </summary>
    Private Sub MessageShow_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown, LabelControl1.MouseDown, Label_TITLE.MouseDown, TableLayoutPanel1.MouseDown, Picture_STATUS.MouseDown, Label_TEXT.MouseDown
        MessageShow_X = MousePosition.X - Me.Location.X
        MessageShow_Y = MousePosition.Y - Me.Location.Y
    End Sub

    ''' <summary>
    ''' Moves the highlight to the focused button: all three lose their back colors, then the sender
    ''' gets the default-button color.
    ''' </summary>
    Private Sub BT_321_GotFocus(sender As Object, e As EventArgs) Handles BT_1.GotFocus, BT_2.GotFocus, BT_3.GotFocus
        If Not _formShowingArrived Then Exit Sub
        Dim mybtn As DevExpress.XtraEditors.SimpleButton = TryCast(sender, DevExpress.XtraEditors.SimpleButton)
        BT_3.Appearance.BackColor = Color.Empty
        BT_3.Appearance.BackColor2 = Color.Empty
        BT_2.Appearance.BackColor = Color.Empty
        BT_2.Appearance.BackColor2 = Color.Empty
        BT_1.Appearance.BackColor = Color.Empty
        BT_1.Appearance.BackColor2 = Color.Empty

        mybtn.Appearance.BackColor = _apparenceDefaultButtonColor
        mybtn.Appearance.BackColor2 = _apparenceDefaultButtonColor
        ' Only the focused button's text is made white here. BT_321_LostFocus, which runs on
        ' the button losing focus, sets every caption back to black.
        mybtn.Appearance.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Clears the back colors on all three buttons, whichever one lost focus, so none stays
    ''' highlighted until a GotFocus repaints one.
    ''' </summary>
    Private Sub BT_321_LostFocus(sender As Object, e As EventArgs) Handles BT_1.LostFocus, BT_2.LostFocus, BT_3.LostFocus
        If Not _formShowingArrived Then Exit Sub
        Dim mybtn As DevExpress.XtraEditors.SimpleButton = TryCast(sender, DevExpress.XtraEditors.SimpleButton)
        BT_3.Appearance.BackColor = Color.Empty
        BT_3.Appearance.BackColor2 = Color.Empty
        BT_3.Appearance.ForeColor = Color.Black
        BT_2.Appearance.BackColor = Color.Empty
        BT_2.Appearance.BackColor2 = Color.Empty
        BT_2.Appearance.ForeColor = Color.Black
        BT_1.Appearance.BackColor = Color.Empty
        BT_1.Appearance.BackColor2 = Color.Empty
        BT_1.Appearance.ForeColor = Color.Black
    End Sub

End Class
