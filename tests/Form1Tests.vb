''' <summary>
''' Drives Form1 through its user interface: grid cells are toggled by invoking protected event
''' methods through reflection, and the buttons are clicked while a timer answers the modal dialogs
''' they open. The constructor shows the form and Dispose disposes it. Press queues the replies for
''' any input boxes. Answer then uses up those replies on each timer tick and gathers the texts of
''' message boxes into the shared messages list, which Press returns.
''' </summary>
Public Class Form1Tests
  Implements IDisposable

  ''' <summary>
  ''' Expected message-box text when Button2 recognises nothing.
  ''' </summary>
  Const NotFound = "Niestety, nie znalazlem liczby :("

  Dim form As New Form1
  ''' <summary>
  ''' Press fills this queue and Answer takes one reply per input box; an input box that appears
  ''' while the queue is empty makes Dequeue throw.
  ''' </summary>
  Dim answers As New Queue(Of String)
  Dim messages As New List(Of String)

  Public Sub New()
    form.Show()
    Application.DoEvents()
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    form.Dispose()
  End Sub

  Private Function Cell(ByVal i As Integer, ByVal j As Integer) As Panel
    ' Assumes Panel1's children are ordered row by row, six per row, so Cell(1, 2) is child 8 and
    ' Cell(3, 5) is child 23.
    Return DirectCast(form.Controls("Panel1").Controls(i * 6 + j), Panel)
  End Function

  Private Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
    ' Calling the protected On... method runs the control's handlers without real mouse input.
    GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
  End Sub

  Private Sub Mark(ByVal i As Integer, ByVal j As Integer)
    Raise(Cell(i, j), "OnClick", EventArgs.Empty)
  End Sub

  ' Presses a button as a user does: each InputBox gets the next answer, each MsgBox is read and closed.
  Private Function Press(ByVal button As String, ParamArray given() As String) As List(Of String)
    Array.ForEach(given, AddressOf answers.Enqueue)
    messages.Clear()
    ' PerformClick blocks while a modal dialog runs its own message loop, and that loop still
    ' dispatches this timer's ticks; Using stops and disposes the timer once the click returns.
    Using timer As New Timer With {.Interval = 50}
      AddHandler timer.Tick, AddressOf Answer
      timer.Start()
      DirectCast(form.Controls(button), Button).PerformClick()
    End Using
    ' The shared list itself is returned, and the next Press clears it, so assert on it before
    ' pressing again.
    Return messages
  End Function

  Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
    ' The forms are copied to a list first because closing one changes OpenForms during the loop.
    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
      ' A form with a non-public instance field msgbox_text is treated as a message box, so its
      ' text is recorded and the form is closed.
      Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
      If text IsNot Nothing Then
        messages.Add(CStr(text.GetValue(f)))
        f.Close()
      ElseIf f.Controls.OfType(Of TextBox).Any() Then
        f.Controls.OfType(Of TextBox).First().Text = answers.Dequeue()
        f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
      End If
    Next
  End Sub

  Private Function Found(ByVal digit As Integer) As String
    Return "Acracadabra!" & vbNewLine & "Zapewne to liczba: " & digit
  End Function

  <Fact>
  Public Sub ClickTogglesCell()
    Mark(1, 2)
    Assert.Equal(Color.Red, Cell(1, 2).BackColor)
    Mark(1, 2)
    Assert.Equal(Color.White, Cell(1, 2).BackColor)
  End Sub

  <Fact>
  Public Sub DoubleClickClearsGrid()
    Mark(0, 0)
    Mark(3, 5)
    Raise(Cell(2, 2), "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
    Assert.Equal(Color.White, Cell(0, 0).BackColor)
    Assert.Equal(Color.White, Cell(3, 5).BackColor)
  End Sub

  <Fact>
  Public Sub WzorTeachesSample()
    Mark(3, 5)
    Assert.Equal({NotFound}, Press("Button2"))
    Assert.Empty(Press("Button1", "2"))
    Assert.Equal({Found(2)}, Press("Button2"))
    ' Digit 2 now fills slots 1 and 2 of its 10; an 11th sample is refused and Liczba still works.
    For n = 3 To 10
      Assert.Empty(Press("Button1", "2"))
    Next
    Assert.Equal({"To nie jest liczba!"}, Press("Button1", "2"))
    Assert.Equal({Found(2)}, Press("Button2"))
  End Sub

  <Fact>
  Public Sub LiczbaRecognisesSeed()
    For j = 0 To 5
      Mark(2, j)
    Next
    Assert.Equal({Found(1)}, Press("Button2"))
  End Sub

  <Fact>
  Public Sub LiczbaFindsNothingOnEmptyGrid()
    Assert.Equal({NotFound}, Press("Button2"))
  End Sub

  <Fact>
  Public Sub WzorRefusesWhatIsNoDigit()
    Mark(3, 5)
    ' Non-numeric input, empty input and "7" must all be refused, and Button2 must still find
    ' nothing afterwards.
    For Each reply In {"abc", "", "7"}
      Assert.Equal({"To nie jest liczba!"}, Press("Button1", reply))
    Next
    Assert.Equal({NotFound}, Press("Button2"))
  End Sub

  <Fact>
  Public Sub EqualScoresGiveHighestDigit()
    For j = 0 To 5
      Mark(2, j)
    Next
    ' Teaches 4 the same pattern the seed recognises as 1, and the test expects the tie to go to
    ' 4.
    Press("Button1", "4")
    Assert.Equal({Found(4)}, Press("Button2"))
  End Sub

  <Fact>
  Public Sub ProgramStartsWithItsWindow()
    Dim start As New ProcessStartInfo("mono", """" & GetType(Form1).Assembly.Location & """") With {.UseShellExecute = False}
    Using program = Process.Start(start)
      ' WaitForExit returns False when the process is still running after four seconds, and the
      ' process is then killed.
      Assert.False(program.WaitForExit(4000), "the program ended at once")
      program.Kill()
    End Using
  End Sub

End Class
