Imports Microsoft.Win32

' Presses a dialog from inside its own modal loop: a WinForms timer started before ShowDialog ticks there.
Friend Module DialogPress
    ''' <summary>Runs act once on the first visible open form of type T for which ready holds. If act fails, or
    ''' no form is ready within 30 s, the open forms of type T are closed, so the test fails instead of waiting.</summary>
    Friend Function WhenOpen(Of T As Form)(act As Action(Of T), Optional ready As Func(Of T, Boolean) = Nothing) As Timer
        Dim tm As New Timer With {.Interval = 50}
        Dim deadline = Date.Now.AddSeconds(30)
        AddHandler tm.Tick, Sub()
                                Dim open = Application.OpenForms.OfType(Of T).Where(Function(x) x.Visible).ToArray()
                                Dim f As T = open.FirstOrDefault(Function(x) ready Is Nothing OrElse ready(x))
                                If f Is Nothing AndAlso Date.Now < deadline Then Return
                                tm.Stop()
                                Try
                                    If f IsNot Nothing Then
                                        act(f)
                                        Return
                                    End If
                                Catch ex As Exception
                                End Try
                                For Each x In open
                                    x.Close()
                                Next
                            End Sub
        tm.Start()
        Return tm
    End Function

    ''' <summary>Clicks a control as the mouse would, through its Click event.</summary>
    Friend Sub Press(c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
    End Sub
End Module

Public Class MessageShowTests
    Private Shared Function Buttons(f As MessageShow) As Control()
        Return {f.BT_3, f.BT_2, f.BT_1}.Where(Function(b) b.Visible).ToArray()
    End Function

    ' Visible captions from right to left, with the default captions from the resources, and what each button returns.
    <Theory>
    <InlineData(MessageBoxButtons.OK, "OK", "OK")>
    <InlineData(MessageBoxButtons.OKCancel, "OK|Cancel", "OK|Cancel")>
    <InlineData(MessageBoxButtons.RetryCancel, "Retry|Cancel", "Retry|Cancel")>
    <InlineData(MessageBoxButtons.YesNo, "Yes|No", "Yes|No")>
    <InlineData(MessageBoxButtons.YesNoCancel, "Yes|No|Cancel", "Yes|No|Cancel")>
    <InlineData(MessageBoxButtons.AbortRetryIgnore, "Retry|Abort|Cancel", "Retry|Abort|Ignore")>
    Public Sub EachModeShowsItsCaptionsAndReturnsThePressedButton(mode As MessageBoxButtons, captions As String, results As String)
        Dim expected = results.Split("|"c).Select(Function(r) CType([Enum].Parse(GetType(DialogResult), r), DialogResult)).ToArray()
        For i = 0 To expected.Length - 1
            Dim n As Integer = i
            Dim shown As String = Nothing
            Using WhenOpen(Of MessageShow)(Sub(f)
                                               shown = String.Join("|", Buttons(f).Select(Function(b) b.Text))
                                               Press(Buttons(f)(n))
                                           End Sub, Function(f) Buttons(f).Length > 0)
                Assert.Equal(expected(i), Me_Utilities.ShowMsgBox("Prompt", "Title", mode, MessageBoxIcon.Question))
            End Using
            Assert.Equal(captions, shown)
        Next
    End Sub

    ' A caption without "|" names every button. A blank one hides them all, so only the quit label closes it, with None.
    <Fact>
    Public Sub OneCaptionNamesEveryButtonAndABlankOneLeavesTheQuitLabel()
        Dim shown As String = Nothing
        Using WhenOpen(Of MessageShow)(Sub(f)
                                           shown = String.Join("|", Buttons(f).Select(Function(b) b.Text))
                                           Press(f.BT_1)
                                       End Sub, Function(f) Buttons(f).Length > 0)
            Assert.Equal(DialogResult.Cancel, Me_Utilities.ShowMsgBox("Prompt", "Title", MessageBoxButtons.YesNoCancel, _sTestoBottoni:="Go"))
        End Using
        Assert.Equal("Go|Go|Go", shown)

        Using WhenOpen(Of MessageShow)(Sub(f)
                                           shown = Buttons(f).Length & "|" & f.Label_QUIT.Visible
                                           Press(f.Label_QUIT)
                                       End Sub, Function(f) f.Label_QUIT.Visible)
            Assert.Equal(DialogResult.None, Me_Utilities.ShowMsgBox("Prompt", "Title", MessageBoxButtons.YesNoCancel, _sTestoBottoni:=" "))
        End Using
        Assert.Equal("0|True", shown)
    End Sub

    ' The first display stores 1, the second asks whether to stop the notice and Yes stores -1, then the notice is skipped.
    <Fact>
    Public Sub ARepeatedNoticeIsSilencedOnceTheUserSaysYes()
        Dim path = "Software\MeSupport.Tests." & Guid.NewGuid().ToString("N")
        Dim show = Function() Me_Utilities.ShowMsgBox("Notice", "Title", MessageBoxButtons.OK, MessageBoxIcon.Information, "Notice", path)
        Dim counter = Function() Registry.CurrentUser.OpenSubKey(path)?.GetValue("UI_Management.Notice")
        Try
            Using WhenOpen(Of MessageShow)(Sub(f) Press(f.BT_3), Function(f) f.BT_3.Visible)
                Assert.Equal(DialogResult.OK, show())
            End Using
            Assert.Equal("1", counter())

            Dim question As String = Nothing
            Using ok = WhenOpen(Of MessageShow)(Sub(f) Press(f.BT_3), Function(f) f.BT_3.Visible),
                  yes = WhenOpen(Of Form)(Sub(f)
                                        question = f.Text
                                        Press(f.Controls.OfType(Of Button).First(Function(b) b.Text = "Yes"))
                                    End Sub, Function(f) Not TypeOf f Is MessageShow)
                Assert.Equal(DialogResult.OK, show())
            End Using
            Assert.Equal("Title", question)
            Assert.Equal("-1", counter())

            Dim opened = False
            Using WhenOpen(Of Form)(Sub(f)
                                        opened = True
                                        f.Close()
                                    End Sub)
                Assert.Equal(DialogResult.OK, show())
            End Using
            Assert.False(opened)
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(path, False)
        End Try
    End Sub
End Class
